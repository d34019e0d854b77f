' Holds an envelope of aluminum check values as a COM-visible value type. It contains a summary,
' parallel compression and tension groups (three warning or failure integers, ratio, location,
' combination, equation string, three values and a class), and major and minor shear groups. It
' also holds a full S_AluminumCheck in Details, four RatioCheck deflection checks, and per-case
' deflection ratios, locations and combinations.
Namespace SAP2000Form

    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure S_AluminumEnvelopes
        Dim Done As Integer
        Dim ratio As Double
        Dim color As Integer
        ''' <summary>
        ''' This summary is separate from the one inside Details. Both are stored inline, and
        ''' setting one does not update the other.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim AluminumCheckSummary As S_AluminumCheckSummary
        Dim compactness As Integer
        Dim CFail As Integer
        Dim PMMRatio_CWarning As Integer
        Dim PMMRatio_CFailure As Integer
        Dim CRAT As Double
        Dim cloc As Double
        Dim LCC As Integer
        ''' <summary>
        ''' LEQC and LEQT are BSTR strings and cross as null when left as Nothing.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim LEQC As String
        Dim c1 As Double
        Dim c2 As Double
        Dim c3 As Double
        Dim cClass As Integer
        Dim TFail As Integer
        Dim PMMRatio_TWarning As Integer
        Dim PMMRatio_TFailure As Integer
        Dim TRAT As Double
        Dim tloc As Double
        Dim LCT As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim LEQT As String
        Dim T1 As Double
        Dim T2 As Double
        Dim t3 As Double
        Dim tClass As Integer
        Dim VRatioMajor_Warning As Integer
        Dim VRatioMajor_Failure As Integer
        Dim VRmajor As Double
        Dim VLOCmajor As Integer
        Dim LCVmajor As Integer
        Dim VRatioMinor_Warning As Integer
        Dim VRatioMinor_Failure As Integer
        Dim VRminor As Double
        Dim VLOCminor As Double
        Dim LCVminor As Integer
        ''' <summary>
        ''' Because Details is a structure, assigning or passing an envelope copies the whole
        ''' S_AluminumCheck. Changes made to a copy's Details never reach the original.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim Details As S_AluminumCheck

        ' these fields returns for AluminumCheckEnvelope
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim CheckDLDeflection As RatioCheck
        ''' <summary>
        ''' RatioCheck fields exist only for DL, SL, LL and TL. TLMC has a ratio, a location and a
        ''' combination below but no RatioCheck.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim CheckSLDeflection As RatioCheck
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim CheckLLDeflection As RatioCheck
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim CheckTLDeflection As RatioCheck

        ''' <summary>
        ''' Five cases (DL, SL, LL, TL, TLMC) each get a Double ratio here, an Integer location and
        ''' an Integer combination below, matched by suffix across the three groups.
        ''' </summary>
        Dim DLDeflectionRatio As Double
        Dim SLDeflectionRatio As Double
        Dim LLDeflectionRatio As Double
        Dim TLDeflectionRatio As Double
        Dim TLMCDeflectionRatio As Double
        Dim DLloc As Integer
        Dim SLloc As Integer
        Dim LLloc As Integer
        Dim TLloc As Integer
        Dim TLMCloc As Integer

        ''' <summary>
        ''' These are Integers, like LCC, LCT and the LCV fields above.
        ''' </summary>
        Dim LCdl As Integer
        Dim LCsl As Integer
        Dim LCll As Integer
        Dim LCtl As Integer
        Dim LCtlmc As Integer
    End Structure

End Namespace
