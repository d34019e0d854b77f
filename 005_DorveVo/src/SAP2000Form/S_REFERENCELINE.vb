' Holds one reference line as an Integer CSys with x and y Doubles plus two VARIANT_BOOL flags,
' Visible and alive; a new instance has both flags False.
Namespace SAP2000Form
<System.Runtime.InteropServices.ComVisible(vbTrue), _
 System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.sequential)> _
Public Structure S_REFERENCELINE
    Public CSys As Integer
    Public x As Double
    Public y As Double
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public Visible As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public alive As Boolean
End Structure
End Namespace
