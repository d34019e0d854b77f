' Holds two 32-bit Integer values, Units and GlobalUp, both 0 in a new instance.
Namespace SAP2000Form
<System.Runtime.InteropServices.ComVisible(vbTrue), _
 System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.sequential)> _
Public Structure S_ProjectStartUp
    Public Units As Integer
    Public GlobalUp As Integer
End Structure
End Namespace
