' Declares COM-visible records, laid out in declaration order, for tendon properties and geometry,
' time-history plot sets and functions, time-value samples and fatigue parameters; they hold data
' only. THTRACENAMEDSETARRAY and TYAPIFATIGUEPARAMETERS keep a count beside the arrays sized from
' it. Every array field, msf and Offset included, is Nothing until the caller ReDims or assigns
' it. THTRACENAMEDSETARRAY nests VERTFUNCTIONARRAY items. Strings marshal as BSTR and scalar flags
' as VARIANT_BOOL, so reordering fields changes the unmanaged shape.
Option Strict Off
Imports System.Runtime.InteropServices
Namespace SAP2000Form
''' <summary>
''' Dim members of a Structure are Public, so callers read and write every field directly.
''' </summary>
<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure TENDONPROPERTYARRAY
    <MarshalAs(UnmanagedType.BStr)> Dim name As String
    <MarshalAs(UnmanagedType.BStr)> Dim GUID As String
    <MarshalAs(UnmanagedType.BStr)> Dim notes As String
    Dim Mindex As Integer
    Dim Area As Double
    <MarshalAs(UnmanagedType.VariantBool)> Dim SpecifyArea As Boolean
    Dim ModelingOption As Integer
    ''' <summary>
    ''' The msf array below is ReDimmed with an explicit lower bound of 0, so an upper bound of 2
    ''' gives three doubles, msf(0) to msf(2).
    ''' </summary>
    Dim PrestressType As Integer

    'USE DIMENSION: REDIM msf(0 TO ModeLingOptions)
    Dim msf() As Double

    <MarshalAs(UnmanagedType.VariantBool)> Dim Selected As Boolean
    Dim color As Integer
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim AutoBridgeTendon As Boolean
    Dim BridgeObjectIndex As Integer
End Structure

''' <summary>
''' Has the same type, Distance and Slope shape as S_VariationSegment, with Offset where that record
''' has DimChange.
''' </summary>
<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_TendonSegment
    Dim type As Integer
    Dim Distance As Double
    Dim Offset As Double
    Dim Slope As Double
End Structure

<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_TendonPoint
    Dim x As Double
    Dim YType As Integer
    Dim y As Double
    Dim SlopeType As Integer
    Dim Slope As Double
End Structure

''' <summary>
''' Same fields in the same order as S_TendonPoint, so the two share one unmanaged layout yet remain
''' distinct types; VB will not assign one to the other, so values must be copied field by field.
''' </summary>
<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_TendonParabolaPoint
    Dim x As Double
    Dim YType As Integer
    Dim y As Double
    Dim SlopeType As Integer
    Dim Slope As Double
End Structure

<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_TendonSegmentData
    Dim type As Integer
    Dim gx As Double
    Dim gy As Double
    Dim gz As Double
End Structure

<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_TendonsInGirder
    Dim girder As Integer
    Dim GirderPart As Integer
    Dim x As Double
    Dim y As Double
    Dim Slope As Double
    Dim PointElement As Integer
    Dim LineElement As Integer
End Structure


<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure THTRACENAMEDSETARRAY
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    <MarshalAs(UnmanagedType.BStr)> Dim name As String
    Dim nCase As Integer
    ''' <summary>
    ''' ReDim VertFunction(NumVertFunctions) gives NumVertFunctions + 1 slots starting at 0, so
    ''' NumVertFunctions = 0 still leaves one slot.
    ''' </summary>
    Dim NumVertFunctions As Integer

    'USE DIMENSION: REDIM VertFunction(NumVertFunctions)
    Dim VertFunction() As VERTFUNCTIONARRAY

    Dim HorizFunction As Integer
    Dim TimeFrom As Double
    Dim TimeTo As Double
    <MarshalAs(UnmanagedType.VariantBool)> Dim OverrrideHoriz As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim OverrrideVert As Boolean
    Dim HorizMin As Double
    Dim HorizMax As Double
    Dim VertMin As Double
    Dim VertMax As Double
    <MarshalAs(UnmanagedType.BStr)> Dim HorizLable As String
    <MarshalAs(UnmanagedType.BStr)> Dim VertLable As String
    <MarshalAs(UnmanagedType.VariantBool)> Dim grid As Boolean
    Dim SSResultType As Integer
    Dim SSPhaseAngle As Double
    <MarshalAs(UnmanagedType.VariantBool)> Dim Selected As Boolean
End Structure


<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure TIMEFUNCTIONARRAY
    <MarshalAs(UnmanagedType.BStr)> Dim thname As String
    Dim LoadNumber As Integer
    Dim LANumber As Integer
    Dim type As Integer
    Dim id As Integer
    Dim Loc As Integer
    Dim ResponseType As Integer
    Dim Component As Integer
    Dim ModeNumber As Integer
    Dim unitstype As Integer

    Dim FrameDist As Double
    Dim FrameDistDisplay As Integer
    Dim RefItem As Integer
    Dim CSys As Integer
    ''' <summary>
    ''' Double() after As declares the same array type as Offset() As Double; no count field
    ''' accompanies it, so its length comes from whatever array is assigned.
    ''' </summary>
    Dim Offset As Double()
    <MarshalAs(UnmanagedType.VariantBool)> Dim ShowOutputAtNearestJoint As Boolean
    Dim OutputShellLayerNumber As Integer
    Dim OutputShellLayerIntPoint As Integer

    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
End Structure


<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure TIMEHISTORYARRAY
    Dim CurveMode As Integer
    Dim thcase As Integer
    Dim CaseResponseType As Integer
    Dim CasePhaseAngle As Double
    <MarshalAs(UnmanagedType.BStr)> Dim VLabel As String
    <MarshalAs(UnmanagedType.BStr)> Dim HLabel As String
    Dim Time1 As Double
    Dim Time2 As Double
    Dim h1 As Double
    Dim V1 As Double
    Dim h2 As Double
    Dim V2 As Double
    <MarshalAs(UnmanagedType.VariantBool)> Dim grid As Boolean
End Structure


''' <summary>
''' One sample pairing a time with a value, tagged by the integer fnumber.
''' </summary>
<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure TVARRAY
    Dim fnumber As Integer
    Dim time As Double
    Dim Value As Double
