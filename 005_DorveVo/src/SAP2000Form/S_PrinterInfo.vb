' Carries three printer flags marshalled as 16-bit VARIANT_BOOL and an Integer LinesPerPage, in
' sequential COM-visible layout; a new instance holds False for every flag and 0 for LinesPerPage.
Namespace SAP2000Form
<System.Runtime.InteropServices.ComVisible(vbTrue), _
 System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.sequential)> _
Public Structure S_PrinterInfo
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public NoEject As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public ColorPrinter As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public DefaultLinesPerPage As Boolean
    Public LinesPerPage As Integer
End Structure
End Namespace
