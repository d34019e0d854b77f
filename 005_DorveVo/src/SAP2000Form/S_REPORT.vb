' Declares two report structures: S_ReportCoverPage, with seven VARIANT_BOOL switches and a BSTR
' ReportTitle, and S_ReportBlankLine, with an alive flag and an Integer Number. Both use
' sequential COM-visible layout, so field order is the marshalled order.
Namespace SAP2000Form
<System.Runtime.InteropServices.ComVisible(vbTrue), _
 System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.sequential)> _
Public Structure S_ReportCoverPage
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public PrintMe As Boolean
    ''' <summary>
    ''' ProjectName, ClientName and CompanyName here are Boolean switches, not the BSTR text fields
    ''' of the same names in S_ProjectInfo.
    ''' </summary>
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public ProjectName As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public ClientName As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public CompanyName As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public ModelInfo As Boolean
    ''' <summary>
    ''' Square brackets escape the reserved word Date so it can serve as a field name; after a dot,
    ''' code can write it as .Date without brackets.
    ''' </summary>
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public [Date] As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public Graphic As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public ReportTitle As String
End Structure

''' <summary>
''' S_ReportBlankLine pairs an alive flag with an Integer Number; a new instance has alive False and
''' Number 0.
''' </summary>
<System.Runtime.InteropServices.ComVisible(vbTrue), _
 System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.sequential)> _
Public Structure S_ReportBlankLine
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public alive As Boolean
    Public Number As Integer
End Structure

End Namespace
