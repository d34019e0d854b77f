' Stand-in for the SAP2000 v16 .NET API (namespace SAP2000v16): only the members that 001_AutoBase
' and 003_sapRunner call. The host program is not present; this keeps its model in memory.
Public Enum eUnits
    kip_in_F = 3
    kN_m_C = 6
    N_mm_C = 9
End Enum

Public Enum eMatType
    MATERIAL_STEEL = 1
End Enum

Public Enum eItemType
    [Object] = 0
    SelectedObjects = 2
End Enum

Public Enum eItemTypeElm
    ObjectElm = 0
End Enum

Public Enum eLoadPatternType
    LTYPE_DEAD = 1
End Enum

Public Class SapObject
    Public ReadOnly Property SapModel As New cSapModel

    Public Function ApplicationStart(Optional Units As eUnits = eUnits.kip_in_F, Optional Visible As Boolean = True, Optional FileName As String = "") As Integer
        SapModel.InitializeNewModel(Units)
        If FileName <> "" Then Return SapModel.File.OpenFile(FileName)
        Return 0
    End Function

    Public Function ApplicationExit(FileSave As Boolean) As Integer
        Return 0
    End Function

    Public Function Hide() As Integer
        Return 0
    End Function

    Public Function Unhide() As Integer
        Return 0
    End Function
End Class
