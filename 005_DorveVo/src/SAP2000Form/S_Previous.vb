' Holds a large flat record of scalar fields, BSTR strings, VARIANT_BOOL flags and unsized arrays,
' reached through S_GlobalParameters.Previous. The fields fall into groups by name prefix: edit,
' area and frame mesh, automesh, heat transfer, wave plot, bridge, hinge plot, quick shell and
' selection. Layout is sequential, so the declared order is the marshalled order, and inserting,
' removing or reordering a field shifts every later one. The structure checks nothing and sets
' nothing. A new instance holds 0, False and Nothing, and each array stays Nothing until some
' caller allocates it.
Namespace SAP2000Form
<System.Runtime.InteropServices.ComVisible(vbTrue), _
 System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.sequential)> _
Public Structure S_Previous
    ''' <summary>
    ''' These three are Short (16-bit, -32768 to 32767), while most whole-number fields below are
    ''' 32-bit Integer; widening one changes its size and moves every later field in the marshalled
    ''' layout.
    ''' </summary>
    Public PrintTablesButton As Short
    Public LinkPropertyButton As Short
    Public ElementDisplayButton As Short

    ''' <summary>
    ''' Strings carry UnmanagedType.BStr, the length-prefixed COM string; an unassigned field stays
    ''' Nothing and marshals as a null BSTR, not an empty one.
    ''' </summary>
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public LineSectionLabel As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public AreaSectionLabel As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public LinkSectionLabel As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public LineObjectType As String
    ''' <summary>
    ''' VariantBool marshals the flag as a 16-bit VARIANT_BOOL (True is -1, False is 0) instead of
    ''' the 4-byte Win32 BOOL used by default for Boolean struct fields.
    ''' </summary>
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public CablePropByArea As Boolean
    ''' <summary>
    ''' Double fields start at 0.0, so a reader cannot tell an unset value from an entered zero
    ''' without some other field to say which.
    ''' </summary>
    Public CableArea As Double
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public TendonPropByArea As Boolean
    Public TendonArea As Double
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public ReleaseLabel As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public ReleaseLineLabel As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public Release2ndLabel As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public ReleaseBraceLabel As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public LabelSelectType As String
    ''' <summary>
    ''' Under 64-bit marshalling each BSTR is an 8-byte pointer, so LabelSelectOption (4 bytes),
    ''' sitting between LabelSelectType and LabelSelectStartLabel, is followed by 4 bytes of
    ''' padding; in a 32-bit process pointers are 4 bytes and no gap appears.
    ''' </summary>
    Public LabelSelectOption As Integer
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public LabelSelectStartLabel As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public LabelSelectEndLabel As String
    Public LabelSelectIncrement As Integer

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public GridlineCsysLabel As String

    Public LineMass As Double
    Public AreaMass As Double

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public IsSp As Boolean
    Public mspbay As Double
    Public mnumbay As Integer
    Public BayOrientation As Integer
    Public BraceType As Integer
    Public Ec As Double
    Public EL As Double
    Public ER As Double
    ''' <summary>
    ''' This is the first array field. It is declared without bounds, so it is Nothing in a new
    ''' instance and must be allocated with ReDim before any element is read or written, or a
    ''' NullReferenceException results. Unlike the scalar flags, it carries no VariantBool
    ''' attribute.
    ''' </summary>
    Public THScale() As Boolean
    Public LineType As Integer
    ''' <summary>
    ''' VB names are case-insensitive, so offsetZ and OffsetZ name the same field in VB code;
    ''' reflection still reports the casing declared here.
    ''' </summary>
    Public OffsetX As Double
    Public OffsetY As Double
    Public offsetZ As Double
    Public offsetN As Double
    Public ConstraintType As Integer
    Public ConstraintAngle As Double
    Public ConstraintLength As Double
    Public ConstraintDX As Double
    Public ConstraintDY As Double
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public FineGridFromOrigin As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public Eaxis As String
    ''' <summary>
    ''' EditDiv is a String array, Nothing until allocated; EditDivI and EditMeshI are separate
    ''' Integers, and nothing in this structure ties either one to an array's bounds.
    ''' </summary>
    Public EditDiv() As String
    Public EditDivI As Integer
    Public EditMeshI As Integer
    Public EditMesh() As String
    Public EditMeshSolid() As String
    ''' <summary>
    ''' Assigning the structure copies only the reference to EditMove and to every other array.
    ''' After B = A, both copies share the same elements, and a write through one is seen through
    ''' the other.
    ''' </summary>
    Public EditMove() As Double
    Public EditMoveOption As Integer
    Public EditMerge As Double
    Public EditAlignCSys As Integer
    Public EditAlignOption As Integer
    Public EditAlignItem As Integer
    Public EditAlignCoord As Double
    Public EditAlign As Double
    Public ReverseFrame As Integer
    Public ReverseArea As Integer
    Public ReverseSolid As Integer
    ''' <summary>
    ''' ReverseSolidFace is an Integer array, Nothing until allocated, unlike the three scalar
    ''' Reverse fields before it.
    ''' </summary>
    Public ReverseSolidFace() As Integer

    ''' <summary>
    ''' The AreaDivide group mixes an Integer option and counts, Double values and VARIANT_BOOL
    ''' flags. The AreaMesh group further down repeats most of these names with another prefix, but
    ''' the two are separate fields, so changing one never updates the other.
    ''' </summary>
    Public AreaDivideOpt As Integer
    Public AreaDividen1 As Integer
    Public AreaDividen2 As Integer
    Public AreaDivideMaxSize1 As Double
    Public AreaDivideMaxSize2 As Double
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public AreaDividePointOnEdgeFromGrid As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public AreaDividePointOnEdgeFromLine As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public AreaDividePointOnEdgeFromPoint As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public AreaDivideExtendCookieCutLines As Boolean
    Public AreaDivideRotation As Double
    Public AreaDivideMaxSizeGeneral As Double
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public AreaDivideLocalAxesOnEdge As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public AreaDivideLocalAxesOnFace As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public AreaDivideRestraintsOnEdge As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public AreaDivideRestraintsOnFace As Boolean

    Public FrameMeshOpt As Integer
    Public FrameMeshNum As Integer
    Public FrameMeshRatio As Double
    ''' <summary>
    ''' FrameMeshRatio ends on an 8-byte boundary, so under the default packing FrameMeshDistType (4
    ''' bytes) is followed by 4 bytes of padding before the Double FrameMeshDist; the same happens
    ''' between FrameMeshCoordPlane and FrameMeshPlaneInt.
    ''' </summary>
    Public FrameMeshDistType As Integer
    Public FrameMeshDist As Double
    Public FrameMeshCoordPlane As Integer
    Public FrameMeshPlaneInt As Double
    Public FrameMeshGridPlane As Integer
    Public AreaMeshOpt As Integer
    Public AreaMeshn1 As Integer
    Public AreaMeshn2 As Integer
    Public AreaMeshMaxSize1 As Double
    Public AreaMeshMaxSize2 As Double
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public AreaMeshPointOnEdgeFromLine As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public AreaMeshPointOnEdgeFromPoint As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public AreaMeshExtendCookieCutLines As Boolean
    Public AreaMeshRotation As Double
    Public AreaMeshMaxSizeGeneral As Double
    Public AreaMeshGroup As Integer
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public AreaMeshSubMesh As Boolean
    Public AreaMeshSubMeshSize As Double
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public AreaMeshLocalAxesOnEdge As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public AreaMeshLocalAxesOnFace As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public AreaMeshRestraintsOnEdge As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public AreaMeshRestraintsOnFace As Boolean

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public FrameAutomesh As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public AutoMeshAtPoints As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public AutoMeshAtLines As Boolean
    Public automeshn As Integer
    Public AutoMeshMaxLength As Double
    Public automeshmaxdegrees As Double

    ''' <summary>
    ''' AreaAutomesh is a Short rather than a VARIANT_BOOL like FrameAutomesh, so it can hold any
    ''' value from -32768 to 32767, not only 0 and -1; SolidAutomesh below is declared the same way.
    ''' </summary>
    Public AreaAutomesh As Short
    Public AreaAutomeshn1 As Integer
    Public AreaAutomeshn2 As Integer
    Public AreaAutoMeshMaxSize1 As Double
    Public AreaAutoMeshMaxSize2 As Double
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public AreaAutoMeshConstraintsOnEdges As Boolean
    Public AreaEdgeConstraint As Integer

    Public SolidAutomesh As Short
    Public SolidAutomeshn1 As Integer
    Public SolidAutomeshn2 As Integer
    ''' <summary>
    ''' Solid automesh keeps three counts and three sizes, one more of each than the area group's
    ''' n1/n2 and MaxSize1/MaxSize2 pairs.
    ''' </summary>
    Public SolidAutomeshn3 As Integer
    Public SolidAutoMeshMaxSize1 As Double
    Public SolidAutoMeshMaxSize2 As Double
    Public SolidAutoMeshMaxSize3 As Double
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public SolidAutoMeshConstraintsOnEdges As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public SolidAutoMeshConstraintsOnSurfaces As Boolean
    Public SolidEdgeConstraint As Integer

    ''' <summary>
    ''' Heat transfer values are kept exactly as assigned: Doubles for the heat and temperature
    ''' values, and Integers for the face, type and option selectors, with no range or unit check.
    ''' </summary>
    Public FDProcedure As Integer
    Public JointCapacity As Double
    Public JointConvection As Double
    Public JointRadiation As Double
    Public HeatTransferLoad As Integer
    Public Temperature As Double
    Public InternalHeat As Double
    Public ExternalHeat As Double
    Public AmbientTemp As Double
    Public SinkTemp As Double
    Public HTAreaLoadFace As Integer
    Public HTAreaPropCFace As Integer
    Public HTAreaPropRFace As Integer

    Public HTSolidLoadFace As Integer
    Public HTSolidPropCFace As Integer
    Public HTSolidPropRFace As Integer
    Public HTJointLoadType As Integer
    Public HTFrameLoadType As Integer
    Public HTAreaLoadType As Integer
    Public HTSolidLoadType As Integer
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public HTDisplayLoadValue As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public HTTempRequired As Boolean
    Public MaterialOverwriteOption As Integer
    Public MaterialOverwrite As Integer

    ''' <summary>
    ''' This coordinate system is stored as a BSTR, while EditAlignCSys and TendonMoveCSys are
    ''' Integers, so coordinate systems are not held in one form throughout the structure.
    ''' </summary>
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public CoordSysAtPoint As String
    Public CoordTypeAtPoint As Integer
    Public CoordAngleAtPoint As Double

    Public ReportFileType As Integer

    Public MatDampPerFreq As Double
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public MatDampUseFrequency As Boolean

    ''' <summary>
    ''' The wave plot settings are Integer selectors, except WaveUserDataDisplayCoordinate and
    ''' WavePlotRatio, which are Doubles.
    ''' </summary>
    Public WaveUserDataDisplayOption As Integer
    Public WaveUserDataDisplayCoordinate As Double
    Public WavePlotType As Integer
    Public WavePlotItem As Integer
    Public WavePlotArrow As Integer
    Public WavePlotScale As Integer
    Public WavePlotRatio As Double
    Public WavePlotDiscretization As Integer
    Public WavePlotValuesAtPointer As Integer

    Public CISLoadType As Integer

    Public VehicleGeneralUnits As Integer
    Public BridgeDefinitionUnits As Integer
    Public BridgeTendonOption As Integer
    Public BridgeTendonSnap As Integer
    Public BridgeTendonSnapLoc As Integer
    ''' <summary>
    ''' This field is an Integer. If a Double is assigned, VB converts with round-half-to-even, so
    ''' 2.5 stores 2 and 3.5 stores 4; under Option Strict On the assignment needs an explicit CInt.
    ''' </summary>
    Public BridgeTendonSnapLocValue As Integer

    Public PrestressGeneralDisplayOption As Integer
    Public PrestressGeneralSnap As Integer
    Public PrestressGeneralLoadIndex As Integer
    Public PrestressGeneralLoadCSys As Integer
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public PrestressGeneralLoadShowValues As Boolean

    ''' <summary>
    ''' TendonMove and GroupLoadDataMove are Double arrays, Nothing until allocated, while LaneMove
    ''' below is a single Double; code handling the three moves alike must allow for that
    ''' difference.
    ''' </summary>
    Public TendonMove() As Double
    Public TendonMoveOption As Integer
    Public TendonMoveCSys As Integer
    Public GroupLoadDataMove() As Double
    Public GroupLoadDataMoveOption As Integer

    Public LaneMove As Double
    Public LaneMoveOption As Integer

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public FiberOverlaySection As Boolean
    Public FiberSection As Integer

    Public BridgeCaseType As Integer
    Public BridgeCaseNumber As Integer
    Public BridgeCaseResponseType As Integer
    Public BridgeCasePhaseAngle As Double
    Public BridgeCaseEnvelopeType As Integer
    Public BridgeCaseStep As Integer

    Public HingeAddedDefaultOption As Integer
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public HingePlotHinge As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public HingePlotCase As String
    ''' <summary>
    ''' HingePlotCaseStep is stored as text, not a number, so it holds whatever string it is given
    ''' and must be parsed before numeric use.
    ''' </summary>
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public HingePlotCaseStep As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public HingePlotDOFName As String
    Public HingePlotBackBone As Integer
    Public HingePlotScaleForBackBone As Integer
    Public HingePlotBorderLeftRight As Integer
    Public HingePlotBorderTopBot As Integer

    ''' <summary>
    ''' The HingeFiberPlot Integers repeat the BackBone, ScaleForBackBone and border fields of the
    ''' HingePlot group as separate storage.
    ''' </summary>
    Public HingeFiberPlotFiberNum As Integer
    Public HingeFiberPlotBackBone As Integer
    Public HingeFiberPlotScaleForBackBone As Integer
    Public HingeFiberPlotBorderLeftRight As Integer
    Public HingeFiberPlotBorderTopBot As Integer
    Public HingeFiberPlotColorOption As Integer

    Public POType As Integer
    Public POParamIndex As Integer
    Public POCaseIndex As Integer

    Public POSSIPlotType As Integer
    Public POSSIShowFFM As Integer
    Public POSSIShowKin As Integer
    Public POSSIShowKinDamp As Integer
    Public POSSIFFMColor As Integer
    Public POSSIKinColor As Integer
    Public POSSIKinDampColor As Integer
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public CurrentFunctionFolder As String

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public FramePropType As String

    Public CurrentAreaSectionAddType As Integer

    Public QuickShellUnits As Integer
    Public QuickShellLayers As Integer
    Public QuickShellMatConc As Integer
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public QuickShellMatConcNonlinear As Boolean
    Public QuickShellMatRebar As Integer
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public QuickShellMatRebarNonlinear As Boolean
    Public QuickShellThickness As Double
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public QuickShellRebarSame As Boolean
    ''' <summary>
    ''' QuickShellRebarSize (Integer), QuickShellRebarSpacing and QuickShellRebarCover (Double) are
    ''' three separate arrays. The structure does not give them equal lengths, so code indexing them
    ''' together must allocate all three.
    ''' </summary>
    Public QuickShellRebarSize() As Integer
    Public QuickShellRebarSpacing() As Double
    Public QuickShellRebarCover() As Double

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public SelectSupportCSys As String
    ''' <summary>
    ''' SelectSupportDOF is a Boolean array, Nothing until allocated; the six VARIANT_BOOL flags
    ''' after it are scalars.
    ''' </summary>
    Public SelectSupportDOF() As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public SelectSupportIncludeRestraints As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public SelectSupportIncludeJointSprings As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public SelectSupportIncludeLineSprings As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public SelectSupportIncludeAreaSprings As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public SelectSupportIncludeSolidSprings As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public SelectSupportIncludeLinks As Boolean

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public SelectByCoordsCSys As String
    Public SelectByCoordsInside As Integer
    Public SelectByCoordsType() As Boolean

    Public SelectByCoordsXoption As Integer
    Public SelectByCoordsYoption As Integer
    Public SelectByCoordsZoption As Integer
    ''' <summary>
    ''' Each axis has its own String operator array and Double value array, six arrays in all. Each
    ''' is Nothing until allocated, and this structure sizes none of them together with the others.
    ''' </summary>
    Public SelectByCoordsXOperator() As String
    Public SelectByCoordsYOperator() As String
    Public SelectByCoordsZOperator() As String
    Public SelectByCoordsXTextBox() As Double
    Public SelectByCoordsYTextBox() As Double
    Public SelectByCoordsZTextBox() As Double

    Public SelectLineParallelOpt As Integer
    Public SelectLineCompareOpt As Integer
    Public SelectLineToleranceOpt As Integer
    Public SelectLineUserTolerance As Double
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public SelectLineCSys As String
    Public SelectLineAxesAndPlanes() As Boolean
    ''' <summary>
    ''' SelectLineNumberLines and SelectLineNumberAreas are stored apart from the SelectLineLine and
    ''' SelectLineArea arrays. Nothing here keeps a number equal to an array's length, so code that
    ''' loops to one over the other must keep both updated.
    ''' </summary>
    Public SelectLineNumberLines As Integer
    Public SelectLineLine() As String
    Public SelectLineNumberAreas As Integer
    Public SelectLineArea() As String

    Public PolyExpandShrinkOption As Integer
    Public PolyExpandShrinkOffset As Double
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public RemoveColinearPoints As Boolean

    Public GridQuickTabIndex As Integer
    ''' <summary>
    ''' GridQuickValue is the last array; in a new instance it is Nothing and GridQuickTabIndex is
    ''' 0.
    ''' </summary>
    Public GridQuickValue() As Double

    ''' <summary>
    ''' This is the last field, so anything appended after it leaves every earlier offset in the
    ''' marshalled layout unchanged, whereas an insertion higher up moves all the fields that
    ''' follow.
    ''' </summary>
    Public LastDisplayedDesignRequest As Integer

End Structure
End Namespace
