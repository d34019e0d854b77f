' Holds thirteen descriptive text fields, each marshalled as a BSTR, followed by an Integer count
' and an array of S_ProjectInfoByUser item/data string pairs. The fields are public and
' unvalidated. A new instance has every string Nothing, the count 0 and the array Nothing.
Namespace SAP2000Form
<System.Runtime.InteropServices.ComVisible(vbTrue), _
 System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.sequential)> _
Public Structure S_ProjectInfo
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public CompanyName As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public ClientName As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public ProjectName As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public ProjectNumber As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public ModelName As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public ModelDescription As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public RevisionNumber As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public FrameType As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public EngineerName As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public CheckerName As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public SupervisorName As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public IssueCode As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public designcode As String
    ''' <summary>
    ''' NumberUserInfos is kept separately from UserInfo, so assigning or resizing one does not
    ''' change the other. Code that reads UserInfo up to this count must keep both in step, or an
    ''' index past the array bound throws IndexOutOfRangeException.
    ''' </summary>
    Public NumberUserInfos As Integer
    ''' <summary>
    ''' This is an array of structures holding two BSTRs each. Copying S_ProjectInfo copies only
    ''' this array reference, so both copies share the same entries.
    ''' </summary>
    Public UserInfo() As S_ProjectInfoByUser
End Structure
End Namespace
