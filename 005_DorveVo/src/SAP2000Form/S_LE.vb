' Declares a COM-visible record holding Elt, Eccen, lnumber and a VariantBool alive flag.
Namespace SAP2000Form

    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure S_LE
        Dim Elt As Integer
        Dim Eccen As Double
        Dim lnumber As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
    End Structure

End Namespace
