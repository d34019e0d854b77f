Namespace SAP2000Form

    '*********************************************************************************************
    '***** Common Structures used more than once in s2k_api.pdf will be declared in this      *****
    '***** file.                                                                              *****
    '***** If a structure is only used once, then it will be declared in the corresponding   *****
    '***** file (i.e. s2k_form.vb, s2k_core.vb, s2k_posttable.vb)                            *****
    '*********************************************************************************************

    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure SHOWARRAY
        ''' <summary>
        ''' The Boolean fields switch a whole object family on or off. The Integer fields beside
        ''' them take the NOTHING, NORMAL, SELECTED and UNSELECTED codes listed below. Every Boolean
        ''' crosses as a two-byte VARIANT_BOOL, so field order and attributes must match the other
        ''' side exactly.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public ShowAnalysisModelIfAvailable As Boolean  ' Always True, Show analysis model if it is available

        ' This variable determines what form of colored view to show.
        '  0 = Normal colored.
        '  1 = Specified colors
        Public colortype As Integer

        ' point show variables.
        ' they are True/False Telling whether we should show each object
        '  type on the screen.  They can be used with the functions below
        '  in SHOWSTATEENUM.
        '    NOTE: When selecting 'invisible points', use the INVISIBLE constant.
        '    NOTE: When selecting 'points', use the NORMAL constant.
        '    NOTE: When selecting 'selected', use the SELECTED constant.
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public pointShow As Boolean

        '
        ' This applies when pointshow = true.  If PointInvisible is true, show invisible points.
        '
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public pointInvisible As Boolean

        '  Point showing constants denoting show setting for display
        '   NOTHING = 0: show nothing.
        '   NORMAL = 1: Show each object as its defined
        '   SELECTED = 2: Show objects that were selected during the begining of the analysis.
        '   UNSELECTED = 3: Show objects that were not selected during the beginning of the analysis.
        Public pointIDs As Integer           ' ID of the point object (single joint restraints, single
        '  point constraints, single point springs, single masses
        Public pointRestraints As Integer    ' Single joint restraints.
        Public pointConstraints As Integer   ' Single joint constraints.
        Public pointSprings As Integer       ' Single joint springs.
        Public pointMasses As Integer        ' Single joint masses.
        Public pointAxes As Integer

        ' line show variables.
        ' They are True/False Telling whether we should show each object
        ' type on the screen.  They can be used with the functions below
        ' in SHOWSTATEENUM.
        '    NOTE: When selecting 'plasticity', use the PLASTICITY constant.
        '    NOTE: When selecting 'selected rigid end offsets', use
        '          the SELECTEDRIGIDOFFSET constant.
        '    NOTE: When selecting 'unselected rigid end offsets', use
        '          the UNSELECTEDRIGIDOFFSET constant.
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public LineShowFrame As Boolean

        ''' <summary>
        ''' There is a single set of line codes below for frames, cables and tendons alike. Only
        ''' visibility is switched per kind.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public LineShowCable As Boolean                   ' Cable show variable
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public LineShowTendon As Boolean                  ' Tendon show variable

        '  Line showing constants denoting show setting for display
        '   NOTHING = 0: show nothing.
        '   NORMAL = 1: Show each object as its defined
        '   SELECTED = 2: Show objects that were selected during the begining of the analysis.
        '   UNSELECTED = 3: Show objects that were not selected during the beginning of the analysis.
        Public LineIDs As Integer                               ' Line ID.
        Public LineSections As Integer                          ' Show section properties for lines.
        Public LinePins As Integer                              ' Show releases and logical partial fixity.
        Public LineAxes As Integer                              ' Show axes.
        Public LineRigidEnds As Integer  ' Show rigid end offsets.
        Public LineSegments As Integer

        ' Area object show variables.
        '
        ' they are True/False Telling whether we should show each object
        '  type on the screen.  They can be used with the functions below
        '  in SHOWSTATEENUM.
        '
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public AreaShow As Boolean

        '  Area showing constants denoting show setting for display
        '   NOTHING = 0: show nothing.
        '   NORMAL = 1: Show each object as its defined
        '   SELECTED = 2: Show objects that were selected during the begining of the analysis.
        '   UNSELECTED = 3: Show objects that were not selected during the beginning of the analysis.
        Public AreaIDs As Integer                                         ' Area object name.
        ' Values: NORMAL, UNSELECTED, SELECTED,  NOTHING
        Public AreaThicks As Integer                                ' Thickness.
        ' Values: Always NORMAL (1)
        Public AreaFill As Integer                                ' Filled areas.
        ' Values: NOTHING, NORMAL, SELECTED, UNSELECTED
        Public AreaEdge As Integer                                ' Edge of areas when not filled.
        ' Values: NOTHING, NORMAL, SELECTED, UNSELECTED
        Public AreaAxes As Integer                                    ' Area axes.

        ' Plane
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public PlaneShow As Boolean
        '  Plane showing constants denoting show setting for display
        '   NOTHING = 0: show nothing.
        '   NORMAL = 1: Show each object as its defined
        '   SELECTED = 2: Show objects that were selected during the begining of the analysis.
        '   UNSELECTED = 3: Show objects that were not selected during the beginning of the analysis.
        '   DEFORMED = 5: Show objects in the deformed/animated shape
        '   WHITE_COLOR = 6: Show objects in the white text

        Public PlaneIDs As Integer               ' Solid object name.
        ' Values: NORMAL, UNSELECTED, SELECTED, NOTHING
        Public PlaneMat As Integer               ' Solid Color Coded by Properties
        ' Values: NOTHING, NORMAL
        Public PlaneThick As Integer             ' Solid object Thickness.
        ' Values: Always the same as NORMAL
        '
        ' Solids
        '
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public AsolidShow As Boolean
        '  Solid showing constants denoting show setting for display
        '   NOTHING = 0: show nothing.
        '   NORMAL = 1: Show each object as its defined
        '   SELECTED = 2: Show objects that were selected during the begining of the analysis.
        '   UNSELECTED = 3: Show objects that were not selected during the beginning of the analysis.
        '   DEFORMED = 5: Show objects in the deformed/animated shape
        '   WHITE_COLOR = 6: Show objects in the white text

        Public AsolidIDs As Integer               ' Solid object name.
        ' Values: NORMAL, UNSELECTED, SELECTED, NOTHING
        Public AsolidMat As Integer               ' Solid Color Coded by Properties
        ' Values: NOTHING, NORMAL
        Public AsolidThick As Integer             ' Solid object Thickness.
        ' Values: Always the same as NORMAL

        '
        ' Solids
        '

        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public SolidShow As Boolean
        '  Solid showing constants denoting show setting for display
        '   NOTHING = 0: show nothing.
        '   NORMAL = 1: Show each object as its defined
        '   SELECTED = 2: Show objects that were selected during the begining of the analysis.
        '   UNSELECTED = 3: Show objects that were not selected during the beginning of the analysis.

        Public SolidIDs As Integer               ' Solid object name.
        ' Values: NORMAL, UNSELECTED, SELECTED, NOTHING
        Public SolidMat As Integer               ' Solid Color Coded by Properties
        ' Values: NOTHING, NORMAL
        Public SolidAxes As Integer               ' Local axis
        ' Values: NOTHING, NORMAL, SELECTED, UNSELECTED

        '
        '  Nonlinear Links
        '
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public NLLinkShow As Boolean
        '  Nonlinear Link showing constants denoting show setting for display
        '   NOTHING = 0: show nothing.
        '   NORMAL = 1: Show each object as its defined
        '   SELECTED = 2: Show objects that were selected during the begining of the analysis.
        '   UNSELECTED = 3: Show objects that were not selected during the beginning of the analysis.
        '   DEFORMED = 5: Show objects in the deformed/animated shape
        '   WHITE_COLOR = 6: Show objects in the white text

        Public NLLinkIDs As Integer               ' Nonlinear Link name.
        ' Values: NORMAL, UNSELECTED, SELECTED, NOTHING
        Public NLLinkProps As Integer             ' Nonlinear Link showing properties
        ' Values: NOTHING, NORMAL
        Public NLLinkAxes As Integer              ' Local axis
        ' Values: NOTHING, NORMAL, SELECTED, UNSELECTED

        Public shrink As Integer
        ' Shrink object
        ' Values: UNSELECTED, SELECTED

        Public Extrude As Integer
        ' Extruded view
        ' Values: NOTHING, NORMAL

        Public ExtrudeBox As Integer
        ' Box extruded view
        ' Values: NOTHING, NORMAL

        Public Mesh As Integer
        ' Show Mesh
        ' Values: NOTHING, NORMAL, SELECTED, UNSELECTED

        Public ReferenceLines As Integer                         ' Reference Lines
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public ShowPointsOnlyForObjectsInView As Boolean        ' show bubbles for object in view only
    End Structure

    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure RUNARRAY
        ''' <summary>
        ''' A Structure is copied on assignment, but dof() is an array, so a copy shares the same
        ''' dof elements with the original until one of them is reallocated. In a new instance,
        ''' dof() is Nothing until it is allocated.
        ''' </summary>
        Public dof() As Integer
        Public NumberModes As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public PDelta As Boolean
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public Output As Boolean
        Public StiffCase As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public MassFromMats As Boolean
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public MassFromLoads As Boolean
        Public Gravity As Double
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public LateralMassOnly As Boolean
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public LateralMassatStoryOnly As Boolean
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public RunAll As Boolean
        Public SolverType As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public SparseAllowInCoreMemory As Boolean
        Public SparseInCoreMemoryMaxSize As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public SparseAllowOutOfCoreMemory As Boolean
        Public SparseSolverType As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public Force32BitSolver As Boolean
        Public SolverProcessType As Integer
    End Structure

    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure RatioCheck
        ''' <summary>
        ''' Embedded by value four times in S_AluminumEnvelopes. A change here moves every field
        ''' there from CheckDLDeflection onward.
        ''' </summary>
        Public Actual As Double
        Public Target As Double
        Public ratio As Double
        Public Value As Double
        Public Location As Integer
        Public Combo As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public OneThirdIncrease As Boolean
        Public lateralfactor As Double
    End Structure

    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure SECTIONARRAY
        ''' <summary>
        ''' msf(), BuiltUpItem() and param() have no length fixed by the type. NumberBuiltUpItems
        ''' and NumberParameters sit beside their arrays with nothing tying them together, so update
        ''' both when resizing. Copying the structure shares these arrays.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Public sname As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Public guid As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Public notes As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Public PropertyFile As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Public Sectname As String
        Public MIndex As Integer
        Public jindex As Integer
        ''' <summary>
        ''' S_CP and, further down, S_SectionBridge are embedded by value, so a layout change in
        ''' either moves every later field.
        ''' </summary>
        Public cp As S_CP
        Public sh As Integer
        Public fromfile As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Public dsg As String
        Public t3 As Double
        Public T2 As Double
        Public TF As Double
        Public TW As Double
        Public T2B As Double
        Public tfb As Double
        Public dis As Double
        Public XK As Double
        Public rad As Double
        Public lip As Double
        Public lipA As Double
        Public t2off As Double
        Public t3off As Double
        Public Ang As Double
        Public area As Double
        Public Torsion As Double
        Public I33 As Double
        Public I22 As Double
        Public As2 As Double
        Public as3 As Double
        Public S33 As Double
        Public S22 As Double
        Public Z33 As Double
        Public Z22 As Double
        Public R33 As Double
        Public R22 As Double
        Public xbar As Double
        Public Ybar As Double
        Public X0 As Double
        Public Y0 As Double
        Public mTorsion As Double
        Public jTorsion As Double
        Public S33Top As Double
        Public S33Bot As Double
        Public S22Left As Double
        Public S22Right As Double
        Public I23 As Double
        Public Imax As Double
        Public Imin As Double
        Public Rmax As Double
        Public RMIN As Double
        Public smajormin As Double
        Public sminormin As Double
        Public majoralpha As Double
        Public msf() As Double
        Public sdnumber As Integer
        Public sindex As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public AutoStartSection As Boolean
        Public AutoDesignType As Integer
        Public color As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public Selected As Boolean
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public alive As Boolean
        Public e0 As Double
        Public Cw As Double
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Public description As String
        Public StandardID As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Public RefDescription As String
        ''' <summary>
        ''' A single value here, but an array in SHELLSECTIONARRAY and SOLIDPROPERTYARRAY, so these
        ''' cannot be assigned across directly. By the shell section notes, a value of zero or less
        ''' there means the global value is used.
        ''' </summary>
        Public Convection As Double
        Public Radiation As Double
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public AutoBridgeSection As Boolean
        Public BridgeSectionIndex As Integer
        Public BridgeObjectIndex As Integer
        Public BridgeObjectSpanIndex As Integer
        Public BridgeObjectSpanLocation As Double
        Public Bridge As S_SectionBridge
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public PropIsCalculated As Boolean
        Public NumberBuiltUpItems As Integer
        Public BuiltUpItem() As S_BuiltUpItem
        Public NumberParameters As Integer
        Public param() As Double
    End Structure

    '
    ' SECTIONCUTARRAY
    '  Sectioncut definition parameters
    '  Structure to hold Section cut definition parameters
    '  Version = 1.0
    ' Conversion units = unitless
    ' Name(IN) :  The section cut name.
    ' Alive(IN): Section cut flags, set to False if deleting
    ' Type(IN): Type of section cut definition, determines how the meaning of other fields in this structure
    ' Group
    ' SectionCutFor
    ' SectionCutSide
    ' NumberQuads
    ' Quad(IN)
    ' DefaultLocation (OUT)
    ' LocationX (OUT)
    ' LocationY (OUT)
    ' LocationZ (OUT)
    ' A(OUT)
    ' B(OUT)
    ' C(OUT)
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure SECTIONCUTARRAY
        ''' <summary>
        ''' Quad() holds NumberQuads entries, each with its own three coordinate arrays. Assigning
        ''' this structure copies the array reference, so both copies share the same quads.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Public Name As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public alive As Boolean
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public Selected As Boolean
        ''' <summary>
        ''' Bracketed because Type is a VB keyword. Callers refer to it as .type.
        ''' </summary>
        Public [type] As Integer
        Public Group As Integer
        Public SectionCutFor As Integer  ' For which group or which joints or elements
        Public SectionCutSide As Integer ' Which Side to integrate : top, bottom or both (for groups and system based sections)
        Public SectionCutDesignAngle As Double ' Angle of a line, normal to the integration plane relative to architectural North
        Public NumberQuads As Integer
        Public Quad() As SECTIONCUTQUADARRAY
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public DefaultLocation As Boolean
        Public LocationX As Double
        Public LocationY As Double
        Public LocationZ As Double
        Public a As Double
        Public B As Double
        Public c As Double
        Public UserAxes As Integer
        Public Plane2 As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public AxVect As TYVectorSpecification
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public PlVect As TYVectorSpecification
        ''' <summary>
        ''' A 4x4 matrix in a one-dimensional array occupies 16 elements, with upper bound 15. It
        ''' cannot be assigned to or from the two-dimensional T(,) of S_AREAOBJECTS without
        ''' reshaping.
        ''' </summary>
        Public T() As Double ' dim 4x4   (for checking)
    End Structure

    ' SECTIONCUTQUADARRAY
    ' Quad corners of a section cut definition
    ' Version = 1.0
    ' Conversion units = unitless
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure SECTIONCUTQUADARRAY
        ''' <summary>
        ''' gx, gy and gz are parallel, so index i in each is the same corner. The clockwise order
        ''' must be applied to all three together. Four corners mean upper bound 3 in VB.
        ''' </summary>
        Public gx() As Double ' dim[4]  sorted clockwise
        Public gy() As Double ' dim[4]
        Public gz() As Double ' dim[4]
    End Structure

    '
    ' Stresses
    '  Uniform name for shell stresses
    '  Version = 1.0
    ' Conversion units = Stress units
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure SHELLSTRESSESARRAY
        ''' <summary>
        ''' Top and bottom faces carry the same seven values in the same order. Transverse shears
        ''' S13 and S23 appear only as averages.
        ''' </summary>
        Public s11top As Double ' S11 value
        Public s22top As Double ' S22 value
        Public s12top As Double ' S12 value
        ''' <summary>
        ''' smaxtop and smintop are the principal values of s11top, s22top and s12top. For 10, 2 and
        ''' 3 the centre is 6 and the radius is the square root of 4 squared plus 3 squared, which
        ''' is 5. That gives 11 and 1.
        ''' </summary>
        Public smaxtop As Double ' Smax value (maximum principle stress)
        Public smintop As Double ' Smin value (minimum principle stress)
        Public sangletop As Double ' Sangle value (angle of maximum principle)
        Public svmtop As Double ' Svm value (von mises stress)
        Public s11bot As Double ' S11 value
        Public s22bot As Double ' S22 value
        Public s12bot As Double ' S12 value
        Public smaxbot As Double ' Smax value (maximum principle stress)
        Public sminbot As Double ' Smin value (minimum principle stress)
        Public sanglebot As Double ' Sangle value (angle of maximum principle)
        Public svmbot As Double ' Svm value (von mises stress)
        Public s13avg As Double ' S13 value
        Public s23avg As Double ' S23 value
        Public smaxavg As Double ' Smax value (maximum principle stress)
        Public sangleavg As Double ' Sangle value (angle of maximum principle)
    End Structure

    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure SHELLLAYERSTRESSESARRAY
        ''' <summary>
        ''' One set of values per layer instead of separate top and bottom faces. The remaining
        ''' names match SHELLSTRESSESARRAY without the face suffix.
        ''' </summary>
        Public S11 As Double
        Public S22 As Double
        Public S12 As Double
        Public SMax As Double
        Public SMin As Double
        Public sangle As Double
        Public SVM As Double
        Public s13avg As Double
        Public s23avg As Double
        Public smaxavg As Double
        Public sangleavg As Double
    End Structure

    '
    ' SHELLRESULTANTSARRAY
    ' Version = 1.0
    ' Conversion units = force units for F and V, moment units for M
    ' en.wikipedia.org/wiki/Shell_theory
    ' en.wikipedia.org/wiki/Stress_resultants
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure SHELLRESULTANTSARRAY
        Public F11 As Double ' F11 value
        Public F22 As Double ' F22 value
        Public F12 As Double ' F12 value
        ''' <summary>
        ''' FMax and FMin are the principal values of F11, F22 and F12. For F11 = 10, F22 = 2 and
        ''' F12 = 3 they are 6 + 5 = 11 and 6 - 5 = 1.
        ''' </summary>
        Public FMax As Double ' Fmax value (maximum principle force)
        Public FMin As Double ' Fmin value (minimum principle force)
        Public FAngle As Double ' Fangle value (angle of maximum principle)
        Public FVM As Double ' Fvm value (von mises force)
        Public M11 As Double ' M11 value
        Public M22 As Double ' M22 value
        Public M12 As Double ' M12 value
        Public MMax As Double ' Mmax value (maximum principle moment)
        Public MMin As Double ' Mmin value (minimum principle moment)
        Public MAngle As Double ' Mangle value (angle of maximum principle)
        Public V13 As Double ' V13 value
        Public V23 As Double ' V23 value
        ''' <summary>
        ''' Magnitude of the shear vector (V13, V23): for 3 and 4 it is 5.
        ''' </summary>
        Public VMax As Double ' Vmax value (principle vector magnitude)
        Public VAngle As Double ' Vangle value (angle of principle vector resultant)
    End Structure

    '
    ' SHELLSECTIONARRAY
    ' Layer wise rule of combinations for moment capacity of the shell
    ' Version = 1.0
    ' Conversion units = various
    ' Name(IN/OUT): Name of the shell section
    ' GUID(IN/OUT): Unique identifier for the shell section
    ' Mindex(IN/OUT): Index to the material for the shell section
    ' Type(IN/OUT): Shell section type
    '   1-shell
    '   0-plate
    '  -1 membrane
    '  -2 general shell section
    ' oneway(IN/OUT): Switch for two way or one way sections
    ' Convection (IN/OUT): Convection coeff. for heat transfer analysis.  If less than or equal to zero the global value is used
    ' Radiation(IN/OUT): Radiation coeff. for heat transfer analysis.  If less than or equal to zero the global value is used
    ' deckinfo(IN/OUT): Indicates if it is a regular shell or deck type
    ' stype(IN/OUT): Deck type (not currently used)
    ' Thickness(IN/OUT): Thickness of deck
    ' bending(IN/OUT): Bending thickness of deck
    ' arc(IN/OUT): arc width per loop
    ' ang(IN/OUT): Rotation of the deck ribs
    ' elementtype(IN/OUT):  0-shell; 1-plate; 2- membrane; 3-general
    ' Incompat(OUT): 0-does not indicate incompatibility, 1-indicates incompatibility
    ' csys (IN/OUT): Makes reference to the coordinate system for stresses
    ' Axis(IN/OUT): X, Y, or Z axis. Now only valid for membrane and plate
    ' Color (IN/OUT): Color of the shell section
    ' msf(IN/OUT): Modifiers for mass and weight
    ' Selected(OUT): True if the area is selected
    ' Alive(OUT): If the area selected and ready for analysis
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure SHELLSECTIONARRAY
        ' Mostly same as AREASECTIONARRAY but less useful stuff.
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Public Name As String ' section property name
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Public GUID As String ' section property unique identifier
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Public notes As String
        Public Mindex As Integer            ' index to materials, should be able to talk with this index to the
        '  material functions.
        Public [type] As Integer
        ' type Options 1 = shell, thick plate
        '  0 = plate thin plate.
        ' See the comparison between shell and plate in the manual.
        '  -1 membrane
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public oneway As Boolean
        Public DeckInfo As Integer          ' This section defines a standard deck section
        Public stype As Integer             ' Deck type (not currently used)
        Public Thickness As Double
        Public bending As Double      ' bending thickness of Deck
        Public arc As Double            ' arc width perloop
        Public Ang As Double            ' Rotation of the deck rib
        Public color As Integer
        ''' <summary>
        ''' Numbered differently from [type]. Shell is 1 in [type] but 0 here, plate is 0 there but
        ''' 1 here, and membrane is -1 there but 2 here. Translate between the two, never copy one
        ''' into the other.
        ''' </summary>
        Public ElementType As Integer       ' Shell,plate or membrane
        Public Incompatible As Integer      ' Set to 1 if element is to be treated as incompatible mode
        Public CSys As Integer              ' which other coordinate system keeps this definition
        Public axis As Integer
        Public msf() As Double  ' modifier for mass and weight.  1=not modified. 2=doubled
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public Selected As Boolean
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public alive As Boolean
        Public Convection() As Double ' Convection coefficient for heat transfer
        Public Radiation() As Double  ' Radiation coefficient for heat transfer
        '
        '  This autodefines an antire bridge section, if one does not exist.
        '
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public AutoBridgeSection As Boolean
        Public BridgeObjectIndex As Integer           ' Which Bridge object do we belong to
        ' number layers(IN/OUT): Total number of layers for the shell section
        ' Material name(IN/OUT): Material where the layer is defined
        ' Material angle(IN/OUT): Orientation of the material as applied to the layer
        ' Is Symmetric(IN/OUT): is layer symmetric about Shell section midplane?
        ' Thickness(IN/OUT): Thickness or each layer in a shell section
        Public NumberLayers As Integer
        ' Layer Structure
        Public Layer() As S_ShellSectionLayer ' dim as 1 to NumberLayers
        Public SteelLayoutOption As Integer
        '   Defined by:   SteelLayoutOption 1
        Public DesignCoverTopDir1 As Double
        Public DesignCoverTopDir2 As Double
        Public DesignCoverBotDir1 As Double
        Public DesignCoverBotDir2 As Double
        Public DesignRebarMIndex As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public IncludeDrillingDOF As Boolean ' Adds a weak drilling rotational DOF to the shell element
        Public n As Integer ' Number of entries in the table
    End Structure

    '*************************************************************************
    '***************** enumeration section ***********************************
    '*************************************************************************

    ' The RelativeColumnLocationType enumeration declaration
    ' Version = 1.0
    ' This enumeration is used by the STEEL FRAME ASSIGN OVERWRITE/ASSIGNMENTS/COLUMN TYPE OVERWRITE
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Enum RelativeColumnLocationType As Integer
        ''' <summary>
        ''' Values start at 1, so a zero-initialised variable of this type holds no named member.
        ''' Check for 0 before treating it as a column location.
        ''' </summary>
        CenterColumn = 1
        SideColumn = 2
        CornerColumn = 3
        EndColumn = 4
        IndividualColumn = 5
    End Enum

    ' The SPECIALSEISMICDATAARRAY structure
    ' ver 12.1
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure SPECIALSEISMICDATAARRAY
        ''' <summary>
        ''' Rmax, area, rho and RhoWasCalculated are parallel arrays of one slot per category, and
        ''' RhoWasCalculated(i) refers to rho(i). Keep all four the same length.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public Available As Boolean
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public Consider As Boolean
        ''' <summary>
        ''' Bounds 0 to ISPECIALSEISMICCATEGORIES-2 give ISPECIALSEISMICCATEGORIES-1 entries. For
        ''' example, 5 categories give indices 0 to 3.
        ''' </summary>
        Public Rmax() As Double ' dim (0:ISPECIALSEISMICCATEGORIES-2) as Double, largest response modification factor for any element or details
        Public area() As Double ' dim (0:ISPECIALSEISMICCATEGORIES-2) as Double, area over which all present elements have response modification factors less than Rmax
        Public rho() As Double ' dim (0:ISPECIALSEISMICCATEGORIES-2) as Double, effective redundancy factor
        Public RhoWasCalculated() As Boolean ' dim  (0:ISPECIALSEISMICCATEGORIES-2) as Boolean, flag indicating value in corresponding position in Array Rho was calculated
        Public rhoUsed As Double
        Public rhoType As Integer
        Public rhoUserValue As Double
        Public DLMultType As Integer
        Public DLMultUserValue As Double
        Public OmegaType As Integer
        Public OmegaUserValue As Double
        Public SystemType As Integer
        Public IBCSeismicDesignCategory As Integer
        Public CombosAffected As Integer
        ''' <summary>
        ''' The six Controlling arrays are parallel and indexed 1 to ncases. In a zero-based VB
        ''' array that means upper bound ncases with index 0 unused, so ncases = 3 gives four
        ''' elements each. With ncases = 0 there is no valid entry.
        ''' </summary>
        Public ncases As Integer                         ' Number of partial seismic load cases
        Public ControllingCase() As Integer              ' dim (1:ncases ) as Long  array of cases that control seismic design
        Public ControllingCaseType() As Integer          ' dim (1:ncases ) as Long  array of caseTypes that control seismic design
        Public ControllingDirection() As Integer         ' dim (1:ncases ) as Long  array of directions that control seismic design
        Public ControllingObjectType() As Integer        ' dim (1:ncases ) as Long  array of object types that control seismic design
        Public ControllingObject() As Integer            ' dim (1:ncases ) as Long  array of objects that control seismic design
        Public ControllingObject2() As Integer           ' dim (1:ncases ) as Long  array of objects that control seismic design
    End Structure

    ' The STATICSHAPEARRAY structure
    ' Version = 1.0
    ' Conversion units = unitless
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure STATICSHAPEARRAY
        Public casetype As Integer              ' The case type:  Load case or mode shape???
        Public casenumber As Integer            ' The case number
        Public CaseResponseType As Integer      ' What is this???
        Public CasePhaseAngle As Double     ' What is this???
        Public CaseEnvelopeType As Integer      ' What is this???
        Public CaseStep As Integer              ' What is this???
        Public ScaleFactor As Double        ' could be divided by 1,000,000 ratio
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public AutoScaling As Boolean
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public Wire As Boolean
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public cubic As Boolean
    End Structure

    ' The STORYARRAY structure
    ' Version = 1.0
    ' Conversion units = unitless
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure STORYARRAY
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Public Name As String
    End Structure

    ' structures

    ' S_AREAOBJECTS
    ' Contains all information that goes with the area object.
    ' Version = 1.0
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure S_AREAOBJECTS
        ''' <summary>
        ''' Arrays in this record include point, Centroid, SelectedEdge, visible, inwindow, T, tg,
        ''' Thickness and Offset. Copying the structure shares them, so allocate a new array before
        ''' changing one through a copy.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Public name As String          ' UniqueName (label)
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Public name2 As String          ' user name
        Public nname As Integer ' User name as int

        ''' <summary>
        ''' A Short, unlike most fields here. It holds -32,768 to 32,767, and its two-byte width is
        ''' part of the layout.
        ''' </summary>
        Public DesignOrientationByUser As Short
        Public DesignOrientation As Integer
        Public DesignProcedure As Integer       ' Varies based on DesignOrientation
        Public DesignIDBasePlate As Integer
        Public DesignIDConnection As Integer

        Public llrf As Double                   ' live load reduction factor
        Public tribarea As Double               ' tributary area associated with the object
        Public [type] As Integer                 ' Type of area object
        Public Orientation As Integer      ' 0=load direction 1-arbitrary direction.
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public typical As Boolean             ' If true, it will be replicated to all the stories when
        '  multi-story data is updated and story label.
        Public Open As Integer                     ' If false, this is a closed area
        '  It will be treated as a void if coincident with
        '  other area objects. In the end, we must check these
        '  to see if an option is turned on to throw them out.
        '
        ' Centroid coordinates
        '
        Public xc As Double
        Public yc As Double
        Public aic As Double                    ' alias that points to the property of the object.

        ' this put a special property on top of the current one.

        Public pier As Integer
        Public Spandrel As Integer
        Public SpandrelStory As Integer

        ' user meshing stuff.
        '    unlike other properties, this one can hold two values
        '        one for walls and one for frames.

        Public P As Integer
        Public s As Integer

        '    for user defined meshing
        '    NONE = 0
        '    BYPOINTS = 1
        '    BYLENGTH = 2
        '    BYNUMBER = 3
        Public meshtype As Short

        '    for user defined meshing
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public meshframe As Boolean      ' True to mesh at frames.
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public meshwall As Boolean       ' True to mesh at walls.
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public meshgrid As Boolean       ' True to mesh at grid lines.

        ' by length
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public meshsize As Boolean      ' True or False
        Public meshmaxsize As Double ' Max mesher dimention.

        ''' <summary>
        ''' With meshn1 = 4 and meshn2 = 3, the two directions give 4 × 3 = 12 divisions.
        ''' </summary>
        Public meshn1 As Integer          ' meshn1 Divisions in one direction
        Public meshn2 As Integer          ' meshn2 Divisions in that direction

        '    for automatic meshing
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public meshAddEdgeRestraint As Boolean      ' set ok to rubber band bottom edges.
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public LineConstraint As Boolean

        '
        '  Unique ID number.
        '  GUID as a string
        '
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Public guid As String

        Public story As Integer            ' Usually zero, indicating living in the same story as
        '  the last object we looked at.  If
        '  two objects have different story numbers, they
        '  have different states.

        Public numpnts As Integer         ' how many points on the outside of this object?

        ''' <summary>
        ''' Holds numpnts entries, but numpnts is stored separately. Keep the count and the array in
        ''' step when points are added or removed.
        ''' </summary>
        Public point() As Integer                ' pointID maps to a point in the pointarr structure and gives
        '  coordinates and other information.

        Public prop As Integer                 ' pointer to the index of the property for this object.
        Public Material As Integer                 ' Material code
        '
        ' shared section information declared for this area object.
        '
        ' Units are must be those master units set for the model.
        '
        Public Centroid() As Double           ' Centroid coordinates

        Public Perimeter As Double
        Public totalArea As Double                ' Total area, including all the holes.

        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public alive As Boolean           ' Not sure if we still use this or not, but it looks like we killed
        '  it some way during drawing, and figured that a dead
        '  object did not have any effect on the tree, or the design.
        '  it can be avoided by checking the type variable for DEADAREA.

        ' this is a scratchpad variable.
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public Selected As Boolean                   ' If this area is curently selected, it is true.

        Public SelectedEdge() As Boolean
        '  gets set to true when the search starts for all objects, and turned
        '  off when the object is considered.

        ' If not visible, leave it off.
        Public visible() As Boolean
        Public inwindow() As Boolean

        Public Ang As Double  ' Rotation angle.

        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public useraxes As Boolean		' True if using user axes.
        Public plane2 As Integer
        Public plvect As TYVectorSpecification

        ''' <summary>
        ''' VB array bounds are upper bounds, so a 4 by 4 matrix is allocated as ReDim T(3, 3);
        ''' ReDim T(4, 4) would give 5 by 5. The same applies to tg.
        ''' </summary>
        Public T(,) As Double ' [4, 4] geomatrix
        Public tg(,) As Double ' [4, 4] tngmatrix

        '
        '  AutoEdgeConstraint
        '
        '    0 = Off
        '    1 = On
        '    2 = cleanup
        '
        Public autoEdgeConstraint As Integer

        Public ThicknessType As Integer
        '  0 = Var
        '  1 = Pattern
        '  We are not sure if we will do Variable by load case
        '
        Public ThicknessPattern As Integer             ' Pattern index
        Public ThicknessPatternSF As Double        ' Pattern Value
        Public Thickness() As Double           ' values

        Public OffsetType As Integer
        '  0 = Var
        '  1 = Pattern
        Public OffsetPattern As Integer              ' Pattern index
        Public OffsetPatternSF As Double        ' Pattern Value
        Public Offset() As Double           ' values

        ' Automatically created for a bridge object

        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public AutoBridgeArea As Boolean
        Public BridgeObjectIndex As Integer                  ' Which Bridge object do we belong to
        Public BridgeObjectSpanIndex As Integer              ' Which span of the bridge object is it on?
        Public BridgeElementType As Integer                  ' If not defined by a section cut then what am i?

        ' These are per span, for a first pass we will put them in span 1, then move to the correct span later

        Public BridgeObjectStartStation As Double    ' Location within a span this object starts
        Public BridgeObjectEndStation As Double      ' Location within a span this object ends

        Public elmtype As Integer    ' quad, triangle, odd
        Public nelm As Integer       ' How many elements
        Public elm1 As Integer
    End Structure

    ' SOLIDPROPERTYARRAY
    '
    ' Provides access to basic solid properties.
    ' If pointer to a solid proprty is in a point, line, or area object,
    '   then it can be accessed using S2KData.
    ' Conversion units = unitless
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure SOLIDPROPERTYARRAY
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Public name As String                ' solid property name
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Public guid As String                ' solid property unique identifier
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Public notes As String
        Public incompatible As Integer
        Public mindex As Integer                ' index to materials, should be able to talk with this index to the
        ''' <summary>
        ''' Three angles need upper bound 2, since VB array bounds are upper bounds.
        ''' </summary>
        Public Matang() As Double    ' [3] material angles
        '  material functions.
        Public color As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public Selected As Boolean
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public alive As Boolean
        Public Convection() As Double ' Convection coefficient for heat transfer
        Public Radiation() As Double  ' Radiation coefficient for heat transfer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public AutoBridgeSection As Boolean
        Public BridgeObjectIndex As Integer           ' Which Bridge object do we belong to
    End Structure

    ' SOLIDSTRESSESARRAY
    ' Uniform name for solid stresses
    ' Conversion units = force units
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure SOLIDSTRESSESARRAY
        Public S11 As Double ' S11 value
        Public S22 As Double ' S22 value
        Public S33 As Double ' S33 value
        Public S12 As Double ' S12 value
        Public S13 As Double ' S13 value
        Public S23 As Double ' S23 value
        ''' <summary>
        ''' By definition SMax ≥ SMid ≥ SMin.
        ''' </summary>
        Public SMax As Double ' Smax value  (maximum principal stress)
        Public SMid As Double ' Smid value (middle principal stress)
        Public SMin As Double ' Smin value (minimum principal stress)
        Public SVM As Double ' Svm value (von mises stress)
        ''' <summary>
        ''' Each Max, Mid and Min triple is a unit vector, so the squares of its three direction
        ''' cosines add up to 1. The three directions are mutually perpendicular, and (0.6, 0.8, 0)
        ''' is a valid triple.
        ''' </summary>
        Public DirCosMax1 As Double ' Lmax1 value (direction cos of Smax with global X axis)
        Public DirCosMax2 As Double ' Lmax2 value (direction cos of Smax with global Y axis)
        Public DirCosMax3 As Double ' Lmax3 value (direction cos of Smax with global Z axis)
        Public DirCosMid1 As Double ' Lmid1 value (direction cos of Smid with global X axis)
        Public DirCosMid2 As Double ' Lmid2 value (direction cos of Smid with global Y axis)
        Public DirCosMid3 As Double ' Lmid3 value (direction cos of Smid with global Z axis)
        Public DirCosMin1 As Double ' Lmin1 value (direction cos of Smin with global X axis)
        Public DirCosMin2 As Double ' Lmin2 value (direction cos of Smin with global Y axis)
        Public DirCosMin3 As Double ' Lmin3 value (direction cos of Smin with global Z axis)
    End Structure

End Namespace
