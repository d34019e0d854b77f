'*************************************************
'*                Option Statements
'*************************************************
Option Explicit On
Option Strict Off
Imports System.Data.OleDb
Imports System.IO
Imports CSIForm
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D

Partial Public Class xMDIBridge

    '***************************************************************
    '*                Constants and Enumerations
    '***************************************************************
    ' Combobox width.
    Private Const ComboBoxWidthFor4Buttons As Integer = 162
    ''' <summary>
    ''' The two widths differ by 41 (203 − 162), which is the step from the four-button width to the
    ''' five-button width.
    ''' </summary>
    Private Const ComboBoxWidthFor5Buttons As Integer = 203
    ' Ribbon colors.
    Public Const RibbonColorBlue As Integer = 0
    ''' <summary>
    ''' These Integer constants hold the same values as the RibbonColorEx members below, so either
    ''' form can be compared with CurrentRibbonColor. If a value changes in one place but not the
    ''' other, the two will disagree.
    ''' </summary>
    Public Const RibbonColorSilver As Integer = 1
    Public Const RibbonColorBlack As Integer = 2
    ''' <summary>
    ''' RibbonColorEx is a typed form of the same three choices: rcBlue, rcSilver and rcDoronBlack
    ''' map one-for-one onto 0, 1 and 2.
    ''' </summary>
    Public Enum RibbonColorEx
        rcBlue = 0
        rcSilver = 1
        ''' <summary>
        ''' This member is named rcDoronBlack while the matching constant is RibbonColorBlack; both
        ''' hold 2.
        ''' </summary>
        rcDoronBlack = 2
    End Enum

    '****************************************************************
    '*                Module Level Variables
    '****************************************************************
    Public Shared ShowQuickAccessDropDownSave As Boolean = False
    ''' <summary>
    ''' Like the Save flag above, each of these flags is Shared, so there is one value per process,
    ''' not per form. InitializeQuickAccessToolbarFlags is called on every load and every unload of
    ''' the ribbon.
    ''' </summary>
    Public Shared ShowQuickAccessDropDownPrintGraphics As Boolean = False
    Public Shared ShowQuickAccessDropDownUndo As Boolean = False
    Public Shared ShowQuickAccessDropDownRedo As Boolean = False
    Public Shared ShowQuickAccessDropDownModelLock As Boolean = False
    Public Shared ShowQuickAccessDropDownRubberbandZoom As Boolean = False
    Public Shared ShowQuickAccessDropDownRestoreFullView As Boolean = False
    Public Shared ShowQuickAccessDropDownSetDefault3DView As Boolean = False
    Public Shared ShowQuickAccessDropDownRotate3DView As Boolean = False
    Public Shared ShowQuickAccessDropDownRefreshWindow As Boolean = False
    Public Shared ShowQuickAccessDropDownSetDisplayOptions As Boolean = False
    Public Shared ShowQuickAccessDropDownSelectPointer As Boolean = False
    Public Shared ShowQuickAccessDropDownSelectAll As Boolean = False
    Public Shared ShowQuickAccessDropDownGetPreviousSelection As Boolean = False
    Public Shared ShowQuickAccessDropDownClearSelection As Boolean = False
    Public Shared ShowQuickAccessDropDownShowUndeformedShape As Boolean = False
    Public Shared ShowQuickAccessDropDownShowBridgeSuperstructureForcesStresses As Boolean = False
    Public Shared ShowQuickAccessDropDownShowTables As Boolean = False
    Public Shared ShowQuickAccessDropDownInteractiveDatabaseEditing As Boolean = False
    ''' <summary>
    ''' Counting Save, twenty flags are declared here, one per Quick Access command name, and every
    ''' one starts False.
    ''' </summary>
    Public Shared ShowQuickAccessDropDownRunAnalysis As Boolean = False
    ''' <summary>
    ''' Holds one of the RibbonColor constants above and starts at blue. It is Shared, so all forms
    ''' in the process see the same value.
    ''' </summary>
    Public Shared CurrentRibbonColor As Integer = RibbonColorBlue
    ''' <summary>
    ''' RibbonIsMinimized starts False and, being Shared, is one value for all forms. LoadRibbon and
    ''' UnloadRibbon do not set it directly.
    ''' </summary>
    Public Shared RibbonIsMinimized As Boolean = False

    '****************************************************************
    '*                Ribbon Level Subs and Functions
    '****************************************************************
    Public Shared Function LoadRibbon(ByRef mdiMe As MainForm, ByRef msMain As MenuStrip, ByRef NumberPlugIns As Integer, ByRef PlugInText() As String) As Boolean

        ' Show the ribbon and hide the menu.
        mdiMe.Ribbon1.Visible = True
        ' Enabled is set to True on every load. Only the SAP2000 branch below turns it off again,
        ' so a later load in another edition brings the ribbon back.
        mdiMe.Ribbon1.Enabled = True
        ' Both strips are reached through the form fields mdiMe.msMain and mdiMe.tsMain. They are
        ' hidden, not emptied, so the classic menu and toolbar keep their items while the ribbon
        ' is shown.
        mdiMe.msMain.Visible = False
        mdiMe.tsMain.Visible = False

        ' Disable the Ribbon in SAP2000
        If mdiMe.ProgramName = "SAP2000" Then
            ' The test is an exact string match under the default binary comparison, so only the
            ' exact spelling "SAP2000" disables the ribbon. Any other ProgramName keeps the
            ' Enabled value set just above.
            mdiMe.Ribbon1.Enabled = False
            ' Disabling the control is not the only step here. This call also turns off the
            ' ribbon's global hook.
            mdiMe.Ribbon1.SetGlobalHookInActive()
        End If

        ' Load the ribbon.
        LoadRibbonOrbit(mdiMe)
        ' The orb's main menu is built inside LoadRibbonOrbit before the option items are loaded.
        ' UnloadRibbon likewise clears MenuItems before OptionItems.
        LoadRibbonOrbitOptionItems(mdiMe)

        ' Set up the Quick Access toolbar.
        InitializeQuickAccessToolbarFlags()
        ' The reset comes before the drop-down items are built and the buttons are shown, so both
        ' steps run with every flag back at False.
        LoadRibbonQuickAccessDropDownItems(mdiMe)
        ' LoadRibbon always passes True here.
        SetQuickAccessToolbarButtonsVisibility(mdiMe, True)

        ' Load the ribbon tabs.
        LoadRibbonTabs(mdiMe, NumberPlugIns, PlugInText)
        ' The result is always True, so callers cannot use it to tell whether a step failed.
        Return True
    End Function

    ''' <summary>
    ''' Empties the orb menu, the orb options, the Quick Access drop-down, the Quick Access items
    ''' and the tabs, in that order. It does not hide the ribbon or show msMain and tsMain again;
    ''' those stay as LoadRibbon left them.
    ''' </summary>
    Public Shared Function UnloadRibbon(ByRef mdiMe As MainForm, ByRef msMain As MenuStrip) As Boolean

        ' Clear the ribbon objects.
        mdiMe.Ribbon1.OrbDropDown.MenuItems.Clear()
        ' Both orb collections are emptied, so a following LoadRibbon, which adds orb menu items
        ' again, does not append them after the old ones.
        mdiMe.Ribbon1.OrbDropDown.OptionItems.Clear()
        ' The flags are reset between clearing the orb menu and clearing the toolbar. LoadRibbon
        ' resets them again before building the toolbar.
        InitializeQuickAccessToolbarFlags()
        ' The Quick Access toolbar's drop-down list is cleared before its visible items.
        mdiMe.Ribbon1.QuickAccessToolbar.DropDownButton.DropDownItems.Clear()
        mdiMe.Ribbon1.QuickAccessToolbar.Items.Clear()
        ' Clearing Tabs empties the tab strip, so the next LoadRibbonTabs call begins with no tabs
        ' present.
        mdiMe.Ribbon1.Tabs.Clear()
    End Function

    ''' <summary>
    ''' Sets the orb and help images and the orb's access letter, then builds the orb's main menu.
    ''' ByRef on mdiMe would let the method replace the caller's form reference, but here it only
    ''' sets properties on the form.
    ''' </summary>
    Private Shared Function LoadRibbonOrbit(ByRef mdiMe As MainForm) As Boolean
        mdiMe.Ribbon1.OrbImage = My.Resources.CSiBridgeOrb
        ' The letter is stored as a string, the same form the menu items use for AltKey.
        mdiMe.Ribbon1.OrbitAltKey = "F"
        mdiMe.Ribbon1.HelpImage = My.Resources.CSiHelp
        ' LoadRibbonOrbitDropDownItems appends to MenuItems without clearing it first.
        ' UnloadRibbon therefore has to run between two loads, or every entry would appear twice.
        LoadRibbonOrbitDropDownItems(mdiMe)
    End Function

    ''' <summary>
    ''' Builds the orb menu top to bottom in Add order, in six groups split by separators: New,
    ''' Open, Save and Save As; Import and Export; Batch File; Print and Report; Pictures; Settings
    ''' and Language. That makes twelve buttons and five separators.
    ''' </summary>
    Private Shared Function LoadRibbonOrbitDropDownItems(ByRef mdiMe As MainForm) As Boolean
        ' Create the size for the drop-down button.
        Dim dropDownArrowSize As Size
        ' Size is a structure, so Dim without New already gives a zero size; only Height and Width
        ' are then set, to 4 and 10.
        dropDownArrowSize.Height = 4
        ' Because Size is a value type, each DropDownArrowSize assignment below copies it.
        ' Changing this variable after an assignment would not alter a button that has already
        ' been set.
        dropDownArrowSize.Width = 10
        ' Create the menu items.
        Dim orbButton As CSIRibbon.RibbonOrbMenuItem = New CSIRibbon.RibbonOrbMenuItem
        ' Text and ToolTipTitle are each filled by a GetTranslation call with the identical
        ' argument pair. Every call in this code passes "Ribbon" as the second argument.
        orbButton.Text = xForm.GetTranslation("New", "Ribbon")
        ' The Name values all begin with Orb and are distinct across this menu and the Import
        ' submenu, so each item can be told apart by name.
        orbButton.Name = "OrbNew"
        ' The access letters in this menu are N, O, S, A, I, E, B, P, R, C, T and L, all
        ' different. A new item here needs a letter outside that set.
        orbButton.AltKey = "N"
        ' Only the four file commands get a ShortCutKey; the items from Import down set none.
        orbButton.ShortCutKey = "Ctrl+N"
        orbButton.Image = My.Resources.miNew32
        orbButton.ToolTipTitle = xForm.GetTranslation("New", "Ribbon")
        orbButton.ToolTip = xForm.GetTranslation("Create a new model.", "Ribbon")
        ' Add order is display order, so moving an Add call moves that item in the menu.
        mdiMe.Ribbon1.OrbDropDown.MenuItems.Add(orbButton)
        ' A new object must be created before its properties are set. Without New, the lines below
        ' would overwrite the item that was just added.
        orbButton = New CSIRibbon.RibbonOrbMenuItem
        orbButton.Text = xForm.GetTranslation("Open", "Ribbon")
        orbButton.Name = "OrbOpen"
        orbButton.AltKey = "O"
        orbButton.ShortCutKey = "Ctrl+O"
        orbButton.Image = My.Resources.miOpen32
        orbButton.ToolTipTitle = xForm.GetTranslation("Open", "Ribbon")
        orbButton.ToolTip = xForm.GetTranslation("Open an existing model.", "Ribbon")
        mdiMe.Ribbon1.OrbDropDown.MenuItems.Add(orbButton)
        orbButton = New CSIRibbon.RibbonOrbMenuItem
        orbButton.Text = xForm.GetTranslation("Save", "Ribbon")
        orbButton.Name = "OrbSave"
        orbButton.AltKey = "S"
        orbButton.ShortCutKey = "Ctrl+S"
        orbButton.Image = My.Resources.miSave32
        orbButton.ToolTipTitle = xForm.GetTranslation("Save", "Ribbon")
        orbButton.ToolTip = xForm.GetTranslation("Save a model.", "Ribbon")
        mdiMe.Ribbon1.OrbDropDown.MenuItems.Add(orbButton)
        orbButton = New CSIRibbon.RibbonOrbMenuItem
        orbButton.Text = xForm.GetTranslation("Save As", "Ribbon")
        orbButton.Name = "OrbSaveAs"
        orbButton.AltKey = "A"
        ' Save As takes Ctrl+Shift+S, so its shortcut differs from Save's Ctrl+S.
        orbButton.ShortCutKey = "Ctrl+Shift+S"
        orbButton.Image = My.Resources.miSaveAs32
        orbButton.ToolTipTitle = xForm.GetTranslation("Save As", "Ribbon")
        orbButton.ToolTip = xForm.GetTranslation("Save a model with a new name.", "Ribbon")
        mdiMe.Ribbon1.OrbDropDown.MenuItems.Add(orbButton)
        ' Separators split the menu into groups: file commands, import/export, batch,
        ' print/report, pictures, and settings/language.
        Dim orbSep As CSIRibbon.RibbonSeparator = New CSIRibbon.RibbonSeparator
        ' Each later separator is also created with New rather than adding this object again, so
        ' every group break is its own entry.
        mdiMe.Ribbon1.OrbDropDown.MenuItems.Add(orbSep)

        orbButton = New CSIRibbon.RibbonOrbMenuItem
        orbButton.Text = xForm.GetTranslation("Import", "Ribbon")
        orbButton.Name = "OrbImport"
        orbButton.AltKey = "I"
        orbButton.Image = My.Resources.miImport32
        orbButton.ToolTipTitle = xForm.GetTranslation("Import", "Ribbon")
        orbButton.ToolTip = xForm.GetTranslation("Import a file.", "Ribbon")
        ' Drop-down items open their submenu to the left and share the arrow size set above.
        orbButton.Style = CSIRibbon.RibbonButtonStyle.DropDown
        orbButton.DropDownArrowDirection = CSIRibbon.RibbonArrowDirection.Left
        ' The same dropDownArrowSize value goes to all seven drop-down buttons: Import, Export,
        ' Print, Report, Pictures, Settings and Language.
        orbButton.DropDownArrowSize = dropDownArrowSize
        ' The submenu is filled before the button is added to the orb menu.
        LoadRibbonOrbitDropDownImportItems(mdiMe, orbButton)
        mdiMe.Ribbon1.OrbDropDown.MenuItems.Add(orbButton)
        orbButton = New CSIRibbon.RibbonOrbMenuItem
        orbButton.Text = xForm.GetTranslation("Export", "Ribbon")
        orbButton.Name = "OrbExport"
        orbButton.AltKey = "E"
        orbButton.Image = My.Resources.miExport32
        orbButton.ToolTipTitle = xForm.GetTranslation("Export", "Ribbon")
        orbButton.ToolTip = xForm.GetTranslation("Export a file.", "Ribbon")
        orbButton.Style = CSIRibbon.RibbonButtonStyle.DropDown
        orbButton.DropDownArrowDirection = CSIRibbon.RibbonArrowDirection.Left
        orbButton.DropDownArrowSize = dropDownArrowSize
        ' Export gets the same drop-down style, left arrow and arrow size as Import before its own
        ' submenu loader runs.
        LoadRibbonOrbitDropDownExportItems(mdiMe, orbButton)
        mdiMe.Ribbon1.OrbDropDown.MenuItems.Add(orbButton)

        orbSep = New CSIRibbon.RibbonSeparator
        mdiMe.Ribbon1.OrbDropDown.MenuItems.Add(orbSep)

        orbButton = New CSIRibbon.RibbonOrbMenuItem
        ' Batch File sets no Style, no ShortCutKey and no submenu, so it stands alone between two
        ' separators as a single command.
        orbButton.Text = xForm.GetTranslation("Batch File", "Ribbon")
        orbButton.Name = "OrbBatchFile"
        orbButton.AltKey = "B"
        orbButton.Image = My.Resources.miBatchFiles
        orbButton.ToolTipTitle = xForm.GetTranslation("Batch File", "Ribbon")
        orbButton.ToolTip = xForm.GetTranslation("Run models in a batch file.", "Ribbon")
        mdiMe.Ribbon1.OrbDropDown.MenuItems.Add(orbButton)

        orbSep = New CSIRibbon.RibbonSeparator
        mdiMe.Ribbon1.OrbDropDown.MenuItems.Add(orbSep)

        ' Print and Report form one group; both are drop-downs whose submenus come from their own
        ' loader calls.
        orbButton = New CSIRibbon.RibbonOrbMenuItem
        orbButton.Text = xForm.GetTranslation("Print", "Ribbon")
        orbButton.Name = "OrbPrint"
        orbButton.AltKey = "P"
        orbButton.Image = My.Resources.miPrint32
        orbButton.ToolTipTitle = xForm.GetTranslation("Print", "Ribbon")
        orbButton.ToolTip = xForm.GetTranslation("Print graphics or tables.", "Ribbon")
        orbButton.Style = CSIRibbon.RibbonButtonStyle.DropDown
        orbButton.DropDownArrowDirection = CSIRibbon.RibbonArrowDirection.Left
        orbButton.DropDownArrowSize = dropDownArrowSize
        LoadRibbonOrbitDropDownPrintItems(mdiMe, orbButton)
        mdiMe.Ribbon1.OrbDropDown.MenuItems.Add(orbButton)
        orbButton = New CSIRibbon.RibbonOrbMenuItem
        orbButton.Text = xForm.GetTranslation("Report", "Ribbon")
        orbButton.Name = "OrbReport"
        orbButton.AltKey = "R"
        orbButton.Image = My.Resources.miReport32
        orbButton.ToolTipTitle = xForm.GetTranslation("Report", "Ribbon")
        orbButton.ToolTip = xForm.GetTranslation("Create reports.", "Ribbon")
        orbButton.Style = CSIRibbon.RibbonButtonStyle.DropDown
        orbButton.DropDownArrowDirection = CSIRibbon.RibbonArrowDirection.Left
        orbButton.DropDownArrowSize = dropDownArrowSize
        LoadRibbonOrbitDropDownReportItems(mdiMe, orbButton)
        mdiMe.Ribbon1.OrbDropDown.MenuItems.Add(orbButton)

        orbSep = New CSIRibbon.RibbonSeparator
        mdiMe.Ribbon1.OrbDropDown.MenuItems.Add(orbSep)

        orbButton = New CSIRibbon.RibbonOrbMenuItem
        orbButton.Text = xForm.GetTranslation("Pictures", "Ribbon")
        orbButton.Name = "OrbPictures"
        ' The key is C because Print already uses P.
        orbButton.AltKey = "C"
        orbButton.Image = My.Resources.miPictures32
        orbButton.ToolTipTitle = xForm.GetTranslation("Pictures", "Ribbon")
        orbButton.ToolTip = xForm.GetTranslation("Capture pictures and videos.", "Ribbon")
        orbButton.Style = CSIRibbon.RibbonButtonStyle.DropDown
        orbButton.DropDownArrowDirection = CSIRibbon.RibbonArrowDirection.Left
        orbButton.DropDownArrowSize = dropDownArrowSize
        LoadRibbonOrbitDropDownPictureItems(mdiMe, orbButton)
        mdiMe.Ribbon1.OrbDropDown.MenuItems.Add(orbButton)

        orbSep = New CSIRibbon.RibbonSeparator
        mdiMe.Ribbon1.OrbDropDown.MenuItems.Add(orbSep)

        orbButton = New CSIRibbon.RibbonOrbMenuItem
        orbButton.Text = xForm.GetTranslation("Settings", "Ribbon")
        orbButton.Name = "OrbSettings"
        ' Settings takes T because Save already holds S.
        orbButton.AltKey = "T"
        orbButton.Image = My.Resources.miSettings32
        orbButton.ToolTipTitle = xForm.GetTranslation("Settings", "Ribbon")
        orbButton.ToolTip = xForm.GetTranslation("Set units, tolerances, project information and other settings.", "Ribbon")
        orbButton.Style = CSIRibbon.RibbonButtonStyle.DropDown
        orbButton.DropDownArrowDirection = CSIRibbon.RibbonArrowDirection.Left
        orbButton.DropDownArrowSize = dropDownArrowSize
        LoadRibbonOrbitDropDownSettingItems(mdiMe, orbButton)
        mdiMe.Ribbon1.OrbDropDown.MenuItems.Add(orbButton)
        orbButton = New CSIRibbon.RibbonOrbMenuItem
        orbButton.Text = xForm.GetTranslation("Language", "Ribbon")
        orbButton.Name = "OrbLanguage"
        ' Language uses L and shares the last group with Settings, after the fifth separator.
        orbButton.AltKey = "L"
        orbButton.Image = My.Resources.miLanguage32
        orbButton.ToolTipTitle = xForm.GetTranslation("Language", "Ribbon")
        orbButton.ToolTip = xForm.GetTranslation("Change program language.", "Ribbon")
        orbButton.Style = CSIRibbon.RibbonButtonStyle.DropDown
        orbButton.DropDownArrowDirection = CSIRibbon.RibbonArrowDirection.Left
        orbButton.DropDownArrowSize = dropDownArrowSize
        LoadRibbonOrbitDropDownLanguageItems(mdiMe, orbButton)
        ' Language is the last item added, so it sits at the bottom of the orb menu.
        mdiMe.Ribbon1.OrbDropDown.MenuItems.Add(orbButton)
    End Function

    ''' <summary>
    ''' Fills the Import button's submenu with thirteen description items split by five separators.
    ''' Only btn.DropDownItems is changed; btn itself is added to the orb menu by the caller after
    ''' this returns.
    ''' </summary>
    Private Shared Function LoadRibbonOrbitDropDownImportItems(ByRef mdiMe As MainForm, ByRef btn As CSIRibbon.RibbonOrbMenuItem) As Boolean
        ' Submenu entries use Description text instead of the ToolTipTitle/ToolTip pair used in
        ' the parent menu.
        Dim insBtn As CSIRibbon.RibbonDescriptionMenuItem
        ' AltKey values in this submenu are also distinct. SDNF uses F, AutoCAD D, STAAD/GTSTRUDL
        ' R and StruCAD*3D U because their first letters are already taken.
        insBtn = New CSIRibbon.RibbonDescriptionMenuItem
        insBtn.Image = My.Resources.miImportText32
        insBtn.Text = xForm.GetTranslation("Text", "Ribbon")
        insBtn.Name = "OrbImportText"
        insBtn.AltKey = "T"
        insBtn.Description = xForm.GetTranslation("Import a text file.", "Ribbon")
        ' The Add calls fix the submenu order: Text, Excel and Access first, then Sap2000, then on
        ' down to LandXML at the bottom.
        btn.DropDownItems.Add(insBtn)
        insBtn = New CSIRibbon.RibbonDescriptionMenuItem
        insBtn.Image = My.Resources.miImportExcel32
        insBtn.Text = xForm.GetTranslation("Excel", "Ribbon")
        insBtn.Name = "OrbImportExcel"
        insBtn.AltKey = "E"
        insBtn.Description = xForm.GetTranslation("Import a Microsoft Excel file.", "Ribbon")
        btn.DropDownItems.Add(insBtn)
        insBtn = New CSIRibbon.RibbonDescriptionMenuItem
        insBtn.Image = My.Resources.miImportAccess32
        insBtn.Text = xForm.GetTranslation("Access", "Ribbon")
        insBtn.Name = "OrbImportAccess"
        insBtn.AltKey = "A"
        insBtn.Description = xForm.GetTranslation("Import a Microsoft Access file.", "Ribbon")
        btn.DropDownItems.Add(insBtn)
        ' Separators group the formats: office files, SAP2000, steel exchange formats, CAD
        ' formats, other analysis programs, and LandXML.
        Dim insSep As CSIRibbon.RibbonSeparator = New CSIRibbon.RibbonSeparator
        btn.DropDownItems.Add(insSep)
        insBtn = New CSIRibbon.RibbonDescriptionMenuItem
        insBtn.Image = My.Resources.miImportSDB32
        ' The Text string is "Sap2000" while the description says SAP2000; each string is passed
        ' to GetTranslation exactly as written.
        insBtn.Text = xForm.GetTranslation("Sap2000", "Ribbon")
        insBtn.Name = "OrbImportSap2000"
        insBtn.AltKey = "S"
        insBtn.Description = xForm.GetTranslation("Import a SAP2000 .sdb file.", "Ribbon")
        btn.DropDownItems.Add(insBtn)

        ' This separator closes the single-entry SAP2000 group and opens the CIS/2 and SDNF group.
        insSep = New CSIRibbon.RibbonSeparator
        btn.DropDownItems.Add(insSep)
        insBtn = New CSIRibbon.RibbonDescriptionMenuItem
        insBtn.Image = My.Resources.miImportCIS232
        insBtn.Text = xForm.GetTranslation("CIS/2", "Ribbon")
        insBtn.Name = "OrbImportCIS2"
        insBtn.AltKey = "C"
        insBtn.Description = xForm.GetTranslation("Import a CIS/2 Step file.", "Ribbon")
        btn.DropDownItems.Add(insBtn)
        insBtn = New CSIRibbon.RibbonDescriptionMenuItem
        insBtn.Image = My.Resources.miImportSDNF32
        insBtn.Text = xForm.GetTranslation("SDNF", "Ribbon")
        insBtn.Name = "OrbImportSDNF"
        insBtn.AltKey = "F"
        insBtn.Description = xForm.GetTranslation("Import a steel detailing neutral file.", "Ribbon")
        btn.DropDownItems.Add(insBtn)

        ' This separator starts the CAD group of AutoCAD, IFC and IGES.
        insSep = New CSIRibbon.RibbonSeparator
        btn.DropDownItems.Add(insSep)
        insBtn = New CSIRibbon.RibbonDescriptionMenuItem
        insBtn.Image = My.Resources.miImportAutoCadDXF32
        insBtn.Text = xForm.GetTranslation("AutoCAD", "Ribbon")
        insBtn.Name = "OrbImportAutoCad"
        insBtn.AltKey = "D"
        insBtn.Description = xForm.GetTranslation("Import an AutoCAD .dxf file.", "Ribbon")
        btn.DropDownItems.Add(insBtn)
        insBtn = New CSIRibbon.RibbonDescriptionMenuItem
        insBtn.Image = My.Resources.miImportIFC32
        insBtn.Text = xForm.GetTranslation("IFC", "Ribbon")
        insBtn.Name = "OrbImportIFC"
        insBtn.AltKey = "I"
        insBtn.Description = xForm.GetTranslation("Import an IFC .ifc file.", "Ribbon")
        btn.DropDownItems.Add(insBtn)
        insBtn = New CSIRibbon.RibbonDescriptionMenuItem
        insBtn.Image = My.Resources.miImportIGES32
        insBtn.Text = xForm.GetTranslation("IGES", "Ribbon")
        insBtn.Name = "OrbImportIGES"
        ' G is used because IFC already holds I.
        insBtn.AltKey = "G"
        insBtn.Description = xForm.GetTranslation("Import an IGES .igs file.", "Ribbon")
        btn.DropDownItems.Add(insBtn)
        insSep = New CSIRibbon.RibbonSeparator
        btn.DropDownItems.Add(insSep)
        insBtn = New CSIRibbon.RibbonDescriptionMenuItem
        insBtn.Image = My.Resources.miImportNastran32
        insBtn.Text = xForm.GetTranslation("Nastran", "Ribbon")
        insBtn.Name = "OrbImportNastran"
        ' N is used here although New uses it in the parent menu. The letters within this submenu,
        ' T, E, A, S, C, F, D, I, G, N, R, U and L, are distinct among themselves.
        insBtn.AltKey = "N"
        insBtn.Description = xForm.GetTranslation("Import a Nastran .dat file.", "Ribbon")
        btn.DropDownItems.Add(insBtn)
        insBtn = New CSIRibbon.RibbonDescriptionMenuItem
        insBtn.Image = My.Resources.miImportSTAAD32
        insBtn.Text = xForm.GetTranslation("STAAD/GTSTRUDL", "Ribbon")
        insBtn.Name = "OrbImportSTAADGTSTRUDL"
        insBtn.AltKey = "R"
        insBtn.Description = xForm.GetTranslation("Import a STAAD/GTSTRUDL .std/.gti file.", "Ribbon")
        btn.DropDownItems.Add(insBtn)
        insBtn = New CSIRibbon.RibbonDescriptionMenuItem
        insBtn.Image = My.Resources.miImportStruCad32
        insBtn.Text = xForm.GetTranslation("StruCAD*3D", "Ribbon")
        insBtn.Name = "OrbImportStruCAD3D"
        insBtn.AltKey = "U"
        insBtn.Description = xForm.GetTranslation("Import a StruCAD*3D file.", "Ribbon")
        btn.DropDownItems.Add(insBtn)

        insSep = New CSIRibbon.RibbonSeparator
        btn.DropDownItems.Add(insSep)
        insBtn = New CSIRibbon.RibbonDescriptionMenuItem
        ' LandXML is the only entry in the last group, after the fifth separator.
        insBtn.Image = My.Resources.miImportLandXML32
        insBtn.Text = xForm.GetTranslation("LandXML", "Ribbon")
        insBtn.Name = "OrbImportLandXML"
        insBtn.AltKey = "L"
        ' Only this description says the file goes into an existing model. The item's other
        ' settings follow the same pattern as the other import entries.
        insBtn.Description = xForm.GetTranslation("Import a LandXML file into an existing model.", "Ribbon")
        btn.DropDownItems.Add(insBtn)
    End Function
End Class
