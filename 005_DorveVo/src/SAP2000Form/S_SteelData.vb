' Holds the design inputs for one line object: stiffness modifiers, code choices, deflection
' limits, bracing and length factors, and section design factors. Most yes/no options here are
' Int32, while the per-check structures store the same options (TransferColumn, Rolled,
' ConsiderFictitiousShear) as VARIANT_BOOL Booleans. Variable-length bracing data sits in arrays
' whose counts are kept in separate fields.
Namespace SAP2000Form
<System.Runtime.InteropServices.ComVisible(true)> _
Public Structure S_SteelData
    ' General Info
    Public LineObjectID As Int32
    Public optifact As Double
    Public optifactA As Double
    Public optifactI33 As Double
    Public optifactI22 As Double
    Public EAmodifier As Double
    Public EImodifier As Double
    Public VerticalForce As Double

    ' Configuration
    Public sdesign As Int32
    Public IFT As Int32
    Public Omega0 As Double
    Public ItalOmega As Double
    Public IET As Int32

    ' Modification
    Public TransferColumn As Int32
    Public SeismicMF As Double
    Public DualSystemSMF As Double
    Public Rolled As Int32
    Public GasCut As Int32
    Public PinConnected As Int32

    ' Design Criteria
    Public IgnoreBoverT As Int32
    Public BeamAsFlexoCompression As Int32
    Public TopLoadedBeam As Int32

    'Deflection
    Public ConsiderDeflection As Int32
    ''' <summary>
    ''' Each of the five deflection cases has a plain limit and an Abs limit. Adding a case
    ''' therefore needs a field in both groups.
    ''' </summary>
    Public RelativeDeflection As Int32
    Public DLDeflectionLimit As Double
    Public SLDeflectionLimit As Double
    Public LLDeflectionLimit As Double
    Public TLDeflectionLimit As Double
    Public TLMCDeflectionLimit As Double
    Public DLDeflectionLimitAbs As Double
    Public SLDeflectionLimitAbs As Double
    Public LLDeflectionLimitAbs As Double
    Public TLDeflectionLimitAbs As Double
    Public TLMCDeflectionLimitAbs As Double
    Public CalculateCamber As Int32
    Public SpecifiedCamber As Double

    ' Steel Design Factors
    Public NetAreaRatio As Double
    Public llrf As Double

    ' Section Design Parameters
    Public BracingState As Int32
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public AbsDistanceOfPointBraces As Boolean
    ''' <summary>
    ''' The count is stored apart from the two arrays it describes, and nothing in the structure
    ''' keeps the count and the array lengths in step. Because arrays are reference types, copying
    ''' this structure gives the copy the same array objects.
    ''' </summary>
    Public NumberOfPointBraces As Int32
    Public PointBraceType() As String
    Public LocationOfPointBraces() As Double
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public AbsDistanceOfUniformBraces As Boolean
    ''' <summary>
    ''' The same rule applies here to three arrays: UniformBraceType, UniformBraceStart and
    ''' UniformBraceEnd.
    ''' </summary>
    Public NumberOfUniformBraces As Int32
    Public UniformBraceType() As String
    Public UniformBraceStart() As Double
    Public UniformBraceEnd() As Double
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public AbsDistanceOfBracesGiven As Boolean
    Public xlmajor As Double
    Public xlminor As Double
    Public xlLTB As Double
    ''' <summary>
    ''' Effective length factors exist for each axis in both a plain and a Braced form, plus one for
    ''' LTB.
    ''' </summary>
    Public xkmajor As Double
    Public xkminor As Double
    Public xkmajorBraced As Double
    Public xkminorBraced As Double
    Public xkLTB As Double
    Public CMmajor As Double
    Public CMminor As Double
    Public CB As Double
    Public DBminor As Double
    Public DBmajor As Double
    Public DSminor As Double
    Public DSmajor As Double

    ' Section Design Factors
    Public BetatMajor As Double
    Public BetatMinor As Double
    Public PhiMajor As Double
    Public PhiMinor As Double
    Public phibMajor As Double
    Public phibMinor As Double
    Public GammaMajor As Double
    Public GammaMinor As Double
    Public EtaChina As Double

    ' Geometry Transformation
    Public EtaBCCR As Double
    Public KLoverRLimitC As Double
    Public LoverRLimitT As Double
    ' Stiffness Reduction
    Public nPower As Double

    '-----------------------------------------------'
    ' New For v15
    '-----------------------------------------------'
    Public PressureEqualized As Int32
    Public PressureInternal As Double
    Public ReduceHSSThickness As Int32
    Public HSSWeldingType As Int32
    ''' <summary>
    ''' The same names fy and Ry also appear as Double fields in S_SteelEnvelopes.
    ''' </summary>
    Public fy As Double
    Public Ry As Double
    Public fc As Double
    Public ft As Double
    Public FBmajor As Double
    Public FBminor As Double
    Public MBmajor As Double
    Public FVmajor As Double
    Public FVminor As Double
    Public TauMax As Double
    Public SigmaEMax As Double
    Public FaAllow As Double
    Public FvAllow As Double
    ''' <summary>
    ''' Declared as Int32 here, while S_SteelCheckShearRatioChinese holds a Boolean of the same
    ''' name, so copying between them needs a conversion.
    ''' </summary>
    Public ConsiderFictitiousShear As Int32
    Public SRLimit As Double

End Structure
End Namespace
