' Manages the stiffener and load inputs of the main form, keeping DataGrid1 in step with
' Connection.Stiffners.GuideLines.NumberItem, which must equal its row count, and filling
' DataGridLoads from Connection.Force after an Excel workbook is opened. Most input handlers first
' check their text and then, once AfterLoad is True, call SetConnection and often
' DrawBasePlate(False), so the connection and the drawing follow each edit. Before AfterLoad is
' True, no handler here calls SetConnection or DrawBasePlate. Button3 runs
' Connection.CheckLoadIsSpecial before SAPModelling.Generate, and Button2 shows frmMeshing while
' WriteDoc runs.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Stiffner"
    ''' <summary>
    ''' Checks txtStiffDist in three stages before adding a row: range against the edges and
    ''' MainGuideLines, a duplicate on the same axis, then the upper limit. Only the first failing
    ''' stage shows its message.
    ''' </summary>
    Private Sub btnAddStiff_Click(sender As Object, e As EventArgs) Handles btnAddStiff.Click
        Dim ParallelFlag As Boolean
        Dim Flag1 As Boolean
        Dim Flag4 As Boolean
        Dim Flag2 As Boolean = True
        Dim Flag3 As Boolean = True
        Dim StiffDistFromBaseEdge As Boolean = False

        ' Worked example for X-parallel with X(0)=50, X(1)=250 and Base.By=300: 0, 120 and 300
        ' pass, while 20 or 280 set StiffDistFromBaseEdge and are rejected by the range message.
        If txtStiffDist.Text <> "" Then
            If rdoParallelX.Checked = True Then
                ' The edge test uses exact equality of doubles, so 0 and the edge value itself
                ' count only when typed exactly.
                Flag1 = CDbl(txtStiffDist.Text) = 0 Or CDbl(txtStiffDist.Text) = Connection.Base.By
                Flag4 = CDbl(txtStiffDist.Text) >= Connection.Stiffners.MainGuideLines.X(0) And CDbl(txtStiffDist.Text) <= Connection.Stiffners.MainGuideLines.X(1)
                If (Flag1 Or Flag4) = False Then
                    StiffDistFromBaseEdge = True
                End If
            Else
                Flag1 = CDbl(txtStiffDist.Text) = 0 Or CDbl(txtStiffDist.Text) = Connection.Base.Bx
                Flag4 = CDbl(txtStiffDist.Text) >= Connection.Stiffners.MainGuideLines.Y(0) And CDbl(txtStiffDist.Text) <= Connection.Stiffners.MainGuideLines.Y(1)
                If (Flag1 Or Flag4) = False Then
                    StiffDistFromBaseEdge = True
                End If
            End If
        End If

        ' The loop walks rows 0 to NumberItem-1, so it relies on NumberItem matching the grid's
        ' row count. For rows added by this button, both sides are the same text, so "100" and
        ' "100.0" count as different.
        If txtStiffDist.Text <> "" Then
            For i = 0 To (Connection.Stiffners.GuideLines.NumberItem - 1)
                If DataGrid1.Rows(i).Cells(2).Value = txtStiffDist.Text Then
                    ' A match on value alone is not a duplicate; the axis letter in column 1 must
                    ' also agree with the selected radio button.
                    If rdoParallelX.Checked = True And DataGrid1.Rows(i).Cells(1).Value = "X" Then
                        Flag2 = False
                        Exit For
                    ElseIf rdoParallelY.Checked = True And DataGrid1.Rows(i).Cells(1).Value = "Y" Then
                        Flag2 = False
                        Exit For
                    End If
                End If
            Next
        End If

        ' The messages nest in the reverse order of the checks: the innermost Else reports a
        ' duplicate, the next one the upper limit, then the range, then empty text.
        If txtStiffDist.Text <> "" Then
            If StiffDistFromBaseEdge = False Then
                ' Only values that passed the range test reach here, so this rejects distances
                ' inside the MainGuideLines range that still exceed the edge value.
                If rdoParallelX.Checked = True And CDbl(txtStiffDist.Text) > Connection.Base.By Then
                    Flag3 = False
                End If
                If rdoParallelY.Checked = True And CDbl(txtStiffDist.Text) > Connection.Base.Bx Then
                    Flag3 = False
                End If
                If Flag3 = True Then
                    If Flag2 = True Then
                        ' NumberItem is raised before Rows.Add so that the new row's index is
                        ' NumberItem-1 in the lines below.
                        Connection.Stiffners.GuideLines.NumberItem += 1
                        DataGrid1.Rows.Add(1)
                        If rdoParallelX.Checked = True Then
                            DataGrid1.Rows(Connection.Stiffners.GuideLines.NumberItem - 1).Cells(1).Value = "X"
                        Else : DataGrid1.Rows(Connection.Stiffners.GuideLines.NumberItem - 1).Cells(1).Value = "Y"
                        End If
                        DataGrid1.Rows(Connection.Stiffners.GuideLines.NumberItem - 1).Cells(2).Value = txtStiffDist.Text
                        ' Column 0 holds a 1-based row number, rewritten for every row after each
                        ' change.
                        For i = 0 To (Connection.Stiffners.GuideLines.NumberItem - 1)
                            DataGrid1.Rows(i).Cells(0).Value = (i + 1).ToString
                        Next
                        btnDeleteStiff.Enabled = True
                    Else : MsgBox("تکراریست")
                    End If
                Else : MsgBox("استیفنر نباید خارج از کف ستون باشد")
                End If
            Else : MsgBox("فاصله در محدوده مجاز نیست")
            End If
        Else : MsgBox("فاصله ای را تعیین کنید")
        End If
        ' The drawing is refreshed even when validation failed, as long as loading is complete.
        If AfterLoad = True Then
            SetConnection()
            DrawBasePlate(False)
        End If
    End Sub

    ''' <summary>
    ''' Expects a selected row: when none is selected, nothing is removed.
    ''' </summary>
    Private Sub btnDeleteStiff_Click(sender As Object, e As EventArgs) Handles btnDeleteStiff.Click
        ' NumberItem is lowered before the row is removed, and the renumbering loop then uses the
        ' new count, which matches the remaining rows.
        If Connection.Stiffners.GuideLines.NumberItem > 0 Then
            If DataGrid1.SelectedRows.Count = 0 Then Exit Sub
            Connection.Stiffners.GuideLines.NumberItem -= 1
            ' Any selected row can be removed, so the numbers in column 0 of later rows shift down
            ' by one.
            DataGrid1.Rows.RemoveAt(DataGrid1.SelectedRows(0).Index)
            For i = 0 To (Connection.Stiffners.GuideLines.NumberItem - 1)
                DataGrid1.Rows(i).Cells(0).Value = (i + 1).ToString
            Next
            If Connection.Stiffners.GuideLines.NumberItem = 0 Then
                btnDeleteStiff.Enabled = False
            End If
        Else
            btnDeleteStiff.Enabled = False
        End If
        If AfterLoad = True Then
            SetConnection()
            DrawBasePlate(False)
        End If
    End Sub

    ''' <summary>
    ''' Non-numeric text is wiped rather than replaced with 0, so btnAddStiff_Click then takes its
    ''' empty-text branch.
    ''' </summary>
    Private Sub txtStiffDist_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStiffDist.TextChanged
        If IsNumeric(txtStiffDist.Text) = False Then
            txtStiffDist.Clear()
            txtStiffDist.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Adds the two X and the two Y values of MainGuideLines as stiffener rows, skipping any
    ''' already present on the same axis, and marks the added ones in GreenYellow.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Flag2, Flag3 As Boolean

        For i = 0 To 1
            Flag3 = True
            Flag2 = True
            For j = 0 To (Connection.Stiffners.GuideLines.NumberItem - 1)
                ' Here the comparison is numeric through CDbl, so a row holding "50.0" matches
                ' X(i)=50. For example, if X(0)=50 is already listed as "X" and X(1)=250 is not,
                ' only 250 is appended.
                If CDbl(DataGrid1.Rows(j).Cells(2).Value) = Connection.Stiffners.MainGuideLines.X(i) Then
                    If DataGrid1.Rows(j).Cells(1).Value = "X" Then
                        Flag3 = False
                        Exit For
                    End If
                End If
            Next
            If Flag3 = True Then
                Connection.Stiffners.GuideLines.NumberItem += 1
                DataGrid1.Rows.Add(1)
                DataGrid1.Rows(Connection.Stiffners.GuideLines.NumberItem - 1).Cells(1).Value = "X"
                ' The value is stored as a number, not text, unlike the rows typed by
                ' btnAddStiff_Click.
                DataGrid1.Rows(Connection.Stiffners.GuideLines.NumberItem - 1).Cells(2).Value = Connection.Stiffners.MainGuideLines.X(i)
                DataGrid1.Rows(Connection.Stiffners.GuideLines.NumberItem - 1).Cells(1).Style.BackColor = Color.GreenYellow
                DataGrid1.Rows(Connection.Stiffners.GuideLines.NumberItem - 1).Cells(2).Style.BackColor = Color.GreenYellow
                For j = 0 To (Connection.Stiffners.GuideLines.NumberItem - 1)
                    DataGrid1.Rows(j).Cells(0).Value = (j + 1).ToString
                Next
                btnDeleteStiff.Enabled = True
            End If
        Next

        ' The same pass repeated for the Y main guide lines, matched only against rows marked "Y".
        For i = 0 To 1
            Flag3 = True
            Flag2 = True
            For j = 0 To (Connection.Stiffners.GuideLines.NumberItem - 1)
                If CDbl(DataGrid1.Rows(j).Cells(2).Value) = Connection.Stiffners.MainGuideLines.Y(i) Then
                    If DataGrid1.Rows(j).Cells(1).Value = "Y" Then
                        Flag3 = False
                        Exit For
                    End If
                End If
            Next
            If Flag3 = True Then
                Connection.Stiffners.GuideLines.NumberItem += 1
                DataGrid1.Rows.Add(1)
                DataGrid1.Rows(Connection.Stiffners.GuideLines.NumberItem - 1).Cells(1).Value = "Y"
                DataGrid1.Rows(Connection.Stiffners.GuideLines.NumberItem - 1).Cells(2).Value = Connection.Stiffners.MainGuideLines.Y(i)
                DataGrid1.Rows(Connection.Stiffners.GuideLines.NumberItem - 1).Cells(1).Style.BackColor = Color.GreenYellow
                DataGrid1.Rows(Connection.Stiffners.GuideLines.NumberItem - 1).Cells(2).Style.BackColor = Color.GreenYellow
                For j = 0 To (Connection.Stiffners.GuideLines.NumberItem - 1)
                    DataGrid1.Rows(j).Cells(0).Value = (j + 1).ToString
                Next
                btnDeleteStiff.Enabled = True
            End If
        Next
        If AfterLoad = True Then
            SetConnection()
            DrawBasePlate(False)
        End If
    End Sub

    ''' <summary>
    ''' Before loading finishes, nothing is checked. Afterwards, non-numeric text becomes 0, which
    ''' raises this handler again, and the model and drawing are refreshed.
    ''' </summary>
    Private Sub txttS_TextChanged(sender As Object, e As EventArgs) Handles txttS.TextChanged
        If AfterLoad = True Then
            If IsNumeric(txttS.Text) = False Then
                txttS.Text = 0
                txttS.Focus()
            End If
            SetConnection()
            DrawBasePlate(False)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as txttS: checked only after loading, non-numeric text reset to "0", then the
    ''' model and drawing are refreshed.
    ''' </summary>
    Private Sub txthS_TextChanged(sender As Object, e As EventArgs) Handles txthS.TextChanged
        If AfterLoad = True Then
            If IsNumeric(txthS.Text) = False Then
                txthS.Text = "0"
                txthS.Focus()
            End If
            SetConnection()
            DrawBasePlate(False)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Choosing Cancel exits before Excel is started. Any exception while opening the workbook,
    ''' loading forces or filling the grid shows one message, and the tab moves to the second page
    ''' only when every step succeeds.
    ''' </summary>
    Private Sub btnSAPLoading_Click(sender As Object, e As EventArgs) Handles btnSAPLoading.Click
        Try
            OpenFileDialog1.Title = "باز کردن فایل اکسل"
            OpenFileDialog1.Filter = "SAP Database files (*.xls;*.xlsx)|*.xls;*.xlsx|All files (*.*)|*.*"
            OpenFileDialog1.FilterIndex = 1
            OpenFileDialog1.FileName = "Choose a file"
            Dim Result As System.Windows.Forms.DialogResult = OpenFileDialog1.ShowDialog()
            If Result = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            ' xlApp and xlWorkBook are form-level fields, assigned here before
            ' Connection.LoadForce_SAP2000 is called.
            xlApp = New Microsoft.Office.Interop.Excel.Application
            xlWorkBook = xlApp.Workbooks.Open(OpenFileDialog1.FileName)
            Connection.LoadForce_SAP2000()
            FillDataGridLoad()
            TabControl2.SelectedTab = TabControl2.TabPages(1)
        Catch ex As Exception
            MsgBox("مشکلی در فراخوانی فایل وجود دارد")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds DataGridLoads from Connection.Force, one row per item up to NumberItems. Column 3
    ''' is left empty.
    ''' </summary>
    Private Sub FillDataGridLoad()
        DataGridLoads.Rows.Clear()
        For i = 0 To (Connection.Force.NumberItems - 1)
            DataGridLoads.Rows.Add(1)
            DataGridLoads.Rows(i).Cells(0).Value = (i + 1).ToString
            DataGridLoads.Rows(i).Cells(1).Value = Connection.Force.JointName(i)
            DataGridLoads.Rows(i).Cells(2).Value = Connection.Force.CmbName(i)
            ' Format then CDbl rounds to one decimal, for example 12.34 becomes 12.3 and -5.06
            ' becomes -5.1.
            DataGridLoads.Rows(i).Cells(4).Value = CDbl(Format(Connection.Force.P(i), "###0.0"))
            DataGridLoads.Rows(i).Cells(5).Value = CDbl(Format(Connection.Force.M1(i), "###0.0"))
            DataGridLoads.Rows(i).Cells(6).Value = CDbl(Format(Connection.Force.M2(i), "###0.0"))
            DataGridLoads.Rows(i).Cells(7).Value = CDbl(Format(Connection.Force.V1(i), "###0.0"))
            DataGridLoads.Rows(i).Cells(8).Value = CDbl(Format(Connection.Force.V2(i), "###0.0"))
        Next
    End Sub

    ''' <summary>
    ''' The numeric check runs even before loading, so empty or invalid text becomes "0". Setting
    ''' Text re-enters this handler, which then passes the check and refreshes.
    ''' </summary>
    Private Sub txtP_TextChanged(sender As Object, e As EventArgs) Handles txtP.TextChanged
        If IsNumeric(txtP.Text) = False Then
            txtP.Text = "0"
            txtP.Focus()
        End If
        If AfterLoad = True Then
            If txtP.Text = "" Then txtP.Text = 0
            SetConnection()
            DrawBasePlate(False)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as txtP, applied to txtM1.
    ''' </summary>
    Private Sub txtM1_TextChanged(sender As Object, e As EventArgs) Handles txtM1.TextChanged
        If IsNumeric(txtM1.Text) = False Then
            txtM1.Text = "0"
            txtM1.Focus()
        End If
        If AfterLoad = True Then
            If txtM1.Text = "" Then txtM1.Text = 0
            SetConnection()
            DrawBasePlate(False)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as txtP, applied to txtM2.
    ''' </summary>
    Private Sub txtM2_TextChanged(sender As Object, e As EventArgs) Handles txtM2.TextChanged
        If IsNumeric(txtM2.Text) = False Then
            txtM2.Text = "0"
            txtM2.Focus()
        End If
        If AfterLoad = True Then
            If txtM2.Text = "" Then txtM2.Text = 0
            SetConnection()
            DrawBasePlate(False)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as txtP, applied to txtV1.
    ''' </summary>
    Private Sub txtV1_TextChanged(sender As Object, e As EventArgs) Handles txtV1.TextChanged
        If IsNumeric(txtV1.Text) = False Then
            txtV1.Text = "0"
            txtV1.Focus()
        End If
        If AfterLoad = True Then
            If txtV1.Text = "" Then txtV1.Text = 0
            SetConnection()
            DrawBasePlate(False)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as txtP, applied to txtV2.
    ''' </summary>
    Private Sub txtV2_TextChanged(sender As Object, e As EventArgs) Handles txtV2.TextChanged
        If IsNumeric(txtV2.Text) = False Then
            txtV2.Text = "0"
            txtV2.Focus()
        End If
        If AfterLoad = True Then
            If txtV2.Text = "" Then txtV2.Text = 0
            SetConnection()
            DrawBasePlate(False)
        End If
    End Sub

    ''' <summary>
    ''' An empty combination name is replaced with "COMBO1" before the connection is updated. The
    ''' drawing is not refreshed.
    ''' </summary>
    Private Sub txtCombo_TextChanged(sender As Object, e As EventArgs) Handles txtCombo.TextChanged
        If AfterLoad = True Then
            If txtCombo.Text = "" Then txtCombo.Text = "COMBO1"
            SetConnection()
        End If
    End Sub

    ''' <summary>
    ''' Changes the connection only and does not redraw the plate.
    ''' </summary>
    Private Sub chkSpecial_CheckedChanged(sender As Object, e As EventArgs) Handles chkSpecial.CheckedChanged
        If AfterLoad = True Then SetConnection()
    End Sub

    Private Sub Label19_Click(sender As Object, e As EventArgs) Handles Label19.Click
    End Sub

    ''' <summary>
    ''' Same pattern as txtP, applied to txtFy.
    ''' </summary>
    Private Sub txtFy_TextChanged(sender As Object, e As EventArgs) Handles txtFy.TextChanged
        If IsNumeric(txtFy.Text) = False Then
            txtFy.Text = "0"
            txtFy.Focus()
        End If
        If AfterLoad = True Then
            If txtFy.Text = "" Then txtFy.Text = 0
            SetConnection()
            DrawBasePlate(False)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as txtP, applied to txtFu.
    ''' </summary>
    Private Sub txtFu_TextChanged(sender As Object, e As EventArgs) Handles txtFu.TextChanged
        If IsNumeric(txtFu.Text) = False Then
            txtFu.Text = "0"
            txtFu.Focus()
        End If
        If AfterLoad = True Then
            If txtFu.Text = "" Then txtFu.Text = 0
            SetConnection()
            DrawBasePlate(False)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as txtP, applied to txtfc.
    ''' </summary>
    Private Sub txtfc_TextChanged(sender As Object, e As EventArgs) Handles txtfc.TextChanged
        If IsNumeric(txtfc.Text) = False Then
            txtfc.Text = "0"
            txtfc.Focus()
        End If
        If AfterLoad = True Then
            If txtfc.Text = "" Then txtfc.Text = 0
            SetConnection()
            DrawBasePlate(False)
        End If
    End Sub

    ''' <summary>
    ''' Changes the connection only and does not redraw the plate.
    ''' </summary>
    Private Sub rdoASD_CheckedChanged(sender As Object, e As EventArgs) Handles rdoASD.CheckedChanged
        If AfterLoad = True Then SetConnection()
    End Sub

    ''' <summary>
    ''' Changes the connection only and does not redraw the plate.
    ''' </summary>
    Private Sub rdoLRFD_CheckedChanged(sender As Object, e As EventArgs) Handles rdoLRFD.CheckedChanged
        If AfterLoad = True Then SetConnection()
    End Sub

    ''' <summary>
    ''' CheckLoadIsSpecial runs before Generate, with no AfterLoad check, so it uses whatever state
    ''' Connection holds at the time of the click.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Connection.CheckLoadIsSpecial()
        Connection.SAPModelling.Generate()
    End Sub

    ''' <summary>
    ''' Like txttS, but it only updates the connection and does not redraw.
    ''' </summary>
    Private Sub txttB_TextChanged(sender As Object, e As EventArgs) Handles txttB.TextChanged
        If AfterLoad = True Then
            If IsNumeric(txttB.Text) = False Then
                txttB.Text = 0
                txttB.Focus()
            End If
            SetConnection()
        End If
    End Sub

    ''' <summary>
    ''' Sets IsAutoForce directly without calling SetConnection.
    ''' </summary>
    Private Sub rdoHandy_CheckedChanged(sender As Object, e As EventArgs) Handles rdoHandy.CheckedChanged
        If AfterLoad = True Then Connection.IsAutoForce = False
    End Sub

    ''' <summary>
    ''' Sets IsAutoForce directly without calling SetConnection.
    ''' </summary>
    Private Sub rdoAuto_CheckedChanged(sender As Object, e As EventArgs) Handles rdoAuto.CheckedChanged
        If AfterLoad = True Then Connection.IsAutoForce = True
    End Sub

    ''' <summary>
    ''' Checked only after loading; non-numeric text becomes 0, then only the connection is updated.
    ''' </summary>
    Private Sub txtHcol_TextChanged(sender As Object, e As EventArgs) Handles txtHcol.TextChanged
        If AfterLoad = True Then
            If IsNumeric(txtHcol.Text) = False Then
                txtHcol.Text = 0
                txtHcol.Focus()
            End If
            SetConnection()
        End If
    End Sub

    ''' <summary>
    ''' Picking a list item updates the connection.
    ''' </summary>
    Private Sub cmbBoltDiam_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbBoltDiam.SelectedIndexChanged
        If AfterLoad = True Then SetConnection()
    End Sub

    ''' <summary>
    ''' Typed diameters go through the same check as other text boxes, with non-numeric text reset
    ''' to 0 once loading is done.
    ''' </summary>
    Private Sub cmbBoltDiam_TextChanged(sender As Object, e As EventArgs) Handles cmbBoltDiam.TextChanged
        If AfterLoad = True Then
            If IsNumeric(cmbBoltDiam.Text) = False Then
                cmbBoltDiam.Text = 0
                cmbBoltDiam.Focus()
            End If
            SetConnection()
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' frm starts as Nothing so that the Catch block can tell whether the form was created
        ' before the failure.
        Dim frm As frmMeshing = Nothing
        Try
            ' frmMeshing is shown while the report is written and closed once WriteDoc returns or fails.
            ' Any exception from WriteDoc is reported with the same Word-related message.
            frm = New frmMeshing(4)
            frm.Show()
            WriteDoc()
            frm.Close()
        Catch ex As Exception
            If frm IsNot Nothing Then frm.Close()
            MsgBox("لطفا ماکروسافت ورد را نصب کنید")
        End Try
    End Sub
End Class
