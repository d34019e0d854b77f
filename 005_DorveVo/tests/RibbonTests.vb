Imports System.Reflection
Imports Xunit
Imports ZENLELIXRibbon

''' <summary>
''' The bridge edition's ribbon as xMDIBridge.LoadRibbon builds it on MainForm, and clicks on it reaching
''' MainForm's handlers and, through them, the host's ribbon callback.
''' </summary>
Public Class RibbonTests

    ''' <summary>Host side of the ribbon callback: records clicks and help requests, answers the yes/no
    ''' queries as an idle host with an open, unlocked model, and the list queries with the lists it is given.</summary>
    Private Class RecordingHost
        Implements IComCallBackRibbon
        Public ReadOnly Clicks As New List(Of String)
        Public ReadOnly HelpIds As New List(Of Integer)
        ''' <summary>
        ''' Maps a list query's CurrentType to the names it returns. A type that is missing here
        ''' gets an empty answer.
        ''' </summary>
        Public ReadOnly Lists As New Dictionary(Of String, String())

        Public Sub RibbonButtonClicked(TabName As String, PanelName As String, ButtonName As String) Implements IComCallBackRibbon.RibbonButtonClicked
            ' A part that is empty leaves two slashes together, as in
            ' "QuickAccessDropDown//QuickAccessDropDownSave".
            Clicks.Add(TabName & "/" & PanelName & "/" & ButtonName)
        End Sub
        Public Sub HelpRequestedClicked(HelpContextID As Integer) Implements IComCallBackRibbon.HelpRequestedClicked
            HelpIds.Add(HelpContextID)
        End Sub
        Public Sub RibbonCallBackStringArray(CurrentType As String, ByRef NumberItems As Integer, ByRef Item() As String) Implements IComCallBackRibbon.RibbonCallBackStringArray
            Dim names As String() = Nothing
            If Lists.TryGetValue(CurrentType, names) Then
                NumberItems = names.Length
                ' The answer is one-based. ReDim Item(n) makes n + 1 slots and the names go in
                ' from index 1, leaving slot 0 Nothing. For {"BL1", "BL2"}, NumberItems is 2 and
                ' Item is {Nothing, "BL1", "BL2"}.
                ReDim Item(names.Length)
                Array.Copy(names, 0, Item, 1, names.Length)
            Else
                NumberItems = 0
                ' An unknown list still returns an array: NumberItems is 0 and there is a single
                ' empty slot.
                ReDim Item(0)
            End If
        End Sub
        Public Sub RibbonCallBackBoolean(CurrentType As String, ByRef Item As Boolean) Implements IComCallBackRibbon.RibbonCallBackBoolean
            ' Every yes/no query answers True except GetProgramActive, which answers False.
            Item = (CurrentType <> "GetProgramActive")
        End Sub
        Public Sub RibbonCallBackBoolean2(CurrentType As String, pw As Integer, ByRef Item As Boolean) Implements IComCallBackRibbon.RibbonCallBackBoolean2
            Item = True
        End Sub
        Public Sub RibbonCallBackBoolean3(CurrentType As String, CurrentSubType As String, pw As Integer, ByRef Item As Boolean) Implements IComCallBackRibbon.RibbonCallBackBoolean3
            Item = True
        End Sub
        Public Sub RibbonCallBackInteger(CurrentType As String, ByRef Item As Integer) Implements IComCallBackRibbon.RibbonCallBackInteger
            ' Every integer query answers 0.
            Item = 0
        End Sub
        Public Sub RibbonCallBackInteger2(CurrentType As String, pw As Integer, ByRef Item As Integer) Implements IComCallBackRibbon.RibbonCallBackInteger2
            Item = 0
        End Sub
        Public Sub RibbonCallBackInteger3(CurrentType As String, CurrentString As String, ByRef Item As Integer) Implements IComCallBackRibbon.RibbonCallBackInteger3
            Item = 0
        End Sub
    End Class

    Private Shared Function NewBridgeForm(host As RecordingHost) As MainForm
        ' ProgramForRelease, CallBackObjectRibbon and MDIMe are shared on xApplication, so each
        ' form built here replaces the host and main form of the previous test.
        xApplication.ProgramForRelease = True
        xApplication.CallBackObjectRibbon = host
        Dim f As New MainForm()
        f.ProgramName = MainForm.ProgramName_ZENLELIXBridge
        xApplication.MDIMe = f
        ' plugIns(0) declares a one-element array whose only slot is Nothing.
        Dim plugIns(0) As String
        ' Find("msMain", True)(0) throws if the form has no control by that name.
        xMDIBridge.LoadRibbon(f, CType(f.Controls.Find("msMain", True)(0), MenuStrip), 0, plugIns)
        ' The ribbon is laid out here so that tests reading Bounds without clicking first still
        ' see placed items.
        LayOut(RibbonOf(f))
        Return f
    End Function

    ''' <summary>MainForm's Ribbon1 (a Friend field), found among its controls.</summary>
    Private Shared Function RibbonOf(f As MainForm) As Ribbon
        Return CType(f.Controls.Find("Ribbon1", True)(0), Ribbon)
    End Function

    ''' <summary>Paints the ribbon off screen, which places every item (Bounds).</summary>
    Private Shared Sub LayOut(r As Ribbon)
        ' The width is fixed at 1600 px before painting, so the layout uses that width whatever
        ' the form's size.
        r.Width = 1600
        ' The bitmap only receives the painting and is disposed at once; the layout it triggers is
        ' what matters.
        Using bmp As New Bitmap(r.Width, r.Height)
            r.DrawToBitmap(bmp, New Rectangle(0, 0, r.Width, r.Height))
        End Using
    End Sub

    ''' <summary>A left click at a point of the ribbon, as the control receives it.</summary>
    Private Shared Sub ClickAt(r As Ribbon, pt As Point)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, pt.X, pt.Y, 0)
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(r, New Object() {e})
        ' Both OnClick and OnMouseClick are raised with the same arguments, in the order WinForms
        ' raises them for a real click, so either handler of the ribbon sees it.
        GetType(Control).GetMethod("OnMouseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(r, New Object() {e})
    End Sub

    Private Shared Sub ClickItem(r As Ribbon, it As Object)
        ' Layout runs again before every click because an earlier click can switch tabs or change
        ' items and so move their Bounds.
        LayOut(r)
        ' A tab keeps its rectangle in the private TabBounds field instead of Bounds, so it needs
        ' its own path. Bounds at (120, 5) give a click at (124, 9).
        Dim bounds As Rectangle = If(TypeOf it Is RibbonTab, TabBounds(CType(it, RibbonTab)), CType(it, RibbonItem).Bounds)
        ClickAt(r, New Point(bounds.X + 4, bounds.Y + 4))
    End Sub

    Private Shared Function TabBounds(t As RibbonTab) As Rectangle
        Return CType(GetType(RibbonTab).GetField("TabBounds", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(t), Rectangle)
    End Function

    ''' <summary>Picks the entry for a ribbon item in the drop-down the ribbon has open.</summary>
    Private Shared Sub PickFromOpenDropDown(r As Ribbon, name As String)
        ' m_OpenMenu holds the drop-down the last click opened. NotNull fails the test when that
        ' click opened none.
        Dim menu = CType(GetType(Ribbon).GetField("m_OpenMenu", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(r), ContextMenuStrip)
        Assert.NotNull(menu)
        Dim entry = FindEntry(menu.Items, name)
        Assert.NotNull(entry)
        entry.PerformClick()
    End Sub

    Private Shared Function FindEntry(items As ToolStripItemCollection, name As String) As ToolStripMenuItem
        ' The search is depth-first. Each entry is checked before its submenu, and the first match
        ' wins.
        For Each mi In items.OfType(Of ToolStripMenuItem)()
            ' The cast expects a RibbonItem in every entry's Tag; any other Tag makes the cast
            ' throw.
            If CType(mi.Tag, RibbonItem).Name = name Then Return mi
            Dim inner = FindEntry(mi.DropDownItems, name)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function


    <Fact>
    Public Sub LoadRibbon_ShowsEightTabsWithPanelsOrbAndQuickAccess()
        Dim host As New RecordingHost()
        Using f = NewBridgeForm(host)
            Dim r = RibbonOf(f)
            ' Names are compared in order, so a reordered tab also fails.
            Assert.Equal(New String() {"Home", "Layout", "Components", "Loads", "Bridge", "Analysis", "DesignRating", "Advanced"},
                         r.Tabs.Select(Function(t) t.Name).ToArray())
            For Each t As RibbonTab In r.Tabs
                Assert.NotEmpty(t.Panels)
                ' Every panel of every tab must hold at least one item.
                Assert.All(t.Panels, Sub(p) Assert.NotEmpty(p.Items))
            Next
            Assert.NotNull(r.OrbDropDown.MenuItems("OrbNew"))
            Assert.NotNull(r.OrbDropDown.OptionItems("OrbOptionExit"))
            Assert.NotNull(r.QuickAccessToolbar.DropDownButton.DropDownItems("QuickAccessDropDownSave"))
            ' The first tab is shown and its buttons have been placed.
            Assert.Same(r.Tabs("Home"), r.ActiveTab)
            ' A non-empty Bounds shows that the layout placed the Home tab's buttons.
            Assert.False(r.Tabs("Home").Panels("Wizard").Items("BridgeWizard").Bounds.IsEmpty)
        End Using
    End Sub

    <Fact>
    Public Sub ClickOnRibbonButton_ReachesHostWithTabPanelAndName()
        Dim host As New RecordingHost()
        Using f = NewBridgeForm(host)
            ClickItem(RibbonOf(f), RibbonOf(f).Tabs("Home").Panels("Wizard").Items("BridgeWizard"))
            ' The array check also requires exactly one callback for one click.
            Assert.Equal(New String() {"Home/Wizard/BridgeWizard"}, host.Clicks.ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub QuickAccessDropDown_SaveEntryTakesSaveOffTheToolbarAndBack()
        Dim host As New RecordingHost()
        Using f = NewBridgeForm(host)
            Dim r = RibbonOf(f)
            ' Save starts on the toolbar; its drop-down entry takes it off and puts it back.
            Assert.NotNull(r.QuickAccessToolbar.Items("OrbQuickSave"))
            ' Opening the drop-down button sets m_OpenMenu, which PickFromOpenDropDown reads.
            ClickItem(r, r.QuickAccessToolbar.DropDownButton)
            PickFromOpenDropDown(r, "QuickAccessDropDownSave")
            ' An entry of the quick access drop-down reports an empty panel name.
            Assert.Contains("QuickAccessDropDown//QuickAccessDropDownSave", host.Clicks)
            ' The toggle's state is the shared ShowQuickAccessDropDownSave flag, and the toolbar
            ' item follows it.
            Assert.False(xMDIBridge.ShowQuickAccessDropDownSave)
            Assert.Null(r.QuickAccessToolbar.Items("OrbQuickSave"))
            ClickItem(r, r.QuickAccessToolbar.DropDownButton)
            PickFromOpenDropDown(r, "QuickAccessDropDownSave")
            Assert.NotNull(r.QuickAccessToolbar.Items("OrbQuickSave"))
        End Using
    End Sub

    <Fact>
    Public Sub QuickAccessColourScheme_BlackSwitchesTheRibbonColours()
        Dim host As New RecordingHost()
        Using f = NewBridgeForm(host)
            Dim r = RibbonOf(f)
            ClickItem(r, r.QuickAccessToolbar.DropDownButton)
            PickFromOpenDropDown(r, "QuickAccessDropDownRibbonColorSchemeBlack")
            Assert.IsType(Of RibbonProfesionalRendererColorTableBlack)(r.Renderer.ColorTable)
            ' 2 is the value this test expects CurrentRibbonColor to hold after the black pick.
            Assert.Equal(2, xMDIBridge.CurrentRibbonColor)
            ClickItem(r, r.QuickAccessToolbar.DropDownButton)
            PickFromOpenDropDown(r, "QuickAccessDropDownRibbonColorSchemeBlue")
            ' Assert.IsType checks the exact type, so the black table left over from the earlier
            ' pick would fail here.
            Assert.IsType(Of RibbonProfesionalRendererColorTable)(r.Renderer.ColorTable)
        End Using
    End Sub

    <Fact>
    Public Sub LayoutLineCombo_PickSetsCurrentLayoutLine()
        Dim host As New RecordingHost()
        ' The list is set before NewBridgeForm, so the first refresh from the host already finds
        ' it.
        host.Lists("LayoutLine") = New String() {"BL1", "BL2"}
        Using f = NewBridgeForm(host)
            Dim r = RibbonOf(f)
            ' A click refreshes every panel from the host, which fills the layout line list.
            ClickItem(r, r.Tabs("Home").Panels("Wizard").Items("BridgeWizard"))
            ' Activating the Layout tab lays out its panels, so the combo has Bounds to click.
            ClickItem(r, r.Tabs("Layout"))
            Dim combo = CType(r.Tabs("Layout").Panels("LayoutLine").Items("ComboBox"), RibbonComboBox)
            ClickItem(r, combo)
            ' The entry's trailing number is the one-based slot of the host's answer, so with
            ' {"BL1", "BL2"} Button2 is BL2.
            PickFromOpenDropDown(r, "LayoutLineComboBoxButton2")
            Assert.Contains("Layout/LayoutLine/LayoutLineComboBoxButton2", host.Clicks)
            Assert.Equal("BL2", combo.TextBoxText)
            Dim name As String = ""
            ' The name comes back ByRef. Checking it shows that MainForm holds the pick, not only
            ' the combo's text.
            f.GetCurrentItemNameFromVB6("LayoutLine", name)
            Assert.Equal("BL2", name)
        End Using
    End Sub

    <Fact>
    Public Sub F1OverAButton_AsksHostForThatButtonsHelp()
        Dim host As New RecordingHost()
        Using f = NewBridgeForm(host)
            Dim r = RibbonOf(f)
            Dim b = r.Tabs("Home").Panels("Wizard").Items("BridgeWizard")
            ' The pointer is moved over BridgeWizard first so that the ribbon has an item under it
            ' when F1 arrives.
            GetType(Control).GetMethod("OnMouseMove", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(r, New Object() {New MouseEventArgs(MouseButtons.None, 0, b.Bounds.X + 4, b.Bounds.Y + 4, 0)})
            ' Ribbon_KeyDown is called directly, so F1 does not depend on keyboard focus.
            r.Ribbon_KeyDown(r, New KeyEventArgs(Keys.F1))
            ' Contains passes as long as 124 is among the recorded help ids, so other help
            ' requests do not fail the test.
            Assert.Contains(124, host.HelpIds)
        End Using
    End Sub
End Class
