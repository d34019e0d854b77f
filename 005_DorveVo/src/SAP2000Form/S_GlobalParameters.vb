' Bundles the five settings groups S_Previous, S_PrinterInfo, S_ProjectEnvironment, S_ProjectInfo
' and S_ProjectStartUp into one COM-visible, sequentially laid out value type, so assigning it
' copies every nested group while their arrays stay shared references.
Namespace SAP2000Form
<System.Runtime.InteropServices.ComVisible(vbTrue), _
 System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.sequential)> _
Public Structure S_GlobalParameters
    'GlobalParameters.Previous---------------------------------
    Public Previous As S_Previous

    'GlobalParameters.PrinterInfo------------------------------
    Public PrinterInfo As S_PrinterInfo

    'GlobalParameters.ProjectEnvironment------------------------------
    Public ProjectEnvironment As S_ProjectEnvironment

    'GlobalParameters.ProjectInfo
    Public ProjectInfo As S_ProjectInfo

    'GlobalParameters.ProjectStartUp------------------------------
    Public ProjectStartUp As S_ProjectStartUp
End Structure
End Namespace
