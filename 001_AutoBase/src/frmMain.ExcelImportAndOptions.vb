' Handlers on the main form for loading an Excel workbook and reacting to option changes. Button6
' has the user pick a workbook, opens it through Excel interop into the form-level fields xlApp
' and xlWorkBook, then calls Connection.LoadForce_ETABS9 and FillDataGridLoad and switches to the
' second tab. ChkV and NumRow only act when the shared AfterLoad flag is True.
Imports SAP2000v16
Imports System.Math
Imports System.IO
Imports Microsoft.Office.Interop.Excel
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Main Variables"
#End Region

#Region "Build model"

    Private Sub Button6_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Try
            OpenFileDialog1.Title = "باز کردن فایل اکسل"
            OpenFileDialog1.Filter = "ETABS Database files (*.xls;*.xlsx)|*.xls;*.xlsx|All files (*.*)|*.*"
            OpenFileDialog1.FilterIndex = 1
            OpenFileDialog1.FileName = "Choose a file"
            Dim myResult As DialogResult = OpenFileDialog1.ShowDialog()
            ' Cancel exits before any Excel instance is created.
            If myResult = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            ' xlApp and xlWorkBook are set before LoadForce_ETABS9 and FillDataGridLoad run.
            xlApp = New Application
            xlWorkBook = xlApp.Workbooks.Open(OpenFileDialog1.FileName)
            Connection.LoadForce_ETABS9()
            FillDataGridLoad()
            TabControl2.SelectedTab = TabControl2.TabPages(1)
        Catch ex As Exception
            MsgBox("مشکلی در فراخوانی فایل وجود دارد")
        End Try
    End Sub

#End Region
    Private Sub ChkV_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkV.CheckedChanged
        ' While AfterLoad is False, Connection.IsShearConsidered keeps its earlier value.
        If AfterLoad = True Then
            If ChkV.Checked = True Then
                Connection.IsShearConsidered = True
            Else
                Connection.IsShearConsidered = False
            End If
        End If
    End Sub
#Region "Other Controlles"
    Private Sub اعتبارسنجیToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles اعتبارسنجیToolStripMenuItem.Click
        Try
            ' A bare file name resolves against the current working directory. If the file is
            ' missing, the Catch shows a message.
            Process.Start("Verification.pdf")
        Catch ex As Exception
            MsgBox("راهنما موجود نیست")
        End Try
    End Sub
    Private Sub NumRow_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumRow.ValueChanged
        ' SetConnection runs first, then DrawBasePlate(False).
        If AfterLoad = True Then
            SetConnection()
            DrawBasePlate(False)
        End If
    End Sub

#End Region
End Class
