' Describes one point object for the punching check: its Integer ID, a DontDoPunchingCheck flag,
' and numberLines beside an S_PunchAPILineObject array that stays Nothing until allocated.
Namespace SAP2000Form
<System.Runtime.InteropServices.ComVisible(vbTrue), _
 System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.sequential)> _
Public Structure S_PunchAPIData
    Public PointObjectID As Integer
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public DontDoPunchingCheck As Boolean

    Public numberLines As Integer
    Public LineObj() As S_PunchAPILineObject
End Structure
End Namespace
