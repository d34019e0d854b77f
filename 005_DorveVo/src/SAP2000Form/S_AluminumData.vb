' Gathers aluminum values for one line object as a COM-visible value type. These include
' weld-affected strengths, deflection limits in relative and absolute form, camber settings, and
' length, moment and allowable factors, many of which share name and type with fields in
' S_AluminumCheck. The object is referenced only by its Integer index.
Namespace SAP2000Form

    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure S_AluminumData
        Dim LineObjectID As Integer
        Dim optifact As Double
        Dim sdesign As Integer
        Dim IFT As Integer
        ''' <summary>
        ''' Near-weld state is two Integers here, one for each end. S_AluminumCheck instead carries
        ''' a single VariantBool NearWeldSection, and no conversion between the two is defined.
        ''' </summary>
        Dim StartNearWeld As Integer
        Dim EndNearWeld As Integer
        Dim NetAreaRatio As Double
        Dim Ftyw As Double
        Dim Ftuw As Double
        Dim Fcyw As Double
        Dim Fsyw As Double
        Dim Fsuw As Double
        Dim LoadedOnTop As Integer
        Dim ISUnbracedFreeEnd As Integer
        Dim RelativeDeflection As Integer
        Dim DLDeflectionLimit As Double
        Dim SLDeflectionLimit As Double
        Dim LLDeflectionLimit As Double
        Dim TLDeflectionLimit As Double
        Dim TLMCDeflectionLimit As Double
        ''' <summary>
        ''' The five Abs limits pair by suffix (DL, SL, LL, TL, TLMC) with the five limits above.
        ''' Both sets are stored side by side, and RelativeDeflection is an Integer, not a Boolean.
        ''' </summary>
        Dim DLDeflectionLimitAbs As Double
        Dim SLDeflectionLimitAbs As Double
        Dim LLDeflectionLimitAbs As Double
        Dim TLDeflectionLimitAbs As Double
        Dim TLMCDeflectionLimitAbs As Double
        Dim CalculateCamber As Integer
        Dim SpecifiedCamber As Double
        Dim llrf As Double
        Dim xkmajor As Double
        Dim xkminor As Double
        Dim xlmajor As Double
        Dim xlminor As Double
        Dim CMmajor As Double
        Dim CMminor As Double
        Dim CB As Double
        Dim K1C As Double
        Dim K2C As Double
        Dim K1B As Double
        Dim K2B As Double
        Dim KtSafetyFactor As Double
        Dim c1 As Double
        Dim c2 As Double
        Dim fy As Double
        Dim fc As Double
        Dim ft As Double
        Dim FBmajor As Double
        Dim FBminor As Double
        Dim FVmajor As Double
        Dim FVminor As Double
    End Structure

End Namespace