End Structure

''' <summary>
''' Every scalar field precedes the three per-case arrays, which close the record.
''' </summary>
<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure TYAPIFATIGUEPARAMETERS

    Dim FatigueAnalysisType As Integer

    Dim AnalysisCaseToConsider As Integer
    Dim SNCurveType As Integer
    <MarshalAs(UnmanagedType.BStr)> Dim SNCurveName As String
    <MarshalAs(UnmanagedType.VariantBool)> Dim DefineSNCurveByCoordinates As Boolean

    Dim x1 As Double
    Dim y1 As Double
    Dim x2 As Double
    Dim y2 As Double
    Dim x3 As Double
    Dim y3 As Double
    Dim m As Double
    Dim k As Double
    Dim m1 As Double
    Dim K1 As Double
    Dim M2 As Double
    Dim K2 As Double
    Dim NQ As Double

    <MarshalAs(UnmanagedType.VariantBool)> Dim ApplyScaleEffectCorrection As Boolean
    Dim LimitingBranchThickness As Double
    Dim thckExponent As Double

    <MarshalAs(UnmanagedType.BStr)> Dim SCFCalculationMethod As String

    Dim NumberOfSpotsToAnalyze As Integer
    Dim DesignFatigueLife As Double
    Dim CalibratedExpGforWaterline As Double
    Dim CalibratedExpGforOthers As Double

    Dim WaveCharIndex As Integer
    Dim WaveDuration As Double
    Dim h0 As Double
    Dim N0 As Double
    Dim Zeta0 As Double
    Dim h1 As Double
    Dim n1 As Double
    Dim Zeta1 As Double

    <MarshalAs(UnmanagedType.VariantBool)> Dim detAnalysisCasesSet As Boolean
    ''' <summary>
    ''' ReDim of each array to detNumberofAnalysisCases gives count + 1 slots, so 4 cases means
    ''' indices 0 to 4; resize all three arrays together so one index stays valid in each.
    ''' </summary>
    Dim detNumberofAnalysisCases As Integer

    'Using DIMENSION: detAnalysisCaseIndexes(detNumberofAnalysisCases)
    Dim detAnalysisCaseIndexes() As Integer
    'Using DIMENSION: detAnalysisCaseDurations(detNumberofAnalysisCases)
    Dim detAnalysisCaseDurations() As Double
    'Using DIMENSION: detAnalysisCaseActive(detNumberofAnalysisCases)
    Dim detAnalysisCaseActive() As Boolean

End Structure
End Namespace
