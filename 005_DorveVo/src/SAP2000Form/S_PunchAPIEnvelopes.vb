' Holds one instance each of the four punch result records by value, plus Done and color Integers.
' Unlike S_PunchAPICheck, which keeps arrays of these records, each record is embedded here.
' Copying an envelope therefore copies their scalar fields, while any arrays inside them stay
' shared.
Namespace SAP2000Form
<System.Runtime.InteropServices.ComVisible(vbTrue), _
 System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.sequential)> _
Public Structure S_PunchAPIEnvelopes
    Public Done As Integer
    Public color As Integer

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.[Struct])> _
    Public PunchAPICheckSummary As S_PunchAPICheckSummary
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.[Struct])> _
    Public PunchAPIASDPunchShear As S_PunchAPIASDPunchShear
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.[Struct])> _
    Public PunchAPIASDNominalLoad As S_PunchAPIASDNominalLoad
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.[Struct])> _
    Public PunchAPILRFDNominalLoad As S_PunchAPILRFDNominalLoad
End Structure
End Namespace
