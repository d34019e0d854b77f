' Wraps a single BSTR field, SectionPropFile, in a COM-visible sequential structure; it stays
' Nothing until assigned.
Namespace SAP2000Form
<System.Runtime.InteropServices.ComVisible(vbTrue), _
 System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.sequential)> _
Public Structure S_ProjectEnvironment
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public SectionPropFile As String
End Structure
End Namespace
