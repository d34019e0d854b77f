Namespace SAP2000Form
''' <summary>
''' Sequential layout and COM visibility expose this record to COM clients, so the order and types
''' of these fields fix its unmanaged shape.
''' </summary>
<System.Runtime.InteropServices.ComVisible(vbTrue), _
 System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.sequential)> _
Public Structure S_PunchAPICheckSummary
    Public Done As Integer
    ''' <summary>
    ''' Crosses to COM as a two-byte VARIANT_BOOL, where True is -1.
    ''' </summary>
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public Fail As Boolean
    Public ratio As Double
    ''' <summary>
    ''' Crosses to COM as a BSTR string.
    ''' </summary>
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public LEQ As String
    Public Combo As Integer
    Public chord As Integer
    Public Brace As Integer
    Public Warning As Integer
    Public Failure As Integer
End Structure
End Namespace
