Namespace SAP2000Form

    ''' <summary>
    ''' The flags here are Integers, unlike the VariantBool Booleans of the same names in
    ''' S_AluminumCheck. VB maps any non-zero value to True and converts True back to -1.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure S_AluminumPreferences
        ''' <summary>
        ''' Marshalled as a COM BSTR, so COM callers receive a length-prefixed string that the
        ''' interop marshaller allocates and frees. A structure's fields are laid out in sequence,
        ''' so reordering, inserting or removing any field changes the layout that COM clients
        ''' expect.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim Code As String
        Dim THDesign As Integer
        Dim RSDesign As Integer
        Dim MLDesign As Integer
        Dim IFT As Integer
        Dim lateralfactor As Double
        Dim UseLateralFactor As Integer
        Dim BridgeTypeStructure As Integer
        Dim nu As Double
        Dim nY As Double
        Dim NA As Double
        Dim Phiy As Double
        Dim phib As Double
        Dim Phic As Double
        Dim Phiu As Double
        Dim Phicc As Double
        Dim Phicp As Double
        Dim PHIV As Double
        Dim Phivp As Double
        Dim Phiw As Double
        Dim ConsiderDeflection As Integer
        Dim RelativeDeflection As Integer
        Dim DLDeflectionLimit As Double
        Dim SLDeflectionLimit As Double
        Dim LLDeflectionLimit As Double
        Dim TLDeflectionLimit As Double
        Dim TLMCDeflectionLimit As Double
        ''' <summary>
        ''' These five Abs limits follow the five limits above, field for field and in the same
        ''' order, as a separate set of Doubles.
        ''' </summary>
        Dim DLDeflectionLimitAbs As Double
        Dim SLDeflectionLimitAbs As Double
        Dim LLDeflectionLimitAbs As Double
        Dim TLDeflectionLimitAbs As Double
        Dim TLMCDeflectionLimitAbs As Double
        Dim CalculateCamber As Integer
        Dim PercentCamberWDL As Double
        Dim CamberIgnoreLimit As Double
        Dim CamberAbsMaxLimit As Double
        Dim CamberRelMaxLimit As Double
        Dim CamberInterval As Double
        Dim CamberRoundDown As Integer
        Dim Patternllrf As Double
        ''' <summary>
        ''' Declared Integer rather than Double, unlike its neighbours, so it holds only whole
        ''' numbers within the 32-bit range.
        ''' </summary>
        Dim MaxIteration As Integer
        Dim SRLimit As Double
    End Structure

End Namespace
