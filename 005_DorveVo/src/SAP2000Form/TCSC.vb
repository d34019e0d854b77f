' Declares COM-visible records, laid out in declaration order, for vehicle classes, vehicle
' response components, variations and vehicles; they hold data and run no code. Several keep a
' count beside an array the caller sizes, nesting S_VC in S_VClass, S_VehicleResponseComponent in
' S_VehicleResponseComponents, S_VariationSegment in S_Variation and S_WD in S_Vehicle. Strings
' marshal as BSTR and flags as 16-bit VARIANT_BOOL, where true is -1.
Option Strict Off
Imports System.Runtime.InteropServices

Namespace SAP2000Form
''' <summary>
''' Element type of the VC array in S_VClass.
''' </summary>
<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_VC
    Dim vnumber As Integer
    Dim sf As Double
End Structure


<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_VClass
    <MarshalAs(UnmanagedType.BStr)> Dim Name As String
    <MarshalAs(UnmanagedType.VariantBool)> Dim Selected As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    ''' <summary>
    ''' ReDim VC(NumberVCs) gives indices 0 through NumberVCs, so NumberVCs = 3 yields four slots;
    ''' until then VC is Nothing.
    ''' </summary>
    Dim NumberVCs As Integer
    'USE DIMENSION:  REDIM VC(NumberVCs)
    Dim VC() As S_VC
End Structure


<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_VehicleResponseComponent
    Dim Component As Integer
    Dim Status As Integer 'POSITIVE AND NEGATIVE
End Structure


<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_VehicleResponseComponents
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim n As Integer
    Dim NumberItemType1s As Integer
    'USE DIMENSTION:  REDIM ItemType1(NumberItemType1s)
    Dim ItemType1() As S_VehicleResponseComponent
    ''' <summary>
    ''' Each item list keeps its own count, so the three lists may differ in length, and each array
    ''' must be sized from its own count.
    ''' </summary>
    Dim NumberItemType2s As Integer
    'USE DIMENSTION:  REDIM ItemType2(NumberItemType2s)
    Dim ItemType2() As S_VehicleResponseComponent
    Dim NumberItemType3s As Integer
    'USE DIMENSTION:  REDIM ItemType3(NumberItemType3s)
    Dim ItemType3() As S_VehicleResponseComponent
End Structure


<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_Variation
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    <MarshalAs(UnmanagedType.BStr)> Dim Name As String
    Dim NumberSegments As Integer
    'USE DIMENSION:  REDIM Segment(NumberSegments)
    Dim Segment() As S_VariationSegment
End Structure


<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_VariationSegment
    Dim type As Integer
    Dim Distance As Double
    Dim DimChange As Double
    ''' <summary>
    ''' Since Slope is in degrees, convert it to radians before passing it to Math.Sin, Math.Cos or
    ''' Math.Tan.
    ''' </summary>
    Dim Slope As Double 'in degrees
End Structure


''' <summary>
''' Assigning an S_Vehicle copies its scalars, but WD is an array reference, so both copies share
''' the same S_WD entries until one gets its own array.
''' </summary>
<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_Vehicle
    <MarshalAs(UnmanagedType.BStr)> Dim Name As String
    <MarshalAs(UnmanagedType.BStr)> Dim type As String
    Dim ntype As Integer
    Dim typesf As Integer
    Dim loadallow As Double
    <MarshalAs(UnmanagedType.VariantBool)> Dim supmom As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim intsup As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim Other As Boolean
    Dim FloatAxleMomentValue As Double
    Dim FloatAxleOtherValue As Double
    Dim FloatAxleMomentType As Integer
    Dim FloatAxleOtherType As Integer
    Dim FloatAxleMomentWidth As Double
    Dim FloatAxleOtherWidth As Double
    <MarshalAs(UnmanagedType.VariantBool)> Dim DoubleFloatMomentLoad As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim Selected As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim NumberWDs As Integer
    Dim WD() As S_WD

    Dim LengthEffectAxle As Integer
    Dim LengthEffectUniform As Integer
    <MarshalAs(UnmanagedType.Struct)> Dim AxleCurve As S_CurveM
    <MarshalAs(UnmanagedType.Struct)> Dim UniformCurve As S_CurveM

    <MarshalAs(UnmanagedType.VariantBool)> Dim ApplyToStraddleLanesOnly As Boolean
    Dim StraddleReductionFactor As Double

    Dim DistAxleLoadExterior As Double
    Dim DistAxleLoadInterior As Double

    <MarshalAs(UnmanagedType.VariantBool)> Dim RemainsFullyOnLane As Boolean
End Structure


''' <summary>
''' Fields pair by prefix: w with wtype and wWidth, P with ptype and PWidth.
''' </summary>
<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_WD
    Dim LoadType As Integer 'LoadType(0-Stress,1-P)

    Dim w As Double
    Dim P As Double

    'USE TL_TWHEEL OR TL_NOTWHEEL
    Dim wtype As Integer
    Dim ptype As Integer
    Dim wWidth As Double
    Dim PWidth As Double
    Dim dmin As Double
    Dim dmax As Double
End Structure
End Namespace
