' Gathers four arrays of result records, the summary, ASD punch shear, ASD nominal load and LRFD
' nominal load, beside Done and NumberResponses; the arrays stay Nothing until allocated and are
' not sized from NumberResponses.
Namespace SAP2000Form
<System.Runtime.InteropServices.ComVisible(vbTrue), _
 System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.sequential)> _
Public Structure S_PunchAPICheck
    Public Done As Integer
    Public NumberResponses As Integer
    Public PunchAPICheckSummary() As S_PunchAPICheckSummary
    Public PunchAPIASDPunchShear() As S_PunchAPIASDPunchShear
    Public PunchAPIASDNominalLoad() As S_PunchAPIASDNominalLoad
    Public PunchAPILRFDNominalLoad() As S_PunchAPILRFDNominalLoad
End Structure
End Namespace
