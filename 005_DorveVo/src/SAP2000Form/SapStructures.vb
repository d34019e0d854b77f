Option Strict Off
Option Explicit On

Namespace SAP2000Form
    ''' <summary>
    ''' Fields of a COM-visible structure are marshaled in declaration order, so inserting, removing
    ''' or reordering fields here or in any structure below moves the offsets every COM caller
    ''' reads. Array fields such as x and y start as Nothing, because a structure has no
    ''' parameterless constructor to size them. Each one has to be ReDim'd before it is indexed.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure TYPlotCurve
        Dim n As Integer
        Dim x() As Double
        Dim y() As Double
        Dim noplot() As Boolean 'Used when data pasted in plot curve dialog box
        Dim norg() As Integer 'Index into original data
        ''' <summary>
        ''' VariantBool marshals this flag as a 16-bit VARIANT_BOOL, with -1 for True and 0 for
        ''' False. Without the attribute a Boolean field goes out as a 4-byte Win32 BOOL, which
        ''' changes the size of the structure as COM sees it.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim plot As Boolean
        Dim color As Integer
        ''' <summary>
        ''' BStr sends the string as a length-prefixed BSTR, and a Nothing title goes out as a null
        ''' BSTR.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim title As String
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim vmsg As String 'message string used for vertical axis title
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim hmsg As String 'message string used for horizontal axis title
    End Structure
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure TYPoint2
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim id1 As String
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim ID2 As String
        Dim gsys As Integer
        Dim gline1 As Integer
        Dim gline2 As Integer
        Dim gstory As Integer
        Dim GuideZ As Integer
        Dim Bubblesize1 As Double
        Dim Bubblesize2 As Double
        Dim x As Double
        Dim y As Double
        Dim z As Double
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim inwindow As Boolean
    End Structure
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure TYResponseNumber
        Dim ACase As Integer
        Dim Combo As Integer
        ''' <summary>
        ''' The brackets escape the reserved word Step in the declaration. Member access as .step
        ''' needs no brackets.
        ''' </summary>
        Dim [step] As Integer
        Dim StepNum As Double
    End Structure
    ''' <summary>
    ''' DOFs is Nothing until ReDim'd. Copying a TYRestraint copies only the reference, so two
    ''' copies share and modify the same DOFs array.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure TYRestraint
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
        Dim jn As Integer
        Dim DOFs() As Boolean
        Dim Pattern As Integer    'Load pattern for non-zero restraint
    End Structure
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure TYRtLoad  'rotation load
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
        Dim n As Integer        'Load Number
        Dim lc As Integer       'Load case number
        Dim lcstep As Integer   'time step in the load
        Dim angvel As Double    'rotation velocity
    End Structure
    ''' <summary>
    ''' Each Number field is a separate Integer from the array it counts, and nothing in this
    ''' structure ties a count to its array's bound. Code that adds or drops entries has to update
    ''' both. Worked case: if NumberSpringEs is 10 and an entry is appended to SpringE without
    ''' bumping the count, readers that trust the count never see the eleventh spring.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure TYSAPAnalysisMesh
        'was in analys
        Dim NumberPointElements As Integer 'number of point elements
        Dim NumberLineElements As Integer 'number of frame elements
        Dim NumberAreaElements As Integer 'number of shell elements
        Dim NumberPlaneElements As Integer  'number of plane elements
        Dim NumberSolidElements As Integer  'number of solid elements
        Dim NumberNllinkElements As Integer 'number of nllink elements
        Dim NumberRestraintEs As Integer 'array of point restraints
        Dim NumberConstraintEs As Integer 'array of constraints
        Dim NumberCJointEs As Integer 'array of CJoints
        Dim NumberSpringEs As Integer 'array of element springs
        Dim NumberMassE As Integer 'array of element masses
        Dim NumberPJointEs As Integer 'array of PJoint special force boundary conditions
        Dim NumberFFixityEs As Integer 'array of frame end fixity boundary conditions
        Dim NumberFOffsetEs As Integer 'array of frame end offsets
        Dim NumberFModifierEs As Integer 'array of frame modifiers
        Dim NumberShModifierEs As Integer
        Dim NumberMatTempEs As Integer 'array of MAT temperature values
        Dim NumberJGDLoadEs As Integer 'array of joint forces
        Dim NumberJFLoadEs As Integer 'array of frame concentrated loads
        Dim NumberFGLoadEs As Integer 'array of global force point loads
        Dim NumberFCLoadEs As Integer 'array of frame concentrated loads
        Dim NumberFDLoadEs As Integer 'array of distributed loads
        Dim NumberFTLoadEs As Integer 'array of temperature loads
        Dim NumberFSLoadEs As Integer 'array of self-weight loads
        Dim NumberFDefLoadEs As Integer
        Dim NumberFTFLoadEs As Integer 'array of frame temperature gradient loads
        Dim NumberFPreLoadEs As Integer 'array of frame preload loads
        Dim NumberPrestressE As Integer 'array of pre stress losses
        Dim NumberPDForceEs As Integer 'array of pDelta distributed forces
        Dim NumberShGLoadEs As Integer 'array of global point loads on shells
        Dim NumberShULoadEs As Integer 'array of uniform loads on shells
        Dim NumberShSPLoadEs As Integer 'array of surface pressure loads on shells
        Dim NumberShPPLoadEs As Integer 'array of ponding pressure loads on shells
        Dim NumberShTLoadEs As Integer 'array of temperature loads on shells
        Dim NumberShSLoadEs As Integer 'array of shell self weight
        Dim NumberPGLoadEs As Integer 'array of global point loads on plane
        Dim NumberPULoadEs As Integer 'array of uniform loads on plane
        Dim NumberPSPLoadEs As Integer 'array of surface pressure loads on plane
        Dim NumberPPPLoadEs As Integer 'array of ponding pressure loads on plane
        Dim NumberPTLoadEs As Integer 'array of temperature loads on plane
        Dim NumberPSLoadEs As Integer 'array of shell self weight
        Dim NumberPRtLoadEs As Integer 'array of rotation loads present on any planes
        Dim NumberSoGLoadEs As Integer 'array of global point loads on solid
        Dim NumberSoSPLoadEs As Integer 'array of surface pressure loads on solid
        Dim NumberSoPPLoadEs As Integer 'array of ponding pressure loads on solid
        Dim NumberSoTLoadEs As Integer 'array of temperature loads on solid
        Dim NumberSoSLoadEs As Integer 'array of solid self weight
        Dim NumberNLGLoadEs As Integer 'array of global point loads on nllink
        Dim NumberNLDefLoadEs As Integer 'array of deformation loads on nllink
        Dim NumberNLTFLoadEs As Integer 'array of temperature gradient loads on nllink
        Dim NumberSectionEs As Integer 'array of frame sections
        Dim NumberShellSectionEs As Integer 'array of shell sections
        Dim NumberNLLinkPropEs As Integer
        Dim NumberConstraintGenDisplEs As Integer 'array of generalized displacement constraints
        Dim NumberPatternEs As Integer 'array of patterns list
        Dim NumberPointElemMasses As Integer 'array of Point Element mass sources
        Dim MaxPointElemMasses As Integer
        Dim NumberLaneEs As Integer 'Number of traffic Lanes
        Dim NumberInfluenceLoads As Integer
        Dim NumberInfluenceRawLoads As Integer
        Dim NumberVehRespCompPointEs As Integer 'array of Point Element Vehicle force components
        Dim NumberVehRespCompLineEs As Integer 'array of Line Element Vehicle force components
        Dim NumberVehRespCompAreaEs As Integer 'array of area Element Vehicle force components
        Dim NumberVehRespCompPlaneEs As Integer 'array of Plane Element Vehicle force components
        Dim NumberVehRespCompSolidEs As Integer 'array of Solid Element Vehicle force components
        Dim NumberVehRespCompNLLinkEs As Integer 'array of NLLink Element Vehicle force components
        Dim InfluenceRawLoad() As TYInfluenceRawLoad '(5176) 'was in interface
        'point element (finite element)
        Dim PointElement() As TYPOINTELEMENT
        'revised for frame prestress 10/25/00
        Dim LineElement() As TYLINEELEMENT 'frame element
        ''' <summary>
        ''' Shells and planes both use TYAREAELEMENT. Only the array an element sits in tells the
        ''' two kinds apart.
        ''' </summary>
        Dim AreaElement() As TYAREAELEMENT  'shell element
        Dim PlaneElement() As TYAREAELEMENT  'Plane element
        'added for solid support
        Dim SolidElement() As TYSOLIDELEMENT  'solid element
        Dim NllinkElement() As TYNLLINKELEMENT  'nllink element
        Dim RestraintE() As TYRestraint ' array of restraints (size = number of points)
        Dim ConstraintE() As CONSTRAINTARRAY 'array of constraints (size = number of points)
        Dim CJointE() As TYCJoint 'array of CJoints (size = number of points)
        Dim SpringE() As TYSpring 'array of element spring info (size = number of points)
        Dim MassE() As TYMass 'array of element mass info (size = number of points)
        Dim PJointE() As TYPJoint 'array of PJoint special force boundary conditions (size = number of points)
        Dim FFixityE() As TYFFixity 'array of frame end fixities (size = number of frames)
        Dim FOffsetE() As TYFOffset 'array of frame end offset (size = number of frames)
        Dim FModifierE() As TYFModifier 'array of frame modifiers (size = number of lines)
        Dim ShModifierE() As TYShModifier
        Dim MatTempE() As TYELEMTEMP 'array of MAT Temperature values (size = NumberMATs)
        Dim JGDLoadE() As TYJGDLoad 'array of joint forces (size = number of points)
        Dim JFLoadE() As TYJFLoad 'array of frame concentrated loads (size = number of points)
        ''' <summary>
        ''' TYGLoad is shared by FGLoadE, ShGLoadE, PGLoadE, SoGLoadE and NLGLoadE. A change to
        ''' TYGLoad changes all five load arrays at once.
        ''' </summary>
        Dim FGLoadE() As TYGLoad 'array of global force point loads (size = number of points)
        Dim FCLoadE() As TYFCLoad 'array of frame concentrated load (size = Number of Frames)
        Dim FDLoadE() As TYFDLoad 'array of distributed load array (size = number of frames)
        ''' <summary>
        ''' TYTLoad is likewise shared by FTLoadE, ShTLoadE, PTLoadE and SoTLoadE.
        ''' </summary>
        Dim FTLoadE() As TYTLoad 'array of temperature loads (size = number of frames)
        ''' <summary>
        ''' TYFSLoad is shared by the frame, shell, plane and solid self-weight arrays FSLoadE,
        ''' ShSLoadE, PSLoadE and SoSLoadE.
        ''' </summary>
        Dim FSLoadE() As TYFSLoad 'array of self-weight loads (size = number of frames)
        ''' <summary>
        ''' TYDefLoad serves both frame deformation loads and NLDefLoadE on nllinks, and TYTFLoad
        ''' serves both FTFLoadE and NLTFLoadE.
        ''' </summary>
        Dim FDefLoadE() As TYDefLoad 'array of deformation loads (size = number of frames)
        Dim FTFLoadE() As TYTFLoad 'array of frame temperature gradient loads (size = number of frames)
        Dim PDForceE() As TYPDFORCE 'array of pDelta distributed forces
        Dim ShGLoadE() As TYGLoad  'array of global point loads on shells
        Dim ShULoadE() As TYShULoad 'array of uniform loads on shells
        Dim ShSPLoadE() As TYSPLoad 'array of surface pressure loads on shells
        Dim ShPPLoadE() As TYPPLoad 'array of ponding loads on shells
        Dim ShTLoadE() As TYTLoad 'array of temperature loads on shells
        Dim ShSLoadE() As TYFSLoad 'array of self weight on shells
        Dim PGLoadE() As TYGLoad  'array of global point loads on plane
        Dim PULoadE() As TYShULoad 'array of uniform loads on plane
        Dim PSPLoadE() As TYSPLoad 'array of surface pressure loads on plane
        Dim PPPLoadE() As TYPPLoad 'array of ponding loads on plane
        Dim PTLoadE() As TYTLoad 'array of temperature loads on plane
        Dim PSLoadE() As TYFSLoad 'array of self weight on plane
        Dim PRtLoadE() As TYRtLoad 'array of rotation loads on any plane
        Dim SoGLoadE() As TYGLoad  'array of global point loads on solid
        Dim SoSPLoadE() As TYSPLoad 'array of surface pressure loads on solid
        Dim SoPPLoadE() As TYPPLoad 'array of ponding loads on solid
        Dim SoTLoadE() As TYTLoad 'array of temperature loads on solid
        Dim SoSLoadE() As TYFSLoad 'array of self weight on solid
        Dim NLGLoadE() As TYGLoad  'array of global point loads on nllink
        Dim NLDefLoadE() As TYDefLoad  'array of deformation loads on nllink
        Dim NLTFLoadE() As TYTFLoad  'array of temperature gradient on nllink
        Dim SectionE() As SECTIONARRAY
        Dim ShellSectionE() As SHELLSECTIONARRAY
        Dim NLLinkPropE() As NLLINKPROPARRAY
        Dim ConstraintGenDisplE() As TyConstraintGenDispl
        Dim PatternE() As PATTERNARRAY 'list of all load pattern names
        Dim PointElemMasses() As POINTELEMMASSESARRAY
        Dim LineObjectSections() As TYLineObjectSections 'section json
        Dim LCEPointer() As Integer 'pointer from specific grid load vector to location in list
        ''' <summary>
        ''' This count sits apart from NumberPatternEs, and this structure does not relate the two.
        ''' </summary>
        Dim NumberLoadPatternEs As Integer
        Dim LaneE() As TYLaneE
        ''' <summary>
        ''' One type, S_VehicleResponseComponents, carries the vehicle components for all six
        ''' element kinds. The matching counts are the NumberVehRespComp fields declared above.
        ''' </summary>
        Dim VehRespCompPointE() As S_VehicleResponseComponents 'array of Point Element Vehicle force components
        Dim VehRespCompLineE() As S_VehicleResponseComponents 'array of Line Element Vehicle force components
        Dim VehRespCompAreaE() As S_VehicleResponseComponents 'array of area Element Vehicle force components
        Dim VehRespCompPlaneE() As S_VehicleResponseComponents 'array of Plane Element Vehicle force components
        Dim VehRespCompSolidE() As S_VehicleResponseComponents 'array of Solid Element Vehicle force components
        Dim VehRespCompNLLinkE() As S_VehicleResponseComponents 'array of NLLink Element Vehicle force components
    End Structure
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure TYSMass
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
        Dim n As Integer  'group number
        Dim mpa As Double ' mass per area
    End Structure
    ''' <summary>
    ''' point, Volume and T are Nothing until dimensioned. Copying an element shares these arrays
    ''' with the copy.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure TYSOLIDELEMENT
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim Name As String
        Dim point() As Integer ' (5176) array of Three points making up element
        Dim prop As Integer ' solid properties number
        Dim Volume() As Double  ' (5176)three node element volume
        Dim a As Double 'x axis local effective length
        Dim B As Double 'y axis local effective length
        Dim c As Double 'z axis local effective length
        Dim Plane2 As Integer 'local plane direction
        Dim T() As Double   ' (5176)local axes orientation matrix
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean ' active flag
        Dim obj As Integer ' object number
        Dim n As Integer ' element number
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Selected As Boolean
    End Structure
    ''' <summary>
    ''' nextload is an Integer, so any chaining of loads through it is by number, not by reference.
    ''' Removing or reordering entries in the array holding these loads leaves that number pointing
    ''' at whatever now sits in that slot.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure TYSPLoad
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
        Dim n As Integer   'load number
        Dim lc As Integer  'Load case number
        Dim lcstep As Integer  'time step in the load
        Dim Face As Integer 'Face number for surface pressure
        Dim P As Double  'Surface Pressure
        Dim Pattern As Integer 'loading pattern
        Dim nextload As Integer
    End Structure
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure TYSSpring
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
        Dim n As Integer  'object number
        ''' <summary>
        ''' The brackets escape the reserved word Type.
        ''' </summary>
        Dim [type] As Integer  'type of form - k, C, R
        Dim SimpleSpringType As Integer 'type of simple spring support
        Dim s As Double 'spring constant
        Dim LinkProp As Integer 'link/support property number
        Dim Face As Integer 'face number of pier/spandrel for distributing springs
        Dim SpringLocalOneType As Integer 'local1 axis, local 1-2, or local 1-3 plane
        Dim dir As Integer  'spring user coordinate direction
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim OutWard As Boolean 'pier or spandrel panel local x-axis location for shell springs
        Dim csys As Integer 'user coordinate system # for direction
        ''' <summary>
        ''' The direction is kept as three separate components. Nothing in this structure requires
        ''' them to form a unit vector or a nonzero one.
        ''' </summary>
        Dim vecx As Double 'x vector component of direction
        Dim vecy As Double  'y vector component of direction
        Dim vecz As Double  'z vector component of direction
        Dim Ang As Double 'spring angle of rotation
    End Structure
    ''' <summary>
    ''' Each Boolean here is marshaled as a 16-bit VARIANT_BOOL, so the layout COM sees depends on
    ''' keeping these attributes.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure TYShMesh
        ' For carrying information from the database to Interface --
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
        Dim n As Integer
        Dim meshtype As Integer
        Dim n1 As Integer
        Dim n2 As Integer
        Dim MaxSize1 As Double
        Dim MaxSize2 As Double
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim PointOnEdgeFromLine As Boolean
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim PointOnEdgeFromPoint As Boolean
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim ExtendCookieCutLines As Boolean
        Dim Rotation As Double
        Dim MaxSizeGeneral As Double
        Dim Group As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim SubMesh As Boolean
        Dim SubMeshSize As Double
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim LocalAxesOnEdge As Boolean
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim LocalAxesOnFace As Boolean
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim RestraintsOnEdge As Boolean
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim RestraintsOnFace As Boolean
    End Structure
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure TYShModifier 'membrane and bending modifier for the shell
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
        Dim n As Integer        'modifier number
        ''' <summary>
        ''' sf is Nothing until ReDim'd. Copies of the modifier share it.
        ''' </summary>
        Dim sf() As Double            'six modifier names
    End Structure
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure TYShUFLoad
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
        Dim csys As Integer
        Dim n As Integer   'load number
        Dim lc As Integer  'Load case number
        Dim lcstep As Integer  'time step in the load
        Dim Kd As Integer  'Load Direction
        Dim P As Double  'Magnitude
        Dim disttype As Integer 'type of distribution
        Dim nextload As Integer
    End Structure
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure TYShULoad
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
        Dim csys As Integer
        Dim n As Integer   'load number
        Dim lc As Integer  'Load case number
        Dim lcstep As Integer  'time step in the load
        Dim Kd As Integer  'Load Direction
        Dim P As Double  'Magnitude
        ''' <summary>
        ''' nextload is a plain Integer here too, with the same caution as in TYSPLoad when entries
        ''' are moved.
        ''' </summary>
        Dim nextload As Integer
    End Structure
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure TYShWPLoad
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
        Dim csys As Integer
        Dim n As Integer
        Dim lc As Integer
        Dim lcstep As Integer
        Dim cp As Double
        Dim kt As Integer
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim AutoGen As Boolean 'Auto generated load
        ''' <summary>
        ''' P is not sized by the structure, so the length the comment describes is not enforced
        ''' here.
        ''' </summary>
        Dim P() As Double '4-point distributor area(4-node, 2-node,3-node, and geometrical center) distributed loads along line
        Dim Pattern As Integer 'load pattern number
    End Structure
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure TYSpring
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
        Dim jn As Integer 'joint/node #
        ''' <summary>
        ''' XJPS is not sized here, so the six entries the comment names are not guaranteed until
        ''' the array is dimensioned.
        ''' </summary>
        Dim XJPS() As Double 'six direction spring rate values
        Dim CSys As Integer 'id of cs defining the spring
    End Structure
    ''' <summary>
    ''' Each name-list count is a separate field from its array. MiddleName, PrefixTitle and
    ''' SuffixTitle carry no BStr attribute, unlike the scalar strings above them.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure TYStandards
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim Name As String
        Dim id As Integer
        Dim [type] As Integer
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim Organization As String
        ''' <summary>
        ''' Year, Month and Day are three independent Integers. Nothing here checks that they form a
        ''' valid date.
        ''' </summary>
        Dim Year As Integer
        Dim Month As Integer
        Dim Day As Integer
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim version As String
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim ManufID As String
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim ManufDescript As String
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim PersonID As String
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim PersonLastName As String
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim PersonFirstName As String
        Dim NumberMiddleNames As Integer
        Dim MiddleName() As String
        Dim NumberPrefixTitles As Integer
        Dim PrefixTitle() As String
        Dim NumberSuffixTitles As Integer
        Dim SuffixTitle() As String
    End Structure
    ''' <summary>
    ''' The result arrays baseshear, hingestatus, rReact, rLoadFactor, rDispMonitor and jStage are
    ''' each dimensioned on their own. No field here fixes their lengths against nStepSaved or
    ''' ndjoints.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure TYStaticNL
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim name As String 'Load Name
        Dim previous As Integer 'Previous Load
        Dim control As Integer 'Control Node
        Dim TargetDisp As Double 'Target Disp
        Dim ndjoints As Integer 'Number of Joints Monitored
        ''' <summary>
        ''' djoints is Nothing until dimensioned, and ndjoints is kept separately from it.
        ''' </summary>
        Dim djoints() As TYNLCDisp 'Joints to be Monitored
        Dim j1Step As Integer
        Dim j2Step As Integer 'Steps for Monitored Joint
        Dim baseshear() As Double 'Base Shear Result
        Dim hingestatus() As Integer 'Hinge Status
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim resultsavailable As Boolean 'yes/no if case is run
        Dim kStatus As Integer 'Status of case (done/not run/can't run/etc)
        Dim nStepSaved As Integer 'The Used Steps for result Print plus one
        Dim rReact() As Double
        Dim rLoadFactor() As Double
        Dim rDispMonitor() As Double  'Results - Not Printed
        Dim jStage() As Integer
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim plotp As TYNLPlotParameters
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim nocapacitycurve As Boolean
    End Structure
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure TYSupport
        Dim T() As Double 'local axes orientation matrix
    End Structure
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure TYTFLoad 'Temperature gradient joint load
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean 'active flag
        Dim n As Integer        'Load Number
        Dim lc As Integer       'Load case number
        Dim dof() As Boolean       'Degree of freedom
        Dim F() As Double        'Force Value
        Dim RD() As Double       'Rotational Axis data.
    End Structure
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure TYTLoad  'Temperature joint load
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
        Dim n As Integer        'Load Number
        Dim lc As Integer       'Load case number
        Dim lcstep As Integer   'time step in the load
        Dim LT As Integer      'Load Type 1-Temperature change 2-Temperature
        Dim T As Double        'Temperature Value
        Dim Pattern As Integer     'loading pattern number
        ''' <summary>
        ''' nextload is a plain Integer here too, with the same caution as in TYSPLoad when entries
        ''' are moved.
        ''' </summary>
        Dim nextload As Integer
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim AutoBridge As Boolean
        Dim BridgeObjectIndex As Integer
    End Structure
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure TYTendonPoint
        Dim x As Double    'Global
        Dim y As Double
        Dim z As Double
        Dim V1() As Double   'Slope  Convert to Segment
        Dim V2() As Double
        Dim Force As Double 'Copy from group
    End Structure
    ''' <summary>
    ''' The plate values come in parallel groups for FlangeTop, FlangeBot, Lip and Web: cond, stiff,
    ''' k, Lambda, rho, b, beff and bred. Adding a plate part means adding one field to each group.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure TY_EffectiveSectionProperty
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim cause As String
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim governingMode As String
        Dim F As Double
        Dim Ae As Double
        Dim SeMajor As Double
        Dim SeMinor As Double
        Dim a As Double
        Dim smajor As Double
        Dim sminor As Double
        Dim condFlangeTop As Integer
        Dim condFlangeBot As Integer
        Dim condLip As Integer
        Dim condWeb As Integer
        Dim stiffFlangeTop As Integer
        Dim stiffFlangeBot As Integer
        Dim stiffLip As Integer
        Dim stiffWeb As Integer
        Dim kFlangeTop As Double
        Dim kFlangeBot As Double
        Dim kLip As Double
        Dim kWeb As Double
        Dim LambdaFlangeTop As Double
        Dim LambdaFlangeBot As Double
        Dim LambdaLip As Double
        Dim LambdaWeb As Double
        Dim rhoFlangeTop As Double
        Dim rhoFlangeBot As Double
        Dim rhoLip As Double
        Dim rhoWeb As Double
        Dim bFlangeTop As Double
        Dim bFlangeBot As Double
        ''' <summary>
        ''' Here bWeb comes before bLip, unlike the cond, stiff, k, Lambda and rho groups. Because
        ''' field order is the marshaled layout, matching the other groups would move offsets.
        ''' </summary>
        Dim bWeb As Double
        Dim bLip As Double
        Dim beffFlangeTop As Double
        Dim beffFlangeBot As Double
        Dim beffWeb As Double
        Dim beffLip As Double
        Dim bredFlangeTop As Double
        Dim bredFlangeBot As Double
        Dim bredWeb As Double
        Dim bredLip As Double
        Dim c2 As Double
    End Structure
    ''' <summary>
    ''' Only x and y extents are held, with no z bounds. Max is declared before Min.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure ThreeDeeBBARRAY
        Dim xMax As Double
        Dim xMin As Double
        Dim yMax As Double
        Dim yMin As Double
    End Structure
    ''' <summary>
    ''' point, dof and sf are dimensioned separately. Nothing here enforces equal lengths or ties
    ''' them to num.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure TyConstraintGenDispl
        Dim n As Integer 'How we get here
        Dim DOFSlave As Integer  'Generalized direction
        Dim CSys As Integer 'Coordinate system to measure slave degree of freedom
        Dim num As Integer ' Define generalized displacement degree pf freedom
        Dim point() As Integer 'List of points not maximum to save memory
        Dim dof() As Integer 'Point degree of freedom
        Dim sf() As Double 'Multiplier
    End Structure
    ''' <summary>
    ''' The values start at 1, so a field of this type left at its default of 0 matches no member.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Enum TypeOfSectionChina
        ChinaSectionTypeA = 1
        ChinaSectionTypeB = 2
        ChinaSectionTypeC = 3
        ChinaSectionTypeD = 4
    End Enum
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure VERTFUNCTIONARRAY
        Dim n As Integer
        Dim LineType As Integer
        Dim LineColor As Integer
        Dim ScaleFactor As Double
    End Structure
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure VSARRAY 'virtual beam property structure for matching virtual studs
        Dim snumber As Integer 'location of virtual studs the same mesh location
        Dim Start As Integer 'virtual beam start point
        ''' <summary>
        ''' The brackets escape the reserved word End.
        ''' </summary>
        Dim [end] As Integer 'virtual beam end point
        Dim length As Double 'length of virtual line
        ''' <summary>
        ''' The existing comment lists the labels 0, 1 and 2.
        ''' </summary>
        Dim [type] As Integer 'virtual beam label - initially 0, N stud = 1, S-stud = 2
        ''' <summary>
        ''' EI33 and EI22 are Integers, so any stiffness stored in them is truncated to a whole
        ''' number by the implicit conversion that Option Strict Off allows.
        ''' </summary>
        Dim EI33 As Integer 'stiffness in the local 1-2 plane for each virtual stud
        Dim EI22 As Integer 'stiffness in the local 1-3 plane for each virtual stud
    End Structure
    ''' <summary>
    ''' The object bookkeeping is duplicated for elements: NumberObjects, ObjectList, ReOrderDone,
    ''' FlagToUpdateWindow and PaintOrder are mirrored by NumberElements, ElementList, ReOrderDoneE,
    ''' FlagToUpdateWindowE and PaintOrderE. A change to one side usually needs the same change on
    ''' the other.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure WINDOWSTATEARRAY
        Dim Loaded As Integer
        Dim PlotType As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim Display As DISPLAYARRAY
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim Limits As LIMITSARRAY
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim ItemShow As SHOWARRAY
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim DeformedShape As STATICSHAPEARRAY
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim ModeShape As MODESHAPEARRAY
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim MemberForce As MEMBERFORCEARRAY
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim InfLine As INFLINEARRAY
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim MaxMin As MAXMINARRAY
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim ENERGY As ENERGYARRAY
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim HeatTransfer As HEATTRANSFERARRAY
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Axes As Boolean
        ''' <summary>
        ''' A Short marshals as a 16-bit integer, not the 32-bit Integer used by the neighboring
        ''' fields.
        ''' </summary>
        Dim grid As Short
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim glws As GLWINDOWSTATEARRAY
        Dim NumberObjects As Integer
        Dim ObjectList() As S_OBJECTLIST
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim ReOrderDone As Boolean 'did the nodes get reordered last time we tried to do it ?
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim FlagToUpdateWindow As Boolean 'Did we delete or create new objects
        Dim PaintOrder() As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim PlotElements As Boolean
        Dim NumberElements As Integer
        Dim ElementList() As S_OBJECTLIST
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim ReOrderDoneE As Boolean 'did the nodes get reordered last time we tried to do it ?
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim FlagToUpdateWindowE As Boolean 'Did we delete or create new elements
        Dim PaintOrderE() As Integer
        'modification for middle perspective line
        Dim DevelopedLines() As S_DevelopedLines
        ''' <summary>
        ''' NumberDevelopedLines and NumberAllDevelopedLines are kept apart from their arrays and
        ''' must be updated with them.
        ''' </summary>
        Dim NumberDevelopedLines As Integer
        Dim AllDevelopedLines() As S_DevelopedLines
        Dim NumberAllDevelopedLines As Integer 'Paint all components at once
        ''' <summary>
        ''' The four grid counts pair with Grids, GridPoints, GridSegments and GridASegments by
        ''' name. The structure does not enforce the match.
        ''' </summary>
        Dim NumberGridLines As Integer
        Dim NumberGridPoints As Integer
        Dim NumberGridSegments As Integer
        Dim NumberGridASegments As Integer
        ''' <summary>
        ''' Grids and GridSegments share TYLine2, and GridPoints uses TYPoint2.
        ''' </summary>
        Dim Grids() As TYLine2
        Dim GridPoints() As TYPoint2
        Dim GridSegments() As TYLine2
        Dim GridASegments() As TYArea
        Dim OrthoviewPer As Double
        Dim ElevAnglePer As Double
        Dim PlanAnglePer As Double
        Dim AperAnglePer As Double
        Dim XJmin As Double
        Dim XJmax As Double
        Dim YJmin As Double
        Dim YJmax As Double
        Dim MarginFactor As Double
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim IncludePiers As Boolean
        Dim FineOriginX As Double
        Dim FineOriginY As Double
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim MakeGridSystem As Boolean
        Dim Animate As Integer
        Dim speed As Integer
        Dim AnimationFrameNumber As Integer
        Dim NumberOfAnimationFrames As Integer
        Dim AnimationPossible As Integer
        Dim DisplayMode As Integer
        Dim DisplayType As Integer
        Dim DisplayIndex As Integer
        Dim DisplaySingle() As Integer
        Dim DisplayInteger() As Integer
        Dim DisplayAreaContours As Integer
        Dim DisplayLineContours As Integer
        Dim DisplayPlaneContours As Integer
        Dim DisplayAsolidContours As Integer
        Dim DisplaySolidContours As Integer
        ''' <summary>
        ''' These showing and selecting states are Integers, not Booleans, so they are not marshaled
        ''' as VARIANT_BOOL.
        ''' </summary>
        Dim OnlySelectionShowing As Integer
        Dim DeformedShowing As Integer
        Dim CanSelect As Integer
        Dim NumberpointObjectsInWindow As Integer 'new for grid point control
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim AreaContourShow As Boolean
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim AreaContourAsLines As Boolean
        Dim AreaContourComponent As Integer
        Dim AreaContourMinRange As Double
        Dim AreaContourMaxRange As Double
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim AreaContourContinuous As Boolean
        ''' <summary>
        ''' VCNT is Nothing until dimensioned. NCN is a separate Integer that this structure does
        ''' not tie to it.
        ''' </summary>
        Dim VCNT() As Double '(2000)
        Dim NCN As Integer
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim StressesCurrent As Boolean
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim DisplacementsCurrent As Boolean
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim LoadAssemblyCurrent As Boolean
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim PlotVariablesCurrent As Boolean
    End Structure
    ''' <summary>
    ''' The element-kind flags are marshaled as VARIANT_BOOL. ElementType, ElementNumber,
    ''' LeftPointNumber, RightPointNumber, ForcesRight and ForcesLeft are all Nothing until
    ''' dimensioned, and each is sized independently of the tot counts.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure udtSectionForces
        Dim x1 As Double 'These are global coordinates
        Dim y1 As Double
        Dim z1 As Double
        Dim x2 As Double
        Dim y2 As Double
        Dim z2 As Double
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Column As Boolean
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Beam As Boolean
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Brace As Boolean
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim wall As Boolean
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim floor As Boolean
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim ramp As Boolean
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Frame As Boolean
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim shell As Boolean
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim plane As Boolean
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim asolid As Boolean
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Solid As Boolean
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim nllink As Boolean

        Dim totElements As Integer 'Number of points in the developed line
        Dim ElementType() As Integer
        Dim ElementNumber() As Integer
        Dim totLeftPoint As Integer 'Tributary normal length along x direction
        Dim totRightPoint As Integer
        Dim LeftPointNumber() As Integer
        Dim RightPointNumber() As Integer
        Dim casetype As Integer 'Case type
        Dim casenumber As Integer 'Case Number
        Dim CaseStep As Integer 'Case step number
        Dim CaseEnvelopeType As Integer 'Case envelope type
        Dim CaseResponseType As Integer 'Case response type
        Dim CasePhaseAngle As Double 'Case phase angle
        Dim xloc As Double 'Point
        Dim yloc As Double
        Dim zloc As Double
        Dim Ang As Double 'Local coordinate system angle to global
        Dim ForcesRight() As Double 'for no beta 4,5 is middle
        Dim ForcesLeft() As Double
    End Structure
End Namespace
