' On load, builds the shared section list, creates a fresh connection, fills default inputs,
' applies them through SetConnection and draws the base plate. Picking a column clears the
' stiffeners, opens the section dialog, then reapplies the connection and redraws.
Option Strict Off
Imports SAP2000v16
Imports System.math
Imports Microsoft.Office.Interop
Imports Microsoft.Win32

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must run before SetValuesOnlyAtFirstTime, which takes the default column section from
        ' this shared list.
        clsSharedParam.CreateSectionList()

        Connection = New clsConnection
        SetValuesOnlyAtFirstTime()
        SetConnection()
        DrawBasePlate(False)

        ' Set last, so BtnCol_Click does nothing until loading has finished.
        AfterLoad = True

    End Sub
    Private Sub BtnCol_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCol.Click
        If AfterLoad = False Then Exit Sub
        ' With guidelines present the user is warned first, and stiffeners are cleared only if the
        ' message box returns Ok.
        If Connection.Stiffners.GuideLines.NumberItem > 0 Then 'connection has been set , and guidelines has been set
            If MsgBox("سخت کننده ها پاک شد") = MsgBoxResult.Ok Then
                Connection.Stiffners.ClearStiffners()
                With New frmSection(False, False)
                    .ShowDialog()
                End With
            End If
        Else
            Connection.Stiffners.ClearStiffners()
            With New frmSection(False, False)
                .ShowDialog()
            End With
        End If
        ' Runs after the dialog closes, then redraws with True rather than the load-time False.
        SetConnection()
        DrawBasePlate(True)
    End Sub
    ''' <summary>
    ''' Called once from load, before SetConnection and the first draw.
    ''' </summary>
    Private Sub SetValuesOnlyAtFirstTime()
        Connection.ColSec = clsSharedParam.frmSection("IPB300")
        txtBX.Text = "500"
        txtBY.Text = "500"
        txttB.Text = "50"
        txteX.Text = "0"
        txteY.Text = "0"
        txtHcol.Text = "3300"
        txtBoltCover.Text = "50"
        txtBoltNX.Text = "3"
        txtBoltNY.Text = "3"
        txthBolt.Text = "500"

        cmbBoltDiam.Text = "20"

        txttS.Text = "10"
        txthS.Text = "200"

    End Sub
End Class
