Imports System.Reflection
Imports Auto_Base
Imports Xunit

''' <summary>The three load-import buttons, each given a small workbook laid out for it.</summary>
Public Class ImportTests
    ''' <summary>
    ''' Flags for reaching the non-public instance members of FileDialog and Button that the helper
    ''' below drives by reflection.
    ''' </summary>
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>Clicks the button (some are hidden on the form) and picks the file in its open dialog.</summary>
    Private Shared Sub Import(ByVal f As frmMain, ByVal button As Button, ByVal file As String)
        ' The workbooks are looked up in a data folder under the test assembly's own directory, so
        ' they must be copied there with the build.
        Dim path As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", file)
        ' Ui's timer calls this with each visible modal window; a dialog whose caption is not the
        ' open dialog's title gets False and falls through to Ui's default handling, while
        ' returning True after clicking open keeps Ui from also cancelling it.
        Ui.Answer = Function(dlg)
                        If dlg.Text <> f.OpenFileDialog1.Title Then Return False
                        ' Typing the path into the dialog's private file-name box and clicking its
                        ' private open button is what a user picking the file would do.
                        CType(GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(f.OpenFileDialog1), ComboBox).Text = path
                        CType(GetType(FileDialog).GetField("openSaveButton", Hidden).GetValue(f.OpenFileDialog1), Button).PerformClick()
                        Return True
                    End Function
        ' The open dialog starts in the desktop folder, which the test run's own home folder lacks.
        IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        ' Starting on tab 0 lets the tests tell a successful import (tab 1 selected) from a
        ' refused one (tab 0 kept).
        f.TabControl2.SelectedIndex = 0
        ' Calls the protected OnClick directly, because PerformClick does nothing on a button that
        ' cannot be selected, such as a hidden one.
        GetType(Button).GetMethod("OnClick", Hidden).Invoke(button, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' An empty cell joins as nothing, which is why expected rows such as "1 1 COMB1  480.3" carry
    ''' a double space where cell 3 is blank.
    ''' </summary>
    Private Shared Function Row(ByVal f As frmMain, ByVal i As Integer) As String
        Return String.Join(" ", f.DataGridLoads.Rows(i).Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value)))
    End Function

    <Fact>
    Public Sub Sap2000WorkbookFillsLoadGrid()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.Main()
                   Import(f, f.btnSAPLoading, "SAP2000.xlsx")
                   Assert.Equal(4, f.Connection.Force.NumberItems)
                   Assert.Equal("1 1 COMB1  480.3 -30.5 12.3 -12.3 5", Row(f, 0))
                   Assert.Equal("1-COMB1-Max", f.Connection.Force.CmbGenerateName(0))
                   Assert.Equal("7", f.Connection.Force.JointName(3))
                   Assert.Equal(1, f.TabControl2.SelectedIndex)
               End Sub)
    End Sub

    <Fact>
    Public Sub Etabs13WorkbookFillsLoadGrid()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.Main()
                   Import(f, f.btnETABSLoading, "ETABS13.xlsx")
                   Assert.Equal(3, f.Connection.Force.NumberItems)
                   Assert.Equal("2 3 DCON2  333.3 8.8 -6.6 0.5 -4.5", Row(f, 1))
                   Assert.Equal("9-DCON1", f.Connection.Force.CmbGenerateName(2))
                   Assert.Equal(1, f.TabControl2.SelectedIndex)
               End Sub)
    End Sub

    <Fact>
    Public Sub Etabs9WorkbookFillsLoadGrid()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.Main()
                   Import(f, f.Button6, "ETABS9.xlsx")
                   Assert.Equal(3, f.Connection.Force.NumberItems)
                   ' Skipping the grid's new-row placeholder checks that exactly the three
                   ' imported items are shown, with no leftover rows.
                   Assert.Equal(3, f.DataGridLoads.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
                   Assert.Equal("3 11 COMB1  300.1 6.6 -0.4 -1 -1", Row(f, 2))
                   Assert.Equal(1, f.TabControl2.SelectedIndex)
               End Sub)
    End Sub

    <Fact>
    Public Sub UntickedLoadIsNoLongerSpecial()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.Main()
                   Import(f, f.btnSAPLoading, "SAP2000.xlsx")
                   ' Cell 3 is the column left blank by the import; ticking it and then calling
                   ' CheckLoadIsSpecial copies the grid into Force.IsSpecial.
                   f.DataGridLoads.Rows(0).Cells(3).Value = True
                   f.Connection.CheckLoadIsSpecial()
                   Assert.True(f.Connection.Force.IsSpecial(0))
                   ' Unticking must clear the flag again, not only leave it as it was.
                   f.DataGridLoads.Rows(0).Cells(3).Value = False
                   f.Connection.CheckLoadIsSpecial()
                   Assert.False(f.Connection.Force.IsSpecial(0))
               End Sub)
    End Sub

    <Fact>
    Public Sub WorkbookWithoutTheSheetGivesTheMessage()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.Main()
                   ' Only windows closed after this count belong to this import.
                   Dim before As Integer = Ui.Closed.Count
                   Import(f, f.btnSAPLoading, "ETABS9.xlsx")
                   ' Gives Ui's timer up to 20 seconds to close the message box, since it is
                   ' closed from the timer and not by the click itself.
                   Ui.Wait(Function() Ui.Closed.Count > before)
                   ' Each Closed entry starts with the window's type name, so a substring match on
                   ' "MessageBox" finds the message box among them.
                   Assert.Contains(Ui.Closed.Skip(before), Function(c) c.Contains("MessageBox"))
                   Assert.Equal(0, f.TabControl2.SelectedIndex)
               End Sub)
    End Sub
End Class
