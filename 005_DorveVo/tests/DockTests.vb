Imports Xunit
Imports DorveVo
Imports ZENLELIXForm

' The main form shares one MDIMe and one list of model windows between all its tests, so the tests
' of this assembly run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Model windows as documents of the dock panel, the toolbars docked around the main form and their
' layout kept by the host, and the combo sorting and number formats that use the VB6 members;
' driven through DorveVo.Interop.MainForm as the host stand-in drives it.
Public Class DockTests

    Private Shared ReadOnly ModelFile As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "model.txt")

    Private Shared Function Start() As DorveVo.Interop.MainForm
        Dim p As DorveVo.Interop.MainForm = Host005.Host.StartHost("SAP2000", ModelFile)
        p.Show()
        Application.DoEvents()
        ' The host renumbers the open windows, as it does after windows close; this also forgets
        ' the windows of forms closed by earlier tests.
        Dim open As Integer
        p.RearrangeChildFormsTags(open)
        Return p
    End Function

    Private Shared Function Dock() As DockPanel
        Return xApplication.MDIMe.Controls.OfType(Of DockPanel)().Single()
    End Function

    Private Shared Function PaneAndTab(ByVal p As DorveVo.Interop.MainForm, ByVal ipw As Integer) As String
        Dim pane, tab As Integer
        p.GetChildFormPanelNumberAndTabNumber(ipw, pane, tab)
        Return pane & "/" & tab
    End Function

    <Fact>
    Public Sub ModelWindowsOpenAsDocumentsTheSecondBesideTheFirst()
        Dim p As DorveVo.Interop.MainForm = Start()
        Try
            Dim n1, n2, n3 As Integer
            p.AddOneChildFormFromVB6("Model", n1)
            p.AddOneChildFormFromVB6("Model", n2)
            p.AddOneChildFormFromVB6("Model", n3)
            Application.DoEvents()
            Dim dp As DockPanel = Dock()
            Assert.Equal(3, dp.Contents.Count)
            Assert.Equal(2, dp.Panes.Count)
            ' Window 3 joins the first pane, as a tab in front of window 1.
            Assert.Equal("1/2", PaneAndTab(p, n1))
            Assert.Equal("2/1", PaneAndTab(p, n2))
            Assert.Equal("1/1", PaneAndTab(p, n3))
            p.ActivateWindowFromVB6(n1)
            Assert.Same(xMdi.GetChildForm(n1), dp.ActiveDocument)
            Assert.True(xMdi.GetChildForm(n1).Visible)
            Assert.False(xMdi.GetChildForm(n3).Visible)
        Finally
            HostJobsTests.Finish()
        End Try
    End Sub

    <Fact>
    Public Sub ClosedModelWindowLeavesTheDockPanelAndTheHostIsTold()
        Dim p As DorveVo.Interop.MainForm = Start()
        Dim closed As String = ""
        AddHandler p.ChildFormClosed, Sub(ByRef pn As Integer, ByRef pt() As String, ByRef n As Integer, ByRef t() As String) closed = pn & "->" & n
        Try
            Dim n1, n2 As Integer
            p.AddOneChildFormFromVB6("Model", n1)
            p.AddOneChildFormFromVB6("Model", n2)
            p.RemoveOneChildFormFromVB6(n2)
            Application.DoEvents()
            Dim dp As DockPanel = Dock()
            Assert.Equal(1, dp.Contents.Count)
            Assert.Equal(1, dp.Panes.Count)
            Assert.Equal("2->1", closed)
        Finally
            HostJobsTests.Finish()
        End Try
    End Sub

    <Fact>
    Public Sub ToolbarsDockAroundTheFormAndAHostLayoutFloatsOne()
        Dim p As DorveVo.Interop.MainForm = Start()
        Try
            Dim f As MainForm = xApplication.MDIMe
            Dim tsDraw As Control = f.Controls.Find("tsDraw", True)(0)
            Dim lines() As String = p.PrepareToolbarTextForIniFile()
            Assert.Equal("Version = Ver 15.1", lines(1))
            Assert.StartsWith("Dock = 1, X = 0, Y = 0, Tools = miNewModel; miOpen", lines(2))
            Assert.StartsWith("Dock = 3, X = 0, Y = 0, Tools = ", lines(7))
            ' The host gives back a layout in which the Draw toolbar floats at (200, 150).
            Dim ini As New List(Of String) From {"", "[ToolStrips]"}
            ini.AddRange(lines.Skip(1))
            ini(8) = lines(7).Replace("Dock = 3, X = 0, Y = 0,", "Dock = 0, X = 200, Y = 150,")
            Assert.True(p.ProcessToolbarTextForIniFile(ini.ToArray()))
            ' What MainForm_Shown does the first time (under Mono, Shown has already been raised).
            xMdi.SetToolBarFirstTimeForFloatingToolbars()
            Dim floating As Form = tsDraw.FindForm()
            Assert.NotSame(f, floating)
            Assert.Equal(New Point(200, 150), floating.Location)
            Assert.StartsWith("Dock = 0, X = 200, Y = 150, Tools = ", p.PrepareToolbarTextForIniFile()(7))
        Finally
            HostJobsTests.Finish()
        End Try
    End Sub

    <Fact>
    Public Sub ComboLabelsAreSortedAndTheSelectionKept()
        Dim box As New ComboBox
        Dim sorted As New ComboBox With {.Sorted = True}
        box.Items.AddRange(New Object() {"Steel", "Concrete", "Aluminum"})
        box.SelectedIndex = 0
        xFormStuff.SortComboBoxLabels(box, sorted)
        Assert.Equal(New String() {"Aluminum", "Concrete", "Steel"}, box.Items.Cast(Of Object)().Select(Function(o) CStr(o)).ToArray())
        Assert.Equal("Steel", CStr(box.SelectedItem))
    End Sub

    <Fact>
    Public Sub ComboSelectionWithSpacesAndAnEmptyLabelSurviveSorting()
        Dim box As New ComboBox
        Dim sorted As New ComboBox With {.Sorted = True}
        box.Items.AddRange(New Object() {" Steel ", "", "Aluminum"})
        box.SelectedIndex = 0
        xFormStuff.SortComboBoxLabels(box, sorted)
        Assert.Equal("Steel", CStr(box.SelectedItem))
        Assert.Equal(3, box.Items.Count)
    End Sub

    <Fact>
    Public Sub NumbersAreFormattedInTheWidthAsked()
        Dim zero As Double = 0
        Dim width As Integer = 10, noDecimals As Integer = 0, threeDecimals As Integer = 3
        Assert.Equal("     1234.", xFonts.FloatNum(zero, 1234.4, width, noDecimals))
        Assert.Equal("    12.500", xFonts.FloatNum(zero, 12.5, width, threeDecimals))
        Assert.Equal(" 1.230E-04", xFonts.FloatNum(zero, 0.000123, width, threeDecimals))
    End Sub

End Class
