' Follows the pattern of S_REFERENCELINE but with a single coordinate: an Integer CSys, a Double
' z, and the Visible and alive VARIANT_BOOL flags.
Namespace SAP2000Form
<System.Runtime.InteropServices.ComVisible(vbTrue), _
 System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.sequential)> _
Public Structure S_REFERENCEPLANE
    Public CSys As Integer
    Public z As Double
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public Visible As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public alive As Boolean
End Structure
End Namespace
