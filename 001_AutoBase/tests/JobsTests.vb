Imports Auto_Base
Imports Xunit

''' <summary>The jobs of the main window, through its own controls.</summary>
Public Class JobsTests
    ''' <summary>
    ''' Closed entries read "type:caption:text", so the text is the last part and the tests match it
    ''' with EndsWith; with nothing closed yet this gives "".
    ''' </summary>
    Private Shared Function LastMessage() As String
        Return If(Ui.Closed.Count = 0, "", Ui.Closed(Ui.Closed.Count - 1))
    End Function

    <Fact>
    Public Sub LicenceDialogRefusesWrongSerialAndActivationCode()
        Ui.Run(Sub()
                   ' The dialog is shown modeless, so only the message boxes it raises are modal;
                   ' Ui's timer closes each one while PerformClick is still waiting, and records
                   ' it before the assertions read it.
                   Dim s As New frmSerial
                   s.Show()
                   s.txtSerial.Text = "1234"
                   s.cmdNext.PerformClick()
                   ' "1234" is refused and the dialog stays on step 1, while "00000005" is
                   ' accepted and moves it to step 2 with a request code of five four-digit
                   ' groups.
                   Assert.Equal(1, s.CurStep)
                   Assert.EndsWith("Invalid Serial", LastMessage())
                   s.txtSerial.Text = "00000005"
                   s.cmdNext.PerformClick()
                   Assert.Equal(2, s.CurStep)
                   Assert.Matches("^\d{4}-\d{4}-\d{4}-\d{4}-\d{4}$", s.txtReqCode.Text)
                   s.txtActCode.Text = "0000-0000-0000-0000-0000"
                   s.cmdNext.PerformClick()
                   ' An all-zero activation code is refused, so the step stays at 2.
                   Assert.Equal(2, s.CurStep)
                   Assert.EndsWith("Invalid Activation Code", LastMessage())
                   s.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub PlateAndBoltInputsRedrawAndResetNonNumbers()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.Main()
                   f.txtBX.Text = "600"
                   ' Changing the width text updates the model and redraws the plot at once,
                   ' through the box's own change handling.
                   Assert.Equal(600, f.Connection.Base.Bx)
                   Assert.Equal(600, f.MyZed.GraphPane.XAxis.Scale.Max)
                   f.txtBoltNX.Text = "abc"
                   ' A non-number in the bolt-count box is put back to "3".
                   Assert.Equal("3", f.txtBoltNX.Text)
                   f.txtBX.Text = "500"
                   ' A later width change recomputes the bolt coordinates too, so bolt 4 of the
                   ' first list ends up at X=450 for a 500 width.
                   Assert.Equal(450, f.Connection.Bolts.Coord.List(0)(4).X)
               End Sub)
    End Sub

    <Fact>
    Public Sub SectionDialogChangesColumnAndButton()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.Main()
                   For Each name As String In {"2IPE300", "IPB300"}
                       ' While the section list is still empty the callback returns True without
                       ' acting, so Ui does not cancel the dialog and offers it again on its next
                       ' tick.
                       Ui.Answer = Function(dlg)
                                       Dim sec = TryCast(dlg, frmSection)
                                       If sec Is Nothing Then Return False
                                       If sec.ComboBox1.Items.Count = 0 Then Return True
                                       sec.ComboBox1.SelectedItem = name
                                       sec.btnOk.PerformClick()
                                       Return True
                                   End Function
                       ' PerformClick returns only after the callback has chosen the section and
                       ' pressed OK on the modal dialog.
                       f.BtnCol.PerformClick()
                       Assert.Equal(name, f.BtnCol.Text)
                   Next
                   Assert.Equal(Sectype.I, f.Connection.ColSec.type)
                   Assert.Equal(3, f.Connection.ColPointLists.List.Length)
               End Sub)
    End Sub

    <Fact>
    Public Sub ColumnPositionButtonsMoveColumnToTheEdge()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.Main()
                   ' The right button sets eX to 100, left-bottom sets eX and ey to -100, and the
                   ' centre button puts eX back to 0.
                   f.btnR.PerformClick()
                   Assert.Equal(100, f.Connection.Base.eX)
                   f.btnLBot.PerformClick()
                   Assert.Equal(-100, f.Connection.Base.eX)
                   Assert.Equal(-100, f.Connection.Base.ey)
                   f.btnC.PerformClick()
                   Assert.Equal(0, f.Connection.Base.eX)
               End Sub)
    End Sub

    <Fact>
    Public Sub StiffenersMainAxesAddAndDelete()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.Main()
                   ' Ui.Main always hands back the same shown frmMain, so stiffeners left by an
                   ' earlier test are cleared first.
                   f.Connection.Stiffners.ClearStiffners()
                   ' Button1 lays the main axes down as four guide lines.
                   f.Button1.PerformClick()
                   Assert.Equal(4, f.Connection.Stiffners.GuideLines.NumberItem)
                   f.rdoParallelX.Checked = True
                   f.txtStiffDist.Text = "250"
                   f.btnAddStiff.PerformClick()
                   Assert.Equal(5, f.Connection.Stiffners.GuideLines.NumberItem)
                   ' Adding the same X-parallel line at 250 a second time is refused with a
                   ' message, and the count stays at 5.
                   f.btnAddStiff.PerformClick()
                   Assert.Equal(5, f.Connection.Stiffners.GuideLines.NumberItem)
                   Assert.EndsWith("تکراریست", LastMessage())
                   Assert.Equal(3, f.Connection.Stiffners.GuideLines.XNumber)
                   ' Row 4 is the fifth guide line, the one added at 250; deleting it brings the
                   ' count back to 4 and the X-parallel count from 3 to 2.
                   f.DataGrid1.Rows(4).Selected = True
                   f.btnDeleteStiff.PerformClick()
                   Assert.Equal(4, f.Connection.Stiffners.GuideLines.NumberItem)
                   Assert.Equal(2, f.Connection.Stiffners.GuideLines.XNumber)
               End Sub)
    End Sub

    <Fact>
    Public Sub DeletingWithNoStiffenerSelectedKeepsTheRows()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.Main()
                   f.Connection.Stiffners.ClearStiffners()
                   f.Button1.PerformClick()
                   ' With nothing selected, delete must leave all four lines in both the model and
                   ' the grid.
                   f.DataGrid1.ClearSelection()
                   f.btnDeleteStiff.PerformClick()
                   Assert.Equal(4, f.Connection.Stiffners.GuideLines.NumberItem)
                   Assert.Equal(4, f.DataGrid1.Rows.Count)
                   ' Clearing again leaves the shared form without stiffeners for later tests.
                   f.Connection.Stiffners.ClearStiffners()
               End Sub)
    End Sub

    <Fact>
    Public Sub ManualLoadsGoToTheHandForce()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.Main()
                   f.txtP.Text = "500"
                   ' A non-number moment is put back to "0" while P stays set.
                   f.txtM1.Text = "x"
                   Assert.Equal("0", f.txtM1.Text)
                   ' The typed 500 is stored in the hand-entered force as -500, and its first
                   ' combination is named "1-COMBO1-".
                   Assert.Equal(-500, f.Connection.Force_Handy.P(0))
                   Assert.Equal("1-COMBO1-", f.Connection.Force_Handy.CmbGenerateName(0))
               End Sub)
    End Sub

    <Fact>
    Public Sub MenusSwitchTabsOpenHelpAndAbout()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.Main()
                   ' The first two menu items switch TabControl1 to pages 2 and 3.
                   f.تحلیلخطاهاToolStripMenuItem.PerformClick()
                   Assert.Equal(2, f.TabControl1.SelectedIndex)
                   f.تحلیلتنشفشاریبتنToolStripMenuItem.PerformClick()
                   Assert.Equal(3, f.TabControl1.SelectedIndex)
                   f.TabControl1.SelectedIndex = 0
                   f.یادداشتهایفنیToolStripMenuItem1.PerformClick()
                   ' The technical-notes item only shows a message box, which Ui closes and
                   ' records.
                   Assert.EndsWith("یادداشت های فنی موجود نیست", LastMessage())
                   f.دربارهنرمافزارToolStripMenuItem1.PerformClick()
                   ' The About window is modeless, so Ui's timer leaves it open; it is found among
                   ' the open forms and closed here.
                   Dim about = Application.OpenForms.OfType(Of About).Single()
                   Assert.True(about.Visible)
                   about.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub SecondBoltRowIsInsetByOnePointThreeCovers()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.Main()
                   ' Two bolt rows double the count from 8 to 16; bolt 8, the first of the added
                   ' row, sits at X=65.
                   f.NumRow.Value = 2
                   Assert.Equal(16, f.Connection.Bolts.Number)
                   Assert.Equal(65, f.Connection.Bolts.Coord.List(0)(8).X)
                   ' Going back to one row restores the shared form's default of 8 bolts.
                   f.NumRow.Value = 1
                   Assert.Equal(8, f.Connection.Bolts.Number)
               End Sub)
    End Sub

    <Fact>
    Public Sub StiffenerOutsideTheMainAxesIsRefused()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.Main()
                   f.Connection.Stiffners.ClearStiffners()
                   f.rdoParallelX.Checked = True
                   ' At 50 the line is refused as out of range and nothing is added, while 500 is
                   ' accepted.
                   f.txtStiffDist.Text = "50"
                   f.btnAddStiff.PerformClick()
                   Assert.Equal(0, f.Connection.Stiffners.GuideLines.NumberItem)
                   Assert.EndsWith("فاصله در محدوده مجاز نیست", LastMessage())
                   f.txtStiffDist.Text = "500"
                   f.btnAddStiff.PerformClick()
                   Assert.Equal(1, f.Connection.Stiffners.GuideLines.NumberItem)
                   f.Connection.Stiffners.ClearStiffners()
               End Sub)
    End Sub

    <Fact>
    Public Sub LifeAnswersForTheTimeItIsGiven()
        ' Needs no window, so it runs outside Ui.Run: Life(0) is true and Life(5) is false.
        Assert.True(New clsSharedParam().Life(0))
        Assert.False(New clsSharedParam().Life(5))
    End Sub

    <Fact>
    Public Sub ClearingTheGapOfADoubleSectionRaisesNoError()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.Main()
                   Dim widths As New List(Of String)
                   Dim err As Exception = Nothing
                   Ui.Answer = Function(dlg)
                                   Dim sec = TryCast(dlg, frmSection)
                                   If sec Is Nothing Then Return False
                                   ' Returning True while the list is still empty keeps Ui from
                                   ' cancelling the dialog before it is filled.
                                   If sec.ComboBox1.Items.Count = 0 Then Return True
                                   sec.ComboBox1.SelectedItem = "2IPE300"
                                   widths.Add(sec.txtB.Text)
                                   ' The gap box gets and loses the focus as a tab into it and out of it raises them.
                                   Dim focus = Sub(name As String) GetType(Control).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(sec.txte, {EventArgs.Empty})
                                   ' This runs inside Ui's timer callback, so an exception would
                                   ' never reach the test body; it is kept in err and asserted
                                   ' after the click returns.
                                   Try
                                       ' An empty gap must not throw, and a gap of 30 must then
                                       ' widen the section.
                                       For Each gap As String In {"", "30"}
                                           focus("OnEnter")
                                           sec.txte.Text = gap
                                           focus("OnLeave")
                                       Next
                                   Catch ex As Exception
                                       err = ex
                                   End Try
                                   widths.Add(sec.txtB.Text)
                                   ' Cancelling leaves the column as it was, and returning True
                                   ' stops Ui from closing the dialog a second time.
                                   sec.DialogResult = DialogResult.Cancel
                                   Return True
                               End Function
                   f.BtnCol.PerformClick()
                   Assert.Null(err)
                   ' The width is read before and after the gaps, so a 30 gap must add exactly 30
                   ' to it.
                   Assert.Equal(CDbl(widths(0)) + 30, CDbl(widths(1)))
               End Sub)
    End Sub
End Class
