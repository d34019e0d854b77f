' Pairs two BSTR strings, Item and data, as one element of S_ProjectInfo.UserInfo; both stay
' Nothing until assigned.
Namespace SAP2000Form
<System.Runtime.InteropServices.ComVisible(vbTrue), _
 System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.sequential)> _
Public Structure S_ProjectInfoByUser
   <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
   Public Item As String
   <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
   Public data As String
End Structure
End Namespace
