' Declares the value-type records that carry bridge model data across COM: layouts, sections,
' bents, bearings, springs, tendons, loads and result-group settings, with no methods of their
' own. Records nest by value, so a bridge object holds its span data, which holds hinge
' assignments, overwrites, layout points and a section-variation record, and a result group embeds
' three whole section records. Many counts sit in Integer fields beside dynamic arrays that stay
' Nothing until sized, so the filling code must set both. Field order and types form the layout
' COM clients see.
Imports System.Drawing
Imports System.IO.Path
Imports System.Security.Permissions
Imports Microsoft.Win32
Imports System.Windows.Forms.Application
Imports System.Runtime.Interopservices
Imports Microsoft.VisualBasic.Compatibility

Imports ZENLELIXForm

'=============================================================================================================================================
Namespace SAP2000Form

#Region "FormDecs"

    ''' <summary>
    ''' Exposed to COM with a single Double; like every structure here it has no StructLayout
    ''' attribute, so VB lays it out sequentially and adding a field changes the size a COM client
    ''' expects.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_AsoRtLoadAsmbld
        Public angvel As Double
    End Structure

    ''' <summary>
    ''' Settings record in which each of the nine Integer group fields is matched by name to a cflag
    ''' Boolean in the same position of the second run (JointDispGroup with cflagDisp, FrameGroup
    ''' with cflagFrame, NllinkGroup with cflagNllink), so the two runs have to stay aligned when a
    ''' kind is added.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BR
        Public JointDispGroup As Integer
        Public JointReactionGroup As Integer
        Public JointSpringGroup As Integer
        Public FrameGroup As Integer
        Public ShellResultantGroup As Integer
        Public ShellStressGroup As Integer
        Public PlaneAsolidGroup As Integer
        Public SolidGroup As Integer
        Public NllinkGroup As Integer
        ''' <summary>
        ''' VariantBool marshals each flag as a 16-bit VARIANT_BOOL, so True reaches a COM client as
        ''' -1 and False as 0.
        ''' </summary>
        <MarshalAs(UnmanagedType.VariantBool)> Public cflagDisp As Boolean
        <MarshalAs(UnmanagedType.VariantBool)> Public cflagReact As Boolean
        <MarshalAs(UnmanagedType.VariantBool)> Public cflagSpring As Boolean
        <MarshalAs(UnmanagedType.VariantBool)> Public cflagFrame As Boolean
        <MarshalAs(UnmanagedType.VariantBool)> Public cflagShellResultants As Boolean
        <MarshalAs(UnmanagedType.VariantBool)> Public cflagShellStresses As Boolean
        <MarshalAs(UnmanagedType.VariantBool)> Public cflagPlaneAsolid As Boolean
        <MarshalAs(UnmanagedType.VariantBool)> Public cflagSolid As Boolean
        <MarshalAs(UnmanagedType.VariantBool)> Public cflagNllink As Boolean
        Public method As Integer
        Public InfluenceTol As Double
        ''' <summary>
        ''' Like the cflag fields, this flag uses VariantBool, while method and InfluenceTol above
        ''' it are plain Integer and Double.
        ''' </summary>
        <MarshalAs(UnmanagedType.VariantBool)> Public NegativeComponents As Boolean
    End Structure

    ''' <summary>
    ''' Holds four separate arrays with no count field of their own; each stays Nothing until
    ''' ReDimmed, and nothing in the declaration keeps their lengths equal.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BoxGirdAdvExtGirder
        Public TW As Double
        Public theta As Double
        Public FVert() As Double
        Public FHoriz() As Double
        ''' <summary>
        ''' The only Boolean array in this group of records, declared without a MarshalAs attribute,
        ''' unlike the VariantBool scalar flags elsewhere.
        ''' </summary>
        Public UseRadius() As Boolean
        Public Radius() As Double
    End Structure

    ''' <summary>
    ''' Integer counterpart of S_BoxGirdAdvExtGirder: each Double or Double-array field there has a
    ''' same-named Integer field here, while UseRadius has none; S_BridgeSectionVariation holds an
    ''' array of these beside the section's array of the Double form.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BoxGirdAdvExtGirderVariation
        Public TW As Integer
        Public theta As Integer
        Public FVert() As Integer
        Public FHoriz() As Integer
        Public Radius() As Integer
    End Structure

    ''' <summary>
    ''' Interior-web form of the exterior record without theta and the radius fields;
    ''' S_BoxGirdAdvIntGirderVariation mirrors its three fields as Integer.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BoxGirdAdvIntGirder
        Public TW As Double
        Public FVert() As Double
        Public FHoriz() As Double
    End Structure

    <ComVisible(True)>
    Public Structure S_BoxGirdAdvIntGirderVariation
        Public TW As Integer
        Public FVert() As Integer
        Public FHoriz() As Integer
    End Structure

    ''' <summary>
    ''' Same pairing as the girder records: S_BoxGirdAdvSpaceVariation repeats both slab thicknesses
    ''' by name as Integer.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BoxGirdAdvSpace
        Public TopSlabThick As Double
        Public BotSlabThick As Double
    End Structure

    <ComVisible(True)>
    Public Structure S_BoxGirdAdvSpaceVariation
        Public TopSlabThick As Integer
        Public BotSlabThick As Integer
    End Structure

    ''' <summary>
    ''' Only Offset is a Double and only Offset has a counterpart in
    ''' S_BoxGirdAdvVertOffsetVariation; LocType and Loc are Integers with no variation field.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BoxGirdAdvVertOffset
        Public LocType As Integer
        Public Loc As Integer
        Public Offset As Double
    End Structure

    <ComVisible(True)>
    Public Structure S_BoxGirdAdvVertOffsetVariation
        Public Offset As Integer
    End Structure

    ''' <summary>
    ''' Named definition; this and the bearing, bent, diaphragm, spring, layout, object, restrainer,
    ''' section, load and tendon records all begin with an alive flag followed by a BSTR Name,
    ''' giving each named definition the same two leading fields.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeAbutmentNew
        <MarshalAs(UnmanagedType.VariantBool)> Public alive As Boolean
        ''' <summary>
        ''' BStr marshals the string as a length-prefixed COM BSTR, allocated and freed by the
        ''' interop marshaler rather than by this code.
        ''' </summary>
        <MarshalAs(UnmanagedType.BStr)> Public Name As String
        Public ConnectionType As Integer
        ''' <summary>
        ''' Brackets let the keyword Type serve as a field name; the field itself is an ordinary
        ''' Integer.
        ''' </summary>
        Public [type] As Integer
        Public FoundationSpring As Integer
        Public ContBeamProp As Integer
        Public AbutmentLength As Double
    End Structure

    ''' <summary>
    ''' ReleaseType and Stiffness are separate arrays with no count field beside them, so their
    ''' lengths are set only by whatever ReDims them.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeBearing
        <MarshalAs(UnmanagedType.VariantBool)> Public alive As Boolean
        <MarshalAs(UnmanagedType.BStr)> Public Name As String
        Public [type] As Integer
        Public Link As Integer
        ''' <summary>
        ''' Paired by name with Stiffness below; the same ReleaseType/Stiffness pair recurs in
        ''' S_BridgeFoundationSpring and, under TopMoment names, in S_BridgeBentColumn.
        ''' </summary>
        Public ReleaseType() As Integer
        Public Stiffness() As Double
    End Structure

    ''' <summary>
    ''' Holds its columns by value in the Column array; NumberColumns is an independent Integer, so
    ''' Column must already be ReDimmed far enough before any Column(i) indexed by that count is
    ''' read.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeBent
        <MarshalAs(UnmanagedType.VariantBool)> Public alive As Boolean
        <MarshalAs(UnmanagedType.BStr)> Public Name As String
        Public CapBeamLength As Double
        Public CapBeamSection As Integer
        Public NumberColumns As Integer
        ''' <summary>
        ''' Each element is a full S_BridgeBentColumn value, so assigning one bent to another shares
        ''' this array rather than duplicating the columns.
        ''' </summary>
        Public Column() As S_BridgeBentColumn
        Public [type] As Integer
        ''' <summary>
        ''' Connection types and bearing distances are stored as separate Before and After pairs
        ''' rather than as arrays.
        ''' </summary>
        Public ConnectionTypeBefore As Integer
        Public ConnectionTypeAfter As Integer
        Public BearingDistBefore As Double
        Public BearingDistAfter As Double
    End Structure

    ''' <summary>
    ''' Column record nested in S_BridgeBent; its TopMoment arrays follow the same
    ''' release-type-then-stiffness order as the bearing and spring records.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeBentColumn
        Public Section As Integer
        Public dist As Double
        Public height As Double
        Public Angle As Double
        Public FoundationSpring As Integer
        Public TopMomentReleaseType() As Integer
        Public TopMomentStiffness() As Double
    End Structure

    ''' <summary>
    ''' Used twice by value in S_BridgeSection, as ExtConcGirder and IntConcGirder, so the two hold
    ''' independent copies of these four Doubles.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeConcGirder
        Public LengthToFlare As Double
        Public FlareLength As Double
        Public ThicknessAboveFlare As Double
        Public ThicknessBelowFlare As Double
    End Structure

    ''' <summary>
    ''' Contains only scalars and one BSTR, so assigning this record copies every value; no field
    ''' here is tied to another by the declaration.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeDesignPreferences
        <MarshalAs(UnmanagedType.BStr)> Public Code As String
        Public JtgD62_04ConcBoxFlexure_ImpClass As Integer
        Public JtgD62_04ConcBoxFlexure_ImpFactor As Double
        Public BrSeisDesHingeType As Integer
        Public THDesign As Integer
        Public RSDesign As Integer
        Public MLDesign As Integer
        Public NumberInteractionCurves As Integer
        Public NumberInteractionPoints As Integer
        Public UPercentMax As Double
        Public UPercentMin As Double
        Public Patternllrf As Double
        Public UFLimit As Double
        Public ConsiderMinEccentricity As Integer
        Public Zone As Integer
    End Structure

    ''' <summary>
    ''' Each of the three include flags has its own section field in the same order (IncludeTopChord
    ''' with SectTopChord, IncludeBrace with SectBrace, IncludeBotChord with SectBotChord), while
    ''' SectBeam has no flag.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeDiaphragm
        <MarshalAs(UnmanagedType.VariantBool)> Public alive As Boolean
        <MarshalAs(UnmanagedType.BStr)> Public Name As String
        Public [type] As Integer
        Public BraceType As Integer
        Public Thickness As Double
        <MarshalAs(UnmanagedType.VariantBool)> Public IncludeTopChord As Boolean
        <MarshalAs(UnmanagedType.VariantBool)> Public IncludeBrace As Boolean
        <MarshalAs(UnmanagedType.VariantBool)> Public IncludeBotChord As Boolean
        Public SectTopChord As Integer
        Public SectBrace As Integer
        Public SectBotChord As Integer
        Public SectBeam As Integer
        Public BeamDist As Double
        Public BeamDistBot As Double
    End Structure

    ''' <summary>
    ''' The first six fields match S_BridgeBearing in name, type and order; the two trailing Doubles
    ''' exist only in this record.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeFoundationSpring
        <MarshalAs(UnmanagedType.VariantBool)> Public alive As Boolean
        <MarshalAs(UnmanagedType.BStr)> Public Name As String
        Public [type] As Integer
        Public Link As Integer
        Public ReleaseType() As Integer
        Public Stiffness() As Double
        Public DefinedForThisLength As Double
        Public DefinedForThisArea As Double
    End Structure

    ''' <summary>
    ''' NumberItems, ItemType and n form the same trio that S_BridgeSCGroup declares directly; the
    ''' two arrays start as Nothing and are not sized by this declaration.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeGirderOutput
        Public x As Double
        Public y As Double
        Public LocationGX As Double
        Public LocationGY As Double
        Public LocationGZ As Double
        Public NumberItems As Integer
        Public ItemType() As Integer
        Public n() As Integer
    End Structure

    ''' <summary>
    ''' Longitudinal and transverse bars each get a count Integer beside their array, and ltype sits
    ''' between NumberRebarTransvs and RebarTransv, so that order must be kept for the sequential
    ''' layout.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeGirderRebarLayout
        Public MindexRebar As Integer
        Public NumberRebarLongits As Integer
        Public RebarLongit() As S_BridgeGirderRebarLongit
        Public MindexRebarShear As Integer
        Public NumberRebarTransvs As Integer
        Public ltype As Integer
        Public RebarTransv() As S_BridgeGirderRebarTransv
    End Structure

    ''' <summary>
    ''' Each entry spans BeginStation to EndStation; nothing in the declaration requires
    ''' BeginStation to be the smaller value.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeGirderRebarLongit
        Public BeginStation As Double
        Public EndStation As Double
        Public RebarArea As Double
        Public Distance As Double
        Public DType As Integer
    End Structure

    ''' <summary>
    ''' Keeps the same station range and RebarArea as the longitudinal record but replaces Distance
    ''' and DType with Space and nspaces, stored independently with nothing here deriving one from
    ''' the other.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeGirderRebarTransv
        Public BeginStation As Double
        Public EndStation As Double
        Public RebarArea As Double
        Public Space As Double
        Public nspaces As Integer
    End Structure

    ''' <summary>
    ''' Only end values are stored per segment, the same pattern S_BridgeVertLayout uses for
    ''' vertical segments.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeHorizLayout
        Public SegType As Integer
        Public EndStation As Double
        Public Radius As Double
        <MarshalAs(UnmanagedType.BStr)> Public EndBearing As String
        Public EndX As Double
        Public EndY As Double
    End Structure

    ''' <summary>
    ''' Holds three count-and-array pairs; each array is Nothing until ReDimmed and its length is
    ''' not tied to its Number field, so a loop bounded by a count needs the array to cover it
    ''' first.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeLayout
        <MarshalAs(UnmanagedType.VariantBool)> Public alive As Boolean
        <MarshalAs(UnmanagedType.BStr)> Public Name As String
        Public CSys As Integer
        Public gx As Double
        Public gy As Double
        Public gz As Double
        Public NumberHorizLayouts As Integer
        Public HorizLayout() As S_BridgeHorizLayout
        Public NumberVertLayouts As Integer
        Public VertLayout() As S_BridgeVertLayout
        Public NumberBridgeLayoutPoints As Integer
        Public BridgeLayoutPoint() As S_BridgeLayoutPoint
        Public MinRadiusRight As Double
        Public MinRadiusLeft As Double
        Public ShiftDistance As Double
    End Structure

    ''' <summary>
    ''' Copying a point copies its scalars, but the copy shares the same inwindow array object,
    ''' since VB arrays are reference types.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeLayoutPoint
        Public x As Double
        Public y As Double
        Public z As Double
        Public station As Double
        Public Ratio As Double
        Public grade As Double
        Public Bearing As Double
        Public BearingKinksHere As Integer
        Public Curvature As Double
        Public ShowThisPoint As Integer
        Public inwindow() As Boolean
    End Structure

    ''' <summary>
    ''' Scalar settings plus a BSTR identifier; AutoUpdateBridgeObjects marshals as a VARIANT_BOOL
    ''' like the flags in the other records.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeMiscParameters
        Public NorthDirAngle As Double
        Public BridgeCurveMaxSubtendedAngle As Double
        <MarshalAs(UnmanagedType.VariantBool)> Public AutoUpdateBridgeObjects As Boolean
        <MarshalAs(UnmanagedType.BStr)> Public BridgeSchedulerGUID As String
    End Structure

    ''' <summary>
    ''' Top of the main nesting: a span-data array, three structures embedded by value and a
    ''' rebar-layout array. Assigning one S_BridgeObject to another copies the embedded records'
    ''' scalar fields, but both copies share every array, including BridgeSpanData, so editing an
    ''' element through one changes what the other sees.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeObject
        <MarshalAs(UnmanagedType.VariantBool)> Public alive As Boolean
        <MarshalAs(UnmanagedType.BStr)> Public Name As String
        Public LayoutLine As Integer
        Public NumberBridgeSpanDatas As Integer
        Public BridgeSpanData() As S_BridgeObjectSpanData
        Public CSys As Integer
        <MarshalAs(UnmanagedType.Struct)> Public SuperElev As S_SuperElevation
        <MarshalAs(UnmanagedType.Struct)> Public BridgeObjectUpdate As S_BridgeObjectUpdate
        <MarshalAs(UnmanagedType.Struct)> Public TendonData As S_BridgeTendonData
        <MarshalAs(UnmanagedType.VariantBool)> Public LinkedModelExists As Boolean
        <MarshalAs(UnmanagedType.VariantBool)> Public BridgeModelChanged As Boolean
        <MarshalAs(UnmanagedType.VariantBool)> Public SelectedForOutput As Boolean
        <MarshalAs(UnmanagedType.VariantBool)> Public LastUpdatedInV11 As Boolean
        ''' <summary>
        ''' Unlike BridgeSpanData above, this array has no count field beside it; its length is the
        ''' only record of how many layouts it holds.
        ''' </summary>
        Public BridgeGirderRebar() As S_BridgeGirderRebarLayout
    End Structure

    ''' <summary>
    ''' Reused by S_BridgeObjectSpanData for both DiaphragmAssign and DiscretizationAssign, so
    ''' changing a field here changes the shape of both lists.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeObjectDiaphragmAssigns
        Public prop As Integer
        Public dist As Double
        <MarshalAs(UnmanagedType.BStr)> Public Bearing As String
    End Structure

    ''' <summary>
    ''' Nested in span data; its bearing and restrainer fields repeat names found in
    ''' S_BridgeObjectOverwrite, and HingeOverwrite holds overwrite records that each carry a
    ''' GirderNum.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeObjectHingeAssigns
        Public dist As Double
        <MarshalAs(UnmanagedType.BStr)> Public Bearing As String
        Public BearingProp As Integer
        Public RestrainerPropAtBearing As Integer
        Public BearingElev As Double
        Public BearingRotAngle As Double
        Public RestrainerProp As Integer
        Public RestrainerElev As Double
        Public DiaphBefore As Integer
        Public DiaphAfter As Integer
        Public NumberHingeOverwrites As Integer
        Public HingeOverwrite() As S_BridgeObjectOverwrite
    End Structure

    ''' <summary>
    ''' Each value field after BearingProp is preceded by its own Overwritten flag
    ''' (RestrainerPropAtBearing, RestrainerProp, RestrainerElev, BearingElev, BearingRotAngle,
    ''' FoundationSpring), while GirderNum and BearingProp have none; the flag-then-value order is
    ''' part of the sequential layout.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeObjectOverwrite
        Public GirderNum As Integer
        Public BearingProp As Integer
        <MarshalAs(UnmanagedType.VariantBool)> Public RestrainerPropAtBearingOverwritten As Boolean
        Public RestrainerPropAtBearing As Integer
        <MarshalAs(UnmanagedType.VariantBool)> Public RestrainerPropOverwritten As Boolean
        Public RestrainerProp As Integer
        <MarshalAs(UnmanagedType.VariantBool)> Public RestrainerElevOverwritten As Boolean
        Public RestrainerElev As Double
        <MarshalAs(UnmanagedType.VariantBool)> Public BearingElevOverwritten As Boolean
        Public BearingElev As Double
        <MarshalAs(UnmanagedType.VariantBool)> Public BearingRotAngleOverwritten As Boolean
        Public BearingRotAngle As Double
        <MarshalAs(UnmanagedType.VariantBool)> Public FoundationSpringOverwritten As Boolean
        Public FoundationSpring As Integer
    End Structure

    ''' <summary>
    ''' Largest nested record: abutment and bent fields sit side by side, the bent's bearing values
    ''' come as Before/After pairs, and nine count-and-array pairs plus an embedded
    ''' S_BridgeSectionVariation follow.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeObjectSpanData
        <MarshalAs(UnmanagedType.BStr)> Public SpanName As String
        Public SpanSection As Integer
        Public station As Double
        Public AbutPropType As Integer
        Public AbutOrBentProp As Integer
        <MarshalAs(UnmanagedType.BStr)> Public AbutOrBentBearing As String
        Public AbutOrBentOffsetHoriz As Double
        Public AbutBearingProp As Integer
        Public AbutBearingRestrainerProp As Integer
        Public AbutBearingElev As Double
        Public AbutBearingRotAngle As Double
        Public AbutFoundationElev As Double
        Public AbutDiaph As Integer
        Public BentContinuity As Integer
        Public BentTopElev As Double
        Public BentBearingPropBefore As Integer
        Public BentBearingPropAfter As Integer
        Public BentBearingRestrainerPropBefore As Integer
        Public BentBearingRestrainerPropAfter As Integer
        Public BentBearingElevBefore As Double
        Public BentBearingElevAfter As Double
        Public BentBearingRotAngleBefore As Double
        Public BentBearingRotAngleAfter As Double
        Public BentDiaphBefore As Integer
        Public BentDiaphAfter As Integer
        Public BentRestrainerProp As Integer
        Public BentRestrainerElev As Double
        ''' <summary>
        ''' Marshaled as VARIANT_BOOL like the other flags, and the only flag among the abutment and
        ''' bent fields.
        ''' </summary>
        <MarshalAs(UnmanagedType.VariantBool)> Public BentBearingDoesNotControlDeckMesh As Boolean
        Public NumberHingeAssigns As Integer
        Public HingeAssign() As S_BridgeObjectHingeAssigns
        Public NumberDiaphragmAssigns As Integer
        Public DiaphragmAssign() As S_BridgeObjectDiaphragmAssigns
        Public NumberDiscretizationAssigns As Integer
        ''' <summary>
        ''' Uses the diaphragm assignment type, so each discretization entry also carries prop, dist
        ''' and Bearing fields.
        ''' </summary>
        Public DiscretizationAssign() As S_BridgeObjectDiaphragmAssigns
        Public NumberAbutmentOverwrites As Integer
        Public AbutmentOverwrite() As S_BridgeObjectOverwrite
        ''' <summary>
        ''' Before, After and Superstructure overwrite lists for the bent all use
        ''' S_BridgeObjectOverwrite, each with its own count.
        ''' </summary>
        Public NumberBentOverwriteBefores As Integer
        Public BentOverwriteBefore() As S_BridgeObjectOverwrite
        Public NumberBentOverwriteAfters As Integer
        Public BentOverwriteAfter() As S_BridgeObjectOverwrite
        Public NumberBentOverwriteSuperstructures As Integer
        Public BentOverwriteSuperstructure() As S_BridgeObjectOverwrite
        Public NumberSpanLayoutPoints As Integer
        Public SpanLayoutPoint() As S_SpanLayoutPoint
        ''' <summary>
        ''' Embedded by value, so each span owns its own variation record; copying a span copies the
        ''' variation's Integers but shares its arrays.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)> Public SectionVariation As S_BridgeSectionVariation
        Public SpanLength As Double
        Public NumberTempLoads As Integer
        Public TempLoad() As S_BridgeObjectTempLoad
    End Structure

    <ComVisible(True)>
    Public Structure S_BridgeObjectTempLoad
        Public lc As Integer
        Public [type] As Integer
        Public Value As Double
        Public BridgeTempGradLoad As Integer
        Public TempGradType As Integer
    End Structure

    ''' <summary>
    ''' Only scalars, embedded by value in S_BridgeObject, so each bridge object holds an
    ''' independent copy.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeObjectUpdate
        Public ModelType As Integer
        Public SubMeshSize As Double
        Public MaxDeckSegLength As Double
        Public MaxCapSegLength As Double
        Public MaxColSegLength As Double
    End Structure

    ''' <summary>
    ''' Used twice in S_BridgeSection as LeftOverHang and RightOverHang, each an independent value
    ''' copy.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeOverhang
        Public Length As Double
        Public InnerLength As Double
        Public OuterThickness As Double
    End Structure

    <ComVisible(True)>
    Public Structure S_BridgeRestrainer
        <MarshalAs(UnmanagedType.VariantBool)> Public alive As Boolean
        <MarshalAs(UnmanagedType.BStr)> Public Name As String
        Public BearingProp As Integer
        Public RestrainerType As Integer
        Public RestrainerLink As Integer
        Public UserRestrainerLength As Double
        Public UserRestrainerArea As Double
        Public UserRestrainerE As Double
        Public UserRestrainerSlackDist As Double
    End Structure

    ''' <summary>
    ''' Has alive but no Name, and embeds three complete S_BridgeSection values, so assigning a
    ''' group copies all three sections' scalars while their polygon and girder arrays stay shared
    ''' with the source.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeSCGroup
        <MarshalAs(UnmanagedType.VariantBool)> Public alive As Boolean
        Public BridgeObjectIndex As Integer
        Public dist As Double
        <MarshalAs(UnmanagedType.VariantBool)> Public IsHinge As Boolean
        Public LocationType As Integer
        Public LocationGX As Double
        Public LocationGY As Double
        Public LocationGZ As Double
        ''' <summary>
        ''' T, ItemType, n and StressPointSpline are separate arrays; NumberItems is the only count
        ''' declared among them.
        ''' </summary>
        Public T() As Double
        Public NumberItems As Integer
        Public ItemType() As Integer
        Public n() As Integer
        Public s As Integer
        Public xcg As Double
        Public ycg As Double
        Public StressPointSpline() As S_BridgeStressPointSpline
        <MarshalAs(UnmanagedType.VariantBool)> Public BridgeGirderOutputDataExists As Boolean
        Public NumberBridgeGirderOutputs As Integer
        Public BridgeGirderOutput() As S_BridgeGirderOutput
        Public station As Double
        Public skew As Double
        Public BridgeSectionsAvailable As Integer
        <MarshalAs(UnmanagedType.Struct)> Public OneBridgeSectionComplete As S_BridgeSection
        <MarshalAs(UnmanagedType.Struct)> Public OneBridgeSectionTopSlab As S_BridgeSection
        <MarshalAs(UnmanagedType.Struct)> Public OneBridgeSectionBotSlab As S_BridgeSection
        Public TendonsInGirder() As S_TendonsInGirder
    End Structure

    ''' <summary>
    ''' Many of its dimensions have a same-named Integer in S_BridgeSectionVariation (Width, depth,
    ''' ExtGirderRadiusOrClip, RefPtOffsetX, the curb distances), while its girder spacing and
    ''' haunch arrays appear there as GirderSpacing and GirderHaunchHeight.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeSection
        <MarshalAs(UnmanagedType.VariantBool)> Public alive As Boolean
        <MarshalAs(UnmanagedType.BStr)> Public Name As String
        Public [type] As Integer
        Public Mindex As Integer
        Public MindexGirder As Integer
        Public Width As Double
        Public depth As Double
        Public TopSlabThick As Double
        Public BotSlabThick As Double
        Public ExtGirderThick As Double
        Public IntGirderThick As Double
        Public ExtGirderRadiusOrClip As Double
        Public ExtGirderRadiusOrClip2 As Double
        Public NumberIntGirders As Integer
        Public FHoriz() As Double
        Public FVert() As Double
        Public AASHTOPCIASBISpanRange As Integer
        Public AASHTOPCIASBIDepthAndType As Integer
        Public AASHTOPCIASBIDeckWidth As Integer
        <MarshalAs(UnmanagedType.Struct)> Public LeftOverHang As S_BridgeOverhang
        <MarshalAs(UnmanagedType.Struct)> Public RightOverHang As S_BridgeOverhang
        <MarshalAs(UnmanagedType.Struct)> Public ExtConcGirder As S_BridgeConcGirder
        <MarshalAs(UnmanagedType.Struct)> Public IntConcGirder As S_BridgeConcGirder
        Public NumberPolygons As Integer
        Public Polygon() As S_Polygon
        Public RefPtX As Double
        Public RefPtY As Double
        Public RefPtOffsetX As Double
        Public RefPtOffsetY As Double
        <MarshalAs(UnmanagedType.VariantBool)> Public RefPtSelected As Boolean
        <MarshalAs(UnmanagedType.Struct)> Public Properties As S_SectProperties
        <MarshalAs(UnmanagedType.VariantBool)> Public ModelGirdersStraight As Boolean
        Public GirderSpacingOption As Integer
        Public GirderSectionOption As Integer
        Public HaunchHeightOption As Integer
        ''' <summary>
        ''' The three Option Integers above precede these three arrays in the same order: spacing,
        ''' section, haunch.
        ''' </summary>
        Public GirderSpacings() As Double
        Public GirderSection() As Integer
        Public HaunchHeight() As Double
        Public GirderOutputLocVertType() As Integer
        Public GirderOutputLocVertAbs() As Double
        Public GirderOutputLocVertRel() As Double
        Public GirderOutputLocHorizType() As Integer
        Public GirderOutputLocHorizAbs() As Double
        <MarshalAs(UnmanagedType.VariantBool)> Public ModelGirdersWithAreaObjects As Boolean
        Public GirderFlangeMeshDist As Double
        Public GirderWebMeshDist As Double
        ''' <summary>
        ''' Each of these four arrays is mirrored by an array of the matching Variation type in
        ''' S_BridgeSectionVariation; the four Constant flags that follow are VARIANT_BOOL.
        ''' </summary>
        Public BoxGirdAdvExtGirder() As S_BoxGirdAdvExtGirder
        Public BoxGirdAdvIntGirder() As S_BoxGirdAdvIntGirder
        Public BoxGirdAdvSpace() As S_BoxGirdAdvSpace
        Public BoxGirdAdvVertOffset() As S_BoxGirdAdvVertOffset
        <MarshalAs(UnmanagedType.VariantBool)> Public BoxGirdAdvConstantSpacing As Boolean
        <MarshalAs(UnmanagedType.VariantBool)> Public BoxGirdAdvConstantGirder As Boolean
        <MarshalAs(UnmanagedType.VariantBool)> Public BoxGirdAdvConstantSlabThick As Boolean
        <MarshalAs(UnmanagedType.VariantBool)> Public BoxGirdAdvConstantDepth As Boolean
        <MarshalAs(UnmanagedType.VariantBool)> Public KeepGirdersVertical As Boolean
        Public BoxGirdTopSlabAreaDesignDist As Double
        Public BoxGirdBotSlabAreaDesignDist As Double
        Public CurbDistLeft As Double
        Public CurbDistRight As Double
        Public CurbDistMedian As Double
        Public CurbWidthMedian As Double
    End Structure

    ''' <summary>
    ''' Integer record parallel to S_BridgeSection; IsNotConstant is its only flag, and it has
    ''' count-and-array pairs for T, l, FHoriz, FVert and Polygon, while its remaining arrays have
    ''' no counts.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeSectionVariation
        <MarshalAs(UnmanagedType.VariantBool)> Public IsNotConstant As Boolean
        Public DefinedBy As Integer
        Public Span As Integer
        Public UserDefineOption As Integer
        Public Width As Integer
        Public depth As Integer
        Public ExtGirderRadiusOrClip As Integer
        Public ExtGirderRadiusOrClip2 As Integer
        Public NumberT As Integer
        Public T() As Integer
        Public NumberL As Integer
        Public l() As Integer
        Public NumberFHoriz As Integer
        Public FHoriz() As Integer
        Public NumberFVert As Integer
        Public FVert() As Integer
        Public NumberPolygons As Integer
        Public Polygon() As S_PolygonVariation
        Public GirderHaunchHeight() As Integer
        ''' <summary>
        ''' These four arrays line up by name with the Double-based box-girder arrays of
        ''' S_BridgeSection but use the Variation structure types.
        ''' </summary>
        Public BoxGirdAdvExtGirder() As S_BoxGirdAdvExtGirderVariation
        Public BoxGirdAdvIntGirder() As S_BoxGirdAdvIntGirderVariation
        Public BoxGirdAdvSpace() As S_BoxGirdAdvSpaceVariation
        Public BoxGirdAdvVertOffset() As S_BoxGirdAdvVertOffsetVariation
        Public BoxGirdTopSlabAreaDesignDist As Integer
        Public BoxGirdBotSlabAreaDesignDist As Integer
        Public RefPtOffsetX As Integer
        Public RefPtOffsetY As Integer
        Public GirderSpacing() As Integer
        Public CurbDistLeft As Integer
        Public CurbDistRight As Integer
        Public CurbDistMedian As Integer
        Public CurbWidthMedian As Integer
    End Structure

    ''' <summary>
    ''' Element type of S_BridgeSCGroup.StressPointSpline; Note marshals as a BSTR.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeStressPointSpline
        Public [type] As Integer
        Public x As Double
        Public y As Double
        Public ERat As Double
        Public Mindex As Integer
        <MarshalAs(UnmanagedType.BStr)> Public Note As String
    End Structure

    ''' <summary>
    ''' RefLocation, Dist and Value are three arrays with no count field, so their lengths are set
    ''' only when they are ReDimmed.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeSuperstructureLoad
        <MarshalAs(UnmanagedType.VariantBool)> Public alive As Boolean
        <MarshalAs(UnmanagedType.BStr)> Public Name As String
        Public [type] As Integer
        Public kt As Integer
        Public csys As Integer
        Public Kd As Integer
        Public LoadedItem As Integer
        Public RefLocation() As Integer
        Public Dist() As Double
        Public Value() As Double
    End Structure

    ''' <summary>
    ''' NumberDistances is its only count and sits just before VariableDistance and the d, P and n
    ''' arrays, while NegMult is a separate Double array.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeTempGradLoad
        <MarshalAs(UnmanagedType.VariantBool)> Public alive As Boolean
        <MarshalAs(UnmanagedType.BStr)> Public Name As String
        Public [type] As Integer
        Public UserType As Integer
        Public zone As Integer
        Public Overlay As Integer
        Public AsphaltThickness As Double
        Public NegMult() As Double
        <MarshalAs(UnmanagedType.VariantBool)> Public IsArch As Boolean
        <MarshalAs(UnmanagedType.VariantBool)> Public AIsCode As Boolean
        Public NumberDistances As Integer
        Public VariableDistance As Integer
        Public d() As Double
        Public P() As Double
        Public n() As Double
        Public UserValueType As Integer
    End Structure

    ''' <summary>
    ''' Vertical and horizontal profiles are declared with the same shape: segment, point and span
    ''' lists each as a count and array of the same structure type, plus QuickStart, SpanDefinition
    ''' and Dimension option Integers.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeTendon
        <MarshalAs(UnmanagedType.VariantBool)> Public alive As Boolean
        <MarshalAs(UnmanagedType.BStr)> Public Name As String
        Public load As Integer
        Public Mindex As Integer
        Public area As Double
        Public LoadType As Integer
        Public Value As Double
        Public ModelingOption As Integer
        Public CurvatureCoeff As Double
        Public WobbleCoeff As Double
        Public LossAnchorage As Double
        Public LossShortening As Double
        Public LossCreep As Double
        Public LossShrinkage As Double
        Public LossSteelRelax As Double
        Public MaxDiscLength As Double
        Public JackFrom As Integer
        Public PrestressType As Integer
        Public StartSpan As Integer
        Public StartLocationType As Integer
        Public StartDist As Double
        Public EndSpan As Integer
        Public EndLocationType As Integer
        Public EndDist As Double
        Public TotalTendonDistance As Double
        Public TendonLayoutOptionVert As Integer
        Public TendonLayoutOptionHoriz As Integer
        ''' <summary>
        ''' SegmentVert and SegmentHoriz share S_TendonSegment, as PointVert and PointHoriz share
        ''' S_TendonPoint, so a change to either type affects both directions.
        ''' </summary>
        Public NumberSegmentVerts As Integer
        Public SegmentVert() As S_TendonSegment
        Public NumberSegmentHorizs As Integer
        Public SegmentHoriz() As S_TendonSegment
        Public NumberPointVerts As Integer
        Public PointVert() As S_TendonPoint
        Public NumberPointHorizs As Integer
        Public PointHoriz() As S_TendonPoint
        Public QuickStartOptionVert As Integer
        Public SpanDefinitionOptionVert As Integer
        Public DimensionOptionVert As Integer
        Public NumberSpansVert As Integer
        ''' <summary>
        ''' SpanVert and SpanHoriz both hold S_BridgeTendonSpanData values, each with its own count.
        ''' </summary>
        Public SpanVert() As S_BridgeTendonSpanData
        Public QuickStartOptionHoriz As Integer
        Public SpanDefinitionOptionHoriz As Integer
        Public DimensionOptionHoriz As Integer
        Public NumberSpansHoriz As Integer
        Public SpanHoriz() As S_BridgeTendonSpanData
        Public LineObj As Integer
        Public DuctDiameter As Double
        Public BondType As Integer
    End Structure

    ''' <summary>
    ''' Count-and-array wrapper embedded in S_BridgeObject as TendonData; NumberTendons is not tied
    ''' to Tendon's length by the declaration.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeTendonData
        Public NumberTendons As Integer
        Public Tendon() As S_BridgeTendon
    End Structure

    ''' <summary>
    ''' Shared element type of SpanVert and SpanHoriz; SpanType is its only Integer, and every other
    ''' field is a Double.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeTendonSpanData
        Public SpanType As Integer
        Public SpanLength As Double
        Public XLT As Double
        Public XRT As Double
        Public LLT As Double
        Public LLP As Double
        Public LRT As Double
        Public YLT As Double
        Public YLP As Double
        Public YRT As Double
    End Structure

    ''' <summary>
    ''' Vertical form of S_BridgeHorizLayout, storing only end values per segment.
    ''' </summary>
    <ComVisible(True)>
    Public Structure S_BridgeVertLayout
        Public SegType As Integer
        Public EndStation As Double
        Public EndZ As Double
        Public EndGrade As Double
    End Structure

#End Region

End Namespace
