' Builds the two ribbon surfaces of the main form: the Quick Access drop-down menu and the full
' set of ribbon tabs. The Quick Access builder reads shared state (one Show flag per command,
' RibbonIsMinimized and CurrentRibbonColor) and only mirrors it as tick images and tool tips; it
' writes none of that state. The tab builder empties the ribbon, then for each tab creates it,
' attaches it to Ribbon1 and hands it to its own LoadTab routine to be populated. Visible text
' always goes through xForm.GetTranslation under the "Ribbon" category, while Name values stay
' fixed English strings.
Imports ZenleLixCommonFeatures.Miscellaneous
Imports ZenleLixCommonFeatures.COMInterop
Imports ZenleLixCommonFeatures.DirectXGlobals

Imports ZENLELIXRibbon

Imports System.Drawing
Imports System.Drawing.Color
Imports System.Drawing.Drawing2D
Imports System.Drawing.Image
Imports System.Drawing.SystemIcons

Imports System.Exception
Imports System.Environment
Imports System.Math

Partial Public Class xMDIBridge

    ''' <summary>
    ''' Fills the Quick Access drop-down with one tickable entry per ShowQuickAccessDropDown flag,
    ''' then the minimize entry and a colour-scheme submenu. Entries appear in the order they are
    ''' added. Each flag entry's Name is its flag's name without the leading "Show".
    ''' </summary>
    Private Shared Function LoadRibbonQuickAccessDropDownItems(ByRef mdiMe As MainForm) As Boolean
        ' Category passed with every GetTranslation call, so all ribbon strings are looked up
        ' under one key group.
        Const gtik_ribbon As String = "Ribbon"
        ' Both tool tip texts are translated once here and reused by every flag entry, rather than
        ' translated per entry.
        Const gstr_Add_to_Quick_Access_Toolbar As String = "Add to Quick Access toolbar."
        Const gstr_Remove_from_Quick_Access_Toolbar As String = "Remove from Quick Access toolbar."

        Dim miItem As RibbonButton
        Dim QuickAccessDropDownButton As RibbonButton
        Dim QuickAccessDropDownButtonBlue As RibbonButton
        Dim QuickAccessDropDownButtonSilver As RibbonButton
        Dim QuickAccessDropDownButtonBlack As RibbonButton

        ' Shared by every ticked entry; the same image object is assigned to many buttons.
        Dim CheckBoxImage As System.Drawing.Image
        CheckBoxImage = My.Resources.miCheckBox16

        ' Blank 16 by 16 bitmap given to unticked entries, so every entry carries an image whether
        ' or not it is ticked; one instance is shared by all of them.
        Dim EmptyImage As New System.Drawing.Bitmap(16, 16)

        Dim miSep As RibbonSeparator
        Dim AddtoQuickAccessTB As String
        AddtoQuickAccessTB = xForm.GetTranslation(gstr_Add_to_Quick_Access_Toolbar, gtik_ribbon)
        Dim RemovefromQuickAccessTB As String
        RemovefromQuickAccessTB = xForm.GetTranslation(gstr_Remove_from_Quick_Access_Toolbar, gtik_ribbon)
        ' The drop-down button belongs to the Quick Access toolbar itself, so this method only
        ' fills it and does not create it.
        QuickAccessDropDownButton = mdiMe.Ribbon1.QuickAccessToolbar.DropDownButton
        ' DropDown style makes the button open the item list built below.
        QuickAccessDropDownButton.Style = RibbonButtonStyle.DropDown

        ' Separators with Text act as titled section headers, here "Customize Quick Access
        ' Toolbar"; the later untitled separators only split the commands into groups.
        miSep = New RibbonSeparator
        miSep.Text = xForm.GetTranslation("Customize Quick Access Toolbar", gtik_ribbon)
        QuickAccessDropDownButton.DropDownItems.Add(miSep)

        ' Each flag entry follows the same pattern: translated Text and ToolTipTitle, a fixed
        ' Name, an empty AltKey, and a tick image plus tool tip chosen from its Show flag.
        miItem = New RibbonButton
        miItem.Text = xForm.GetTranslation("Save", gtik_ribbon)
        miItem.Name = "QuickAccessDropDownSave"
        ' An empty AltKey gives the entry no key tip.
        miItem.AltKey = ""
        ' The tool tip states the action a click would take, not the current state: for example,
        ' with ShowQuickAccessDropDownSave True the entry is ticked and reads "Remove from Quick
        ' Access toolbar.", with False it is blank and reads "Add to Quick Access toolbar.".
        If ShowQuickAccessDropDownSave = True Then
            miItem.SmallImage = CheckBoxImage
            miItem.ToolTip = RemovefromQuickAccessTB
        Else
            miItem.SmallImage = EmptyImage
            miItem.ToolTip = AddtoQuickAccessTB
        End If
        ' ToolTipTitle repeats the translated caption, so the tip header matches the menu text in
        ' any language.
        miItem.ToolTipTitle = xForm.GetTranslation("Save", gtik_ribbon)
        ' Adding appends at the end; nothing here clears DropDownItems first, so each call of this
        ' method adds a further full set of entries to what the button already holds.
        QuickAccessDropDownButton.DropDownItems.Add(miItem)

        ' Untitled separator opening the print group; the next group holds Undo and Redo together
        ' with no separator between them.
        miSep = New RibbonSeparator
        QuickAccessDropDownButton.DropDownItems.Add(miSep)
        miItem = New RibbonButton
        miItem.Text = xForm.GetTranslation("Print Graphics", gtik_ribbon)
        miItem.Name = "QuickAccessDropDownPrintGraphics"
        miItem.AltKey = ""
        If ShowQuickAccessDropDownPrintGraphics = True Then
            miItem.SmallImage = CheckBoxImage
            miItem.ToolTip = RemovefromQuickAccessTB
        Else
            miItem.SmallImage = EmptyImage
            miItem.ToolTip = AddtoQuickAccessTB
        End If
        miItem.ToolTipTitle = xForm.GetTranslation("Print Graphics", gtik_ribbon)
        QuickAccessDropDownButton.DropDownItems.Add(miItem)

        miSep = New RibbonSeparator
        QuickAccessDropDownButton.DropDownItems.Add(miSep)
        miItem = New RibbonButton
        miItem.Text = xForm.GetTranslation("Undo", gtik_ribbon)
        miItem.Name = "QuickAccessDropDownUndo"
        miItem.AltKey = ""
        If ShowQuickAccessDropDownUndo = True Then
            miItem.SmallImage = CheckBoxImage
            miItem.ToolTip = RemovefromQuickAccessTB
        Else
            miItem.SmallImage = EmptyImage
            miItem.ToolTip = AddtoQuickAccessTB
        End If
        miItem.ToolTipTitle = xForm.GetTranslation("Undo", gtik_ribbon)
        QuickAccessDropDownButton.DropDownItems.Add(miItem)

        ' Redo shares the Undo group, so no separator precedes it.
        miItem = New RibbonButton
        miItem.Text = xForm.GetTranslation("Redo", gtik_ribbon)
        miItem.Name = "QuickAccessDropDownRedo"
        miItem.AltKey = ""
        If ShowQuickAccessDropDownRedo = True Then
            miItem.SmallImage = CheckBoxImage
            miItem.ToolTip = RemovefromQuickAccessTB
        Else
            miItem.SmallImage = EmptyImage
            miItem.ToolTip = AddtoQuickAccessTB
        End If
        miItem.ToolTipTitle = xForm.GetTranslation("Redo", gtik_ribbon)
        QuickAccessDropDownButton.DropDownItems.Add(miItem)

        ' Model Lock stands alone between two separators.
        miSep = New RibbonSeparator
        QuickAccessDropDownButton.DropDownItems.Add(miSep)
        miItem = New RibbonButton
        miItem.Text = xForm.GetTranslation("Model Lock", gtik_ribbon)
        miItem.Name = "QuickAccessDropDownModelLock"
        miItem.AltKey = ""
        If ShowQuickAccessDropDownModelLock = True Then
            miItem.SmallImage = CheckBoxImage
            miItem.ToolTip = RemovefromQuickAccessTB
        Else
            miItem.SmallImage = EmptyImage
            miItem.ToolTip = AddtoQuickAccessTB
        End If
        miItem.ToolTipTitle = xForm.GetTranslation("Model Lock", gtik_ribbon)
        QuickAccessDropDownButton.DropDownItems.Add(miItem)

        ' Starts the view group: Rubberband Zoom through Set Display Options are added back to
        ' back without separators.
        miSep = New RibbonSeparator
        QuickAccessDropDownButton.DropDownItems.Add(miSep)

        miItem = New RibbonButton
        miItem.Text = xForm.GetTranslation("Rubberband Zoom", gtik_ribbon)
        miItem.Name = "QuickAccessDropDownRubberbandZoom"
        miItem.AltKey = ""
        If ShowQuickAccessDropDownRubberbandZoom = True Then
            miItem.SmallImage = CheckBoxImage
            miItem.ToolTip = RemovefromQuickAccessTB
        Else
            miItem.SmallImage = EmptyImage
            miItem.ToolTip = AddtoQuickAccessTB
        End If
        miItem.ToolTipTitle = xForm.GetTranslation("Rubberband Zoom", gtik_ribbon)
        QuickAccessDropDownButton.DropDownItems.Add(miItem)

        miItem = New RibbonButton
        miItem.Text = xForm.GetTranslation("Restore Full View", gtik_ribbon)
        miItem.Name = "QuickAccessDropDownRestoreFullView"
        miItem.AltKey = ""
        If ShowQuickAccessDropDownRestoreFullView = True Then
            miItem.SmallImage = CheckBoxImage
            miItem.ToolTip = RemovefromQuickAccessTB
        Else
            miItem.SmallImage = EmptyImage
            miItem.ToolTip = AddtoQuickAccessTB
        End If
        miItem.ToolTipTitle = xForm.GetTranslation("Restore Full View", gtik_ribbon)
        QuickAccessDropDownButton.DropDownItems.Add(miItem)

        miItem = New RibbonButton
        miItem.Text = xForm.GetTranslation("Set Default 3D View", gtik_ribbon)
        miItem.Name = "QuickAccessDropDownSetDefault3DView"
        miItem.AltKey = ""
        If ShowQuickAccessDropDownSetDefault3DView = True Then
            miItem.SmallImage = CheckBoxImage
            miItem.ToolTip = RemovefromQuickAccessTB
        Else
            miItem.SmallImage = EmptyImage
            miItem.ToolTip = AddtoQuickAccessTB
        End If
        miItem.ToolTipTitle = xForm.GetTranslation("Set Default 3D View", gtik_ribbon)
        QuickAccessDropDownButton.DropDownItems.Add(miItem)

        miItem = New RibbonButton
        miItem.Text = xForm.GetTranslation("Rotate 3D View", gtik_ribbon)
        miItem.Name = "QuickAccessDropDownRotate3DView"
        miItem.AltKey = ""
        If ShowQuickAccessDropDownRotate3DView = True Then
            miItem.SmallImage = CheckBoxImage
            miItem.ToolTip = RemovefromQuickAccessTB
        Else
            miItem.SmallImage = EmptyImage
            miItem.ToolTip = AddtoQuickAccessTB
        End If
        miItem.ToolTipTitle = xForm.GetTranslation("Rotate 3D View", gtik_ribbon)
        QuickAccessDropDownButton.DropDownItems.Add(miItem)

        miItem = New RibbonButton
        miItem.Text = xForm.GetTranslation("Refresh Window", gtik_ribbon)
        miItem.Name = "QuickAccessDropDownRefreshWindow"
        miItem.AltKey = ""
        If ShowQuickAccessDropDownRefreshWindow = True Then
            miItem.SmallImage = CheckBoxImage
            miItem.ToolTip = RemovefromQuickAccessTB
        Else
            miItem.SmallImage = EmptyImage
            miItem.ToolTip = AddtoQuickAccessTB
        End If
        miItem.ToolTipTitle = xForm.GetTranslation("Refresh Window", gtik_ribbon)
        QuickAccessDropDownButton.DropDownItems.Add(miItem)

        miItem = New RibbonButton
        miItem.Text = xForm.GetTranslation("Set Display Options", gtik_ribbon)
        miItem.Name = "QuickAccessDropDownSetDisplayOptions"
        miItem.AltKey = ""
        If ShowQuickAccessDropDownSetDisplayOptions = True Then
            miItem.SmallImage = CheckBoxImage
            miItem.ToolTip = RemovefromQuickAccessTB
        Else
            miItem.SmallImage = EmptyImage
            miItem.ToolTip = AddtoQuickAccessTB
        End If
        miItem.ToolTipTitle = xForm.GetTranslation("Set Display Options", gtik_ribbon)
        QuickAccessDropDownButton.DropDownItems.Add(miItem)

        ' Starts the selection group of four entries: pointer/window, select all, previous
        ' selection and clear selection.
        miSep = New RibbonSeparator
        QuickAccessDropDownButton.DropDownItems.Add(miSep)

        miItem = New RibbonButton
        miItem.Text = xForm.GetTranslation("Select Pointer/Window", gtik_ribbon)
        miItem.Name = "QuickAccessDropDownSelectPointer"
        miItem.AltKey = ""
        If ShowQuickAccessDropDownSelectPointer = True Then
            miItem.SmallImage = CheckBoxImage
            miItem.ToolTip = RemovefromQuickAccessTB
        Else
            miItem.SmallImage = EmptyImage
            miItem.ToolTip = AddtoQuickAccessTB
        End If
        miItem.ToolTipTitle = xForm.GetTranslation("Select Pointer/Window", gtik_ribbon)
        QuickAccessDropDownButton.DropDownItems.Add(miItem)

        miItem = New RibbonButton
        miItem.Text = xForm.GetTranslation("Select All", gtik_ribbon)
        miItem.Name = "QuickAccessDropDownSelectAll"
        miItem.AltKey = ""
        If ShowQuickAccessDropDownSelectAll = True Then
            miItem.SmallImage = CheckBoxImage
            miItem.ToolTip = RemovefromQuickAccessTB
        Else
            miItem.SmallImage = EmptyImage
            miItem.ToolTip = AddtoQuickAccessTB
        End If
        miItem.ToolTipTitle = xForm.GetTranslation("Select All", gtik_ribbon)
        QuickAccessDropDownButton.DropDownItems.Add(miItem)

        miItem = New RibbonButton
        miItem.Text = xForm.GetTranslation("Get Previous Selection", gtik_ribbon)
        miItem.Name = "QuickAccessDropDownGetPreviousSelection"
        miItem.AltKey = ""
        If ShowQuickAccessDropDownGetPreviousSelection = True Then
            miItem.SmallImage = CheckBoxImage
            miItem.ToolTip = RemovefromQuickAccessTB
        Else
            miItem.SmallImage = EmptyImage
            miItem.ToolTip = AddtoQuickAccessTB
        End If
        miItem.ToolTipTitle = xForm.GetTranslation("Get Previous Selection", gtik_ribbon)
        QuickAccessDropDownButton.DropDownItems.Add(miItem)

        miItem = New RibbonButton
        miItem.Text = xForm.GetTranslation("Clear Selection", gtik_ribbon)
        miItem.Name = "QuickAccessDropDownClearSelection"
        miItem.AltKey = ""
        If ShowQuickAccessDropDownClearSelection = True Then
            miItem.SmallImage = CheckBoxImage
            miItem.ToolTip = RemovefromQuickAccessTB
        Else
            miItem.SmallImage = EmptyImage
            miItem.ToolTip = AddtoQuickAccessTB
        End If
        miItem.ToolTipTitle = xForm.GetTranslation("Clear Selection", gtik_ribbon)
        QuickAccessDropDownButton.DropDownItems.Add(miItem)

        ' Starts the display-results group: undeformed shape, superstructure forces/stresses and
        ' tables.
        miSep = New RibbonSeparator
        QuickAccessDropDownButton.DropDownItems.Add(miSep)
        miItem = New RibbonButton
        miItem.Text = xForm.GetTranslation("Show Undeformed Shape", gtik_ribbon)
        miItem.Name = "QuickAccessDropDownShowUndeformedShape"
        miItem.AltKey = ""
        If ShowQuickAccessDropDownShowUndeformedShape = True Then
            miItem.SmallImage = CheckBoxImage
            miItem.ToolTip = RemovefromQuickAccessTB
        Else
            miItem.SmallImage = EmptyImage
            miItem.ToolTip = AddtoQuickAccessTB
        End If
        miItem.ToolTipTitle = xForm.GetTranslation("Show Undeformed Shape", gtik_ribbon)
        QuickAccessDropDownButton.DropDownItems.Add(miItem)

        miItem = New RibbonButton
        miItem.Text = xForm.GetTranslation("Show Bridge Superstructure Forces/Stresses", gtik_ribbon)
        ' Name drops the "/" found in the caption, keeping the flag-name pattern intact.
        miItem.Name = "QuickAccessDropDownShowBridgeSuperstructureForcesStresses"
        miItem.AltKey = ""
        If ShowQuickAccessDropDownShowBridgeSuperstructureForcesStresses = True Then
            miItem.SmallImage = CheckBoxImage
            miItem.ToolTip = RemovefromQuickAccessTB
        Else
            miItem.SmallImage = EmptyImage
            miItem.ToolTip = AddtoQuickAccessTB
        End If
        miItem.ToolTipTitle = xForm.GetTranslation("Show Bridge Superstructure Forces/Stresses", gtik_ribbon)
        QuickAccessDropDownButton.DropDownItems.Add(miItem)

        miItem = New RibbonButton
        miItem.Text = xForm.GetTranslation("Show Tables", gtik_ribbon)
        miItem.Name = "QuickAccessDropDownShowTables"
        miItem.AltKey = ""
        If ShowQuickAccessDropDownShowTables = True Then
            miItem.SmallImage = CheckBoxImage
            miItem.ToolTip = RemovefromQuickAccessTB
        Else
            miItem.SmallImage = EmptyImage
            miItem.ToolTip = AddtoQuickAccessTB
        End If
        miItem.ToolTipTitle = xForm.GetTranslation("Show Tables", gtik_ribbon)
        QuickAccessDropDownButton.DropDownItems.Add(miItem)

        ' Interactive Database Editing is a one-entry group, as is Run Analysis after the next
        ' separator.
        miSep = New RibbonSeparator
        QuickAccessDropDownButton.DropDownItems.Add(miSep)

        miItem = New RibbonButton
        miItem.Text = xForm.GetTranslation("Interactive Database Editing", gtik_ribbon)
        miItem.Name = "QuickAccessDropDownInteractiveDatabaseEditing"
        miItem.AltKey = ""
        If ShowQuickAccessDropDownInteractiveDatabaseEditing = True Then
            miItem.SmallImage = CheckBoxImage
            miItem.ToolTip = RemovefromQuickAccessTB
        Else
            miItem.SmallImage = EmptyImage
            miItem.ToolTip = AddtoQuickAccessTB
        End If
        miItem.ToolTipTitle = xForm.GetTranslation("Interactive Database Editing", gtik_ribbon)
        QuickAccessDropDownButton.DropDownItems.Add(miItem)

        miSep = New RibbonSeparator
        QuickAccessDropDownButton.DropDownItems.Add(miSep)

        miItem = New RibbonButton
        miItem.Text = xForm.GetTranslation("Run Analysis", gtik_ribbon)
        miItem.Name = "QuickAccessDropDownRunAnalysis"
        miItem.AltKey = ""
        If ShowQuickAccessDropDownRunAnalysis = True Then
            miItem.SmallImage = CheckBoxImage
            miItem.ToolTip = RemovefromQuickAccessTB
        Else
            miItem.SmallImage = EmptyImage
            miItem.ToolTip = AddtoQuickAccessTB
        End If
        miItem.ToolTipTitle = xForm.GetTranslation("Run Analysis", gtik_ribbon)
        QuickAccessDropDownButton.DropDownItems.Add(miItem)

        ' Second titled header; everything after it concerns the ribbon's appearance rather than
        ' commands that can be placed on the toolbar.
        miSep = New RibbonSeparator
        miSep.Text = xForm.GetTranslation("Ribbon Appearance", gtik_ribbon)
        QuickAccessDropDownButton.DropDownItems.Add(miSep)
        miItem = New RibbonButton
        miItem.Text = xForm.GetTranslation("Minimize the Ribbon", gtik_ribbon)
        miItem.Name = "QuickAccessDropDownMinimizeRibbon"
        miItem.AltKey = ""
        ' The minimize entry ticks from RibbonIsMinimized rather than a Show flag, and its tool
        ' tip below is a fixed description instead of the add/remove text.
        If RibbonIsMinimized = True Then
            miItem.SmallImage = CheckBoxImage
        Else
            miItem.SmallImage = EmptyImage
        End If
        miItem.ToolTipTitle = xForm.GetTranslation("Minimize the Ribbon", gtik_ribbon)
        miItem.ToolTip = xForm.GetTranslation("Show only the tab names on the ribbon.", gtik_ribbon)
        QuickAccessDropDownButton.DropDownItems.Add(miItem)
        ' Colour-scheme entry holds its own submenu; it never carries a tick, only its three
        ' children do.
        miItem = New RibbonButton
        miItem.Text = xForm.GetTranslation("Ribbon Color Scheme", gtik_ribbon)
        miItem.Name = "QuickAccessDropDownRibbonColorScheme"
        miItem.AltKey = ""
        miItem.SmallImage = EmptyImage
        miItem.ToolTipTitle = xForm.GetTranslation("Ribbon Color Scheme", gtik_ribbon)
        miItem.ToolTip = xForm.GetTranslation("Click to select the ribbon color scheme.", gtik_ribbon)
        ' DropDown style is what lets this entry open the Blue, Silver and Black submenu filled
        ' below.
        miItem.Style = RibbonButtonStyle.DropDown

        ' Each scheme button is built and added to miItem.DropDownItems before miItem itself is
        ' attached to the Quick Access menu.
        QuickAccessDropDownButtonBlue = New RibbonButton
        QuickAccessDropDownButtonBlue.Text = xForm.GetTranslation("Blue", gtik_ribbon)
        QuickAccessDropDownButtonBlue.Name = "QuickAccessDropDownRibbonColorSchemeBlue"
        QuickAccessDropDownButtonBlue.AltKey = ""
        ' CurrentRibbonColor selects the tick: 0 ticks Blue, 1 Silver and 2 Black, so exactly one
        ' is ticked for those values; for example, 1 leaves Blue and Black blank and ticks Silver,
        ' and any other value leaves all three blank.
        If CurrentRibbonColor = 0 Then
            QuickAccessDropDownButtonBlue.SmallImage = CheckBoxImage
        Else
            QuickAccessDropDownButtonBlue.SmallImage = EmptyImage
        End If
        QuickAccessDropDownButtonBlue.ToolTipTitle = xForm.GetTranslation("Blue", gtik_ribbon)
        QuickAccessDropDownButtonBlue.ToolTip = xForm.GetTranslation("Use a blue ribbon color scheme.", gtik_ribbon)

        miItem.DropDownItems.Add(QuickAccessDropDownButtonBlue)

        QuickAccessDropDownButtonSilver = New RibbonButton
        QuickAccessDropDownButtonSilver.Text = xForm.GetTranslation("Silver", gtik_ribbon)
        QuickAccessDropDownButtonSilver.Name = "QuickAccessDropDownRibbonColorSchemeSilver"
        QuickAccessDropDownButtonSilver.AltKey = ""
        ' Same comparison as Blue, against 1.
        If CurrentRibbonColor = 1 Then
            QuickAccessDropDownButtonSilver.SmallImage = CheckBoxImage
        Else
            QuickAccessDropDownButtonSilver.SmallImage = EmptyImage
        End If
        QuickAccessDropDownButtonSilver.ToolTipTitle = xForm.GetTranslation("Silver", gtik_ribbon)
        QuickAccessDropDownButtonSilver.ToolTip = xForm.GetTranslation("Use a silver ribbon color scheme.", gtik_ribbon)

        miItem.DropDownItems.Add(QuickAccessDropDownButtonSilver)

        QuickAccessDropDownButtonBlack = New RibbonButton
        QuickAccessDropDownButtonBlack.Text = xForm.GetTranslation("Black", gtik_ribbon)
        QuickAccessDropDownButtonBlack.Name = "QuickAccessDropDownRibbonColorSchemeBlack"
        QuickAccessDropDownButtonBlack.AltKey = ""
        ' Same comparison as Blue, against 2.
        If CurrentRibbonColor = 2 Then
            QuickAccessDropDownButtonBlack.SmallImage = CheckBoxImage
        Else
            QuickAccessDropDownButtonBlack.SmallImage = EmptyImage
        End If
        QuickAccessDropDownButtonBlack.ToolTipTitle = xForm.GetTranslation("Black", gtik_ribbon)
        QuickAccessDropDownButtonBlack.ToolTip = xForm.GetTranslation("Use a black ribbon color scheme.", gtik_ribbon)

        miItem.DropDownItems.Add(QuickAccessDropDownButtonBlack)

        ' Attached last, so the colour-scheme submenu is the final entry of the Quick Access menu.
        QuickAccessDropDownButton.DropDownItems.Add(miItem)

    End Function

    ''' <summary>
    ''' Rebuilds every ribbon tab from scratch in a fixed order: Home, Layout, Components, Loads,
    ''' Bridge, Analysis, Design/Rating, Advanced. Each tab gets translated Text, a fixed Name and a
    ''' single-letter AltKey, is added to Ribbon1.Tabs, and is then filled by its matching LoadTab
    ''' routine. NumberPlugIns and PlugInText are not read here; they are passed straight on to
    ''' LoadTabAdvanced, the only loader that takes more than the tab.
    ''' </summary>
    Private Shared Function LoadRibbonTabs(ByRef mdiMe As MainForm, ByRef NumberPlugIns As Integer, ByRef PlugInText() As String) As Boolean
        '********************************************************************************
        'load ribbon with ZenleLix Bridge components
        '********************************************************************************
        Const gtik_ribbon As String = "Ribbon"

        ' Clearing first means a repeated call replaces the tabs instead of appending a second
        ' set.
        mdiMe.Ribbon1.Tabs.Clear()
        '****************************************************
        'home tab
        '****************************************************
        Dim tabHome As New RibbonTab()
        ' Only Text is translated; Name keeps the fixed identifier whatever the language.
        tabHome.Text = xForm.GetTranslation("Home", gtik_ribbon)
        tabHome.Name = "Home"
        ' The eight AltKeys are all distinct: H, L, C, O, B, A, D, V.
        tabHome.AltKey = "H"
        mdiMe.Ribbon1.Tabs.Add(tabHome)
        ' The tab is attached to the ribbon before its loader runs, so the loader fills a tab that
        ' already belongs to Ribbon1.
        LoadTabHome(tabHome)

        '****************************************************
        'layout tab
        '****************************************************
        Dim tabLayout As New RibbonTab()
        tabLayout.Text = xForm.GetTranslation("Layout", gtik_ribbon)
        tabLayout.Name = "Layout"
        tabLayout.AltKey = "L"
        mdiMe.Ribbon1.Tabs.Add(tabLayout)
        LoadTabLayout(tabLayout)

        '****************************************************
        'components tab
        '****************************************************
        Dim tabComponents As New RibbonTab()
        tabComponents.Text = xForm.GetTranslation("Components", gtik_ribbon)
        tabComponents.Name = "Components"
        tabComponents.AltKey = "C"
        mdiMe.Ribbon1.Tabs.Add(tabComponents)
        LoadTabComponents(tabComponents)


        '****************************************************
        'loads tab
        '****************************************************
        Dim tabLoads As New RibbonTab()
        tabLoads.Text = xForm.GetTranslation("Loads", gtik_ribbon)
        tabLoads.Name = "Loads"
        ' "L" already belongs to Layout, so Loads uses "O" to keep key tips unique.
        tabLoads.AltKey = "O"
        mdiMe.Ribbon1.Tabs.Add(tabLoads)
        LoadTabLoads(tabLoads)

        '****************************************************
        'bridge tab
        '****************************************************
        Dim tabBridge As New RibbonTab()
        tabBridge.Text = xForm.GetTranslation("Bridge", gtik_ribbon)
        tabBridge.Name = "Bridge"
        tabBridge.AltKey = "B"
        mdiMe.Ribbon1.Tabs.Add(tabBridge)
        LoadTabBridge(tabBridge)

        '****************************************************
        'analysis tab
        '****************************************************
        Dim tabAnalysis As New RibbonTab()
        tabAnalysis.Text = xForm.GetTranslation("Analysis", gtik_ribbon)
        tabAnalysis.Name = "Analysis"
        tabAnalysis.AltKey = "A"
        mdiMe.Ribbon1.Tabs.Add(tabAnalysis)
        LoadTabAnalysis(tabAnalysis)

        '****************************************************
        'design/rating tab
        '****************************************************
        Dim tabDesignRating As New RibbonTab()
        tabDesignRating.Text = xForm.GetTranslation("Design/Rating", gtik_ribbon)
        ' Name drops the "/" that appears in the translated caption.
        tabDesignRating.Name = "DesignRating"
        tabDesignRating.AltKey = "D"
        mdiMe.Ribbon1.Tabs.Add(tabDesignRating)
        LoadTabDesignRating(tabDesignRating)


        '****************************************************
        'advanced: view/options/Tools tab
        '****************************************************
        Dim tabAdvanced As New RibbonTab()
        tabAdvanced.Text = xForm.GetTranslation("Advanced", gtik_ribbon)
        tabAdvanced.Name = "Advanced"
        ' "A" already belongs to Analysis, so Advanced uses "V".
        tabAdvanced.AltKey = "V"
        mdiMe.Ribbon1.Tabs.Add(tabAdvanced)
        ' Both plug-in arguments are passed by reference, so any change LoadTabAdvanced makes to
        ' them reaches this method's caller.
        LoadTabAdvanced(tabAdvanced, NumberPlugIns, PlugInText)

    End Function
End Class
