Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Dim DockPanelSkin1 As ZENLELIXForm.DockPanelSkin = New ZENLELIXForm.DockPanelSkin()
        Dim AutoHideStripSkin1 As ZENLELIXForm.AutoHideStripSkin = New ZENLELIXForm.AutoHideStripSkin()
        Dim DockPanelGradient1 As ZENLELIXForm.DockPanelGradient = New ZENLELIXForm.DockPanelGradient()
        Dim TabGradient1 As ZENLELIXForm.TabGradient = New ZENLELIXForm.TabGradient()
        Dim DockPaneStripSkin1 As ZENLELIXForm.DockPaneStripSkin = New ZENLELIXForm.DockPaneStripSkin()
        Dim DockPaneStripGradient1 As ZENLELIXForm.DockPaneStripGradient = New ZENLELIXForm.DockPaneStripGradient()
        Dim TabGradient2 As ZENLELIXForm.TabGradient = New ZENLELIXForm.TabGradient()
        Dim DockPanelGradient2 As ZENLELIXForm.DockPanelGradient = New ZENLELIXForm.DockPanelGradient()
        Dim TabGradient3 As ZENLELIXForm.TabGradient = New ZENLELIXForm.TabGradient()
        Dim DockPaneStripToolWindowGradient1 As ZENLELIXForm.DockPaneStripToolWindowGradient = New ZENLELIXForm.DockPaneStripToolWindowGradient()
        Dim TabGradient4 As ZENLELIXForm.TabGradient = New ZENLELIXForm.TabGradient()
        Dim TabGradient5 As ZENLELIXForm.TabGradient = New ZENLELIXForm.TabGradient()
        Dim DockPanelGradient3 As ZENLELIXForm.DockPanelGradient = New ZENLELIXForm.DockPanelGradient()
        Dim TabGradient6 As ZENLELIXForm.TabGradient = New ZENLELIXForm.TabGradient()
        Dim TabGradient7 As ZENLELIXForm.TabGradient = New ZENLELIXForm.TabGradient()
        Me.imageList = New System.Windows.Forms.ImageList(Me.components)
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.toolBarButtonNew = New System.Windows.Forms.ToolStripButton()
        Me.toolBarButtonOpen = New System.Windows.Forms.ToolStripButton()
        Me.toolBarButtonSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolBarButtonSolutionExplorer = New System.Windows.Forms.ToolStripButton()
        Me.toolBarButtonPropertyWindow = New System.Windows.Forms.ToolStripButton()
        Me.toolBarButtonToolbox = New System.Windows.Forms.ToolStripButton()
        Me.toolBarButtonOutputWindow = New System.Windows.Forms.ToolStripButton()
        Me.toolBarButtonTaskList = New System.Windows.Forms.ToolStripButton()
        Me.toolBarButtonSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolBarButtonLayoutByCode = New System.Windows.Forms.ToolStripButton()
        Me.toolBarButtonLayoutByXml = New System.Windows.Forms.ToolStripButton()
        Me.Ribbon1 = New ZENLELIXRibbon.Ribbon()
        Me.r = New ZENLELIXRibbon.RibbonTab()
        Me.tabEdit = New ZENLELIXRibbon.RibbonTab()
        Me.tabView = New ZENLELIXRibbon.RibbonTab()
        Me.tabDefine = New ZENLELIXRibbon.RibbonTab()
        Me.tabDraw = New ZENLELIXRibbon.RibbonTab()
        Me.tabBridge = New ZENLELIXRibbon.RibbonTab()
        Me.tabSelect = New ZENLELIXRibbon.RibbonTab()
        Me.tabAssign = New ZENLELIXRibbon.RibbonTab()
        Me.tabAnalyze = New ZENLELIXRibbon.RibbonTab()
        Me.tabDisplay = New ZENLELIXRibbon.RibbonTab()
        Me.tabDesign = New ZENLELIXRibbon.RibbonTab()
        Me.tabOptions = New ZENLELIXRibbon.RibbonTab()
        Me.tabTools = New ZENLELIXRibbon.RibbonTab()
        Me.tabHelp = New ZENLELIXRibbon.RibbonTab()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.cboUnits = New System.Windows.Forms.ComboBox()
        Me.tsDesign = New System.Windows.Forms.ToolStrip()
        Me.tsAssignPoint = New System.Windows.Forms.ToolStrip()
        Me.ddb = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsAssignLine = New System.Windows.Forms.ToolStrip()
        Me.tsAssignArea = New System.Windows.Forms.ToolStrip()
        Me.msMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDefine = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBridge = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDraw = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelect = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAssign = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAnalyze = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDisplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDesign = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.dockPanel = New ZENLELIXForm.DockPanel()
        Me.tsBridge = New System.Windows.Forms.ToolStrip()
        Me.tsDefine = New System.Windows.Forms.ToolStrip()
        Me.tsDisplay = New System.Windows.Forms.ToolStrip()
        Me.tsEdit = New System.Windows.Forms.ToolStrip()
        Me.tsSelect = New System.Windows.Forms.ToolStrip()
        Me.tsSnap = New System.Windows.Forms.ToolStrip()
        Me.tsView = New System.Windows.Forms.ToolStrip()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdRunCancel = New System.Windows.Forms.Button()
        Me.cmdRunDetails = New System.Windows.Forms.Button()
        Me.cmdRunMoreLess = New System.Windows.Forms.Button()
        Me.panStatus = New System.Windows.Forms.Panel()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.lblXY = New System.Windows.Forms.Label()
        Me.hsbSpeed = New System.Windows.Forms.HScrollBar()
        Me.cmdVectorDown = New System.Windows.Forms.Button()
        Me.cmdVectorUp = New System.Windows.Forms.Button()
        Me.cmdAnimation = New System.Windows.Forms.Button()
        Me.cboCSys = New System.Windows.Forms.ComboBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.tmrAutoSave = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripSplitButton1 = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tmrToolbarClick = New System.Windows.Forms.Timer(Me.components)
        Me.tsDraw = New System.Windows.Forms.ToolStrip()
        Me.tsMain.SuspendLayout()
        Me.tsAssignPoint.SuspendLayout()
        Me.msMain.SuspendLayout()
        Me.panStatus.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'imageList
        '
        Me.imageList.Images.AddStrip(CType(resources.GetObject("imageList.ImageStrip"), System.Drawing.Image))
        Me.imageList.TransparentColor = System.Drawing.Color.Transparent
        Me.imageList.Images.SetKeyName(0, "")
        Me.imageList.Images.SetKeyName(1, "")
        Me.imageList.Images.SetKeyName(2, "")
        Me.imageList.Images.SetKeyName(3, "")
        Me.imageList.Images.SetKeyName(4, "")
        Me.imageList.Images.SetKeyName(5, "")
        Me.imageList.Images.SetKeyName(6, "")
        Me.imageList.Images.SetKeyName(7, "")
        Me.imageList.Images.SetKeyName(8, "")
        '
        'tsMain
        '
        Me.tsMain.CanOverflow = False
        Me.tsMain.Dock = System.Windows.Forms.DockStyle.None
        Me.tsMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMain.ImageList = Me.imageList
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolBarButtonNew, Me.toolBarButtonOpen, Me.toolBarButtonSeparator1, Me.toolBarButtonSolutionExplorer, Me.toolBarButtonPropertyWindow, Me.toolBarButtonToolbox, Me.toolBarButtonOutputWindow, Me.toolBarButtonTaskList, Me.toolBarButtonSeparator2, Me.toolBarButtonLayoutByCode, Me.toolBarButtonLayoutByXml})
        Me.tsMain.Location = New System.Drawing.Point(112, 326)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(222, 25)
        Me.tsMain.TabIndex = 11
        '
        'toolBarButtonNew
        '
        Me.toolBarButtonNew.ImageIndex = 0
        Me.toolBarButtonNew.Name = "toolBarButtonNew"
        Me.toolBarButtonNew.Size = New System.Drawing.Size(23, 22)
        Me.toolBarButtonNew.ToolTipText = "New"
        '
        'toolBarButtonOpen
        '
        Me.toolBarButtonOpen.ImageIndex = 1
        Me.toolBarButtonOpen.Name = "toolBarButtonOpen"
        Me.toolBarButtonOpen.Size = New System.Drawing.Size(23, 22)
        Me.toolBarButtonOpen.ToolTipText = "Open"
        '
        'toolBarButtonSeparator1
        '
        Me.toolBarButtonSeparator1.Name = "toolBarButtonSeparator1"
        Me.toolBarButtonSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'toolBarButtonSolutionExplorer
        '
        Me.toolBarButtonSolutionExplorer.ImageIndex = 2
        Me.toolBarButtonSolutionExplorer.Name = "toolBarButtonSolutionExplorer"
        Me.toolBarButtonSolutionExplorer.Size = New System.Drawing.Size(23, 22)
        Me.toolBarButtonSolutionExplorer.ToolTipText = "Solution Explorer"
        '
        'toolBarButtonPropertyWindow
        '
        Me.toolBarButtonPropertyWindow.ImageIndex = 3
        Me.toolBarButtonPropertyWindow.Name = "toolBarButtonPropertyWindow"
        Me.toolBarButtonPropertyWindow.Size = New System.Drawing.Size(23, 22)
        Me.toolBarButtonPropertyWindow.ToolTipText = "Property Window"
        '
        'toolBarButtonToolbox
        '
        Me.toolBarButtonToolbox.ImageIndex = 4
        Me.toolBarButtonToolbox.Name = "toolBarButtonToolbox"
        Me.toolBarButtonToolbox.Size = New System.Drawing.Size(23, 22)
        Me.toolBarButtonToolbox.ToolTipText = "Tool Box"
        '
        'toolBarButtonOutputWindow
        '
        Me.toolBarButtonOutputWindow.ImageIndex = 5
        Me.toolBarButtonOutputWindow.Name = "toolBarButtonOutputWindow"
        Me.toolBarButtonOutputWindow.Size = New System.Drawing.Size(23, 22)
        Me.toolBarButtonOutputWindow.ToolTipText = "Output Window"
        '
        'toolBarButtonTaskList
        '
        Me.toolBarButtonTaskList.ImageIndex = 6
        Me.toolBarButtonTaskList.Name = "toolBarButtonTaskList"
        Me.toolBarButtonTaskList.Size = New System.Drawing.Size(23, 22)
        Me.toolBarButtonTaskList.ToolTipText = "Task List"
        '
        'toolBarButtonSeparator2
        '
        Me.toolBarButtonSeparator2.Name = "toolBarButtonSeparator2"
        Me.toolBarButtonSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'toolBarButtonLayoutByCode
        '
        Me.toolBarButtonLayoutByCode.ImageIndex = 7
        Me.toolBarButtonLayoutByCode.Name = "toolBarButtonLayoutByCode"
        Me.toolBarButtonLayoutByCode.Size = New System.Drawing.Size(23, 22)
        Me.toolBarButtonLayoutByCode.ToolTipText = "Show Layout By Code"
        '
        'toolBarButtonLayoutByXml
        '
        Me.toolBarButtonLayoutByXml.ImageIndex = 8
        Me.toolBarButtonLayoutByXml.Name = "toolBarButtonLayoutByXml"
        Me.toolBarButtonLayoutByXml.Size = New System.Drawing.Size(23, 22)
        Me.toolBarButtonLayoutByXml.ToolTipText = "Show layout by predefined XML file"
        '
        'Ribbon1
        '
        Me.Ribbon1.AltItem = Nothing
        Me.Ribbon1.AltKeyDisplayStage = ZENLELIXRibbon.AltKeyDisplayStages.None
        Me.Ribbon1.AltKeyTipsAreOn = False
        Me.Ribbon1.AltPreviousChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.Ribbon1.BorderMode = ZENLELIXRibbon.RibbonWindowMode.Glassed
        Me.Ribbon1.CTRLKeyIsDown = False
        Me.Ribbon1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Ribbon1.HelpImage = Nothing
        Me.Ribbon1.Location = New System.Drawing.Point(0, 0)
        Me.Ribbon1.Minimized = False
        Me.Ribbon1.Name = "Ribbon1"
        Me.Ribbon1.OrbDropDown.BorderRoundness = 8
        Me.Ribbon1.OrbDropDown.ItemLinked = Nothing
        Me.Ribbon1.OrbDropDown.Location = New System.Drawing.Point(0, 0)
        Me.Ribbon1.OrbDropDown.Name = ""
        Me.Ribbon1.OrbDropDown.Size = New System.Drawing.Size(527, 72)
        Me.Ribbon1.OrbDropDown.TabIndex = 0
        Me.Ribbon1.OrbImage = Nothing
        Me.Ribbon1.OrbitAltKey = Nothing
        Me.Ribbon1.QuickAccessToolbar.AltKey = Nothing
        Me.Ribbon1.QuickAccessToolbar.HelpContextID = 0
        Me.Ribbon1.QuickAccessToolbar.Image = Nothing
        Me.Ribbon1.QuickAccessToolbar.MaxSizeMode = ZENLELIXRibbon.RibbonElementSizeMode.Compact
        Me.Ribbon1.QuickAccessToolbar.MinSizeMode = ZENLELIXRibbon.RibbonElementSizeMode.Compact
        Me.Ribbon1.QuickAccessToolbar.Name = Nothing
        Me.Ribbon1.QuickAccessToolbar.Tag = Nothing
        Me.Ribbon1.QuickAccessToolbar.Text = Nothing
        Me.Ribbon1.QuickAccessToolbar.ToolTip = Nothing
        Me.Ribbon1.QuickAccessToolbar.ToolTipImage = Nothing
        Me.Ribbon1.QuickAccessToolbar.ToolTipTitle = Nothing
        Me.Ribbon1.Size = New System.Drawing.Size(940, 138)
        Me.Ribbon1.TabIndex = 15
        Me.Ribbon1.Tabs.Add(Me.r)
        Me.Ribbon1.Tabs.Add(Me.tabEdit)
        Me.Ribbon1.Tabs.Add(Me.tabView)
        Me.Ribbon1.Tabs.Add(Me.tabDefine)
        Me.Ribbon1.Tabs.Add(Me.tabDraw)
        Me.Ribbon1.Tabs.Add(Me.tabBridge)
        Me.Ribbon1.Tabs.Add(Me.tabSelect)
        Me.Ribbon1.Tabs.Add(Me.tabAssign)
        Me.Ribbon1.Tabs.Add(Me.tabAnalyze)
        Me.Ribbon1.Tabs.Add(Me.tabDisplay)
        Me.Ribbon1.Tabs.Add(Me.tabDesign)
        Me.Ribbon1.Tabs.Add(Me.tabOptions)
        Me.Ribbon1.Tabs.Add(Me.tabTools)
        Me.Ribbon1.Tabs.Add(Me.tabHelp)
        Me.Ribbon1.TabSpacing = 6
        Me.Ribbon1.Text = "Ribbon1"
        Me.Ribbon1.TooltipPopup = Nothing
        Me.Ribbon1.TooltipPopUpShowed = False
        Me.Ribbon1.UseTimmer = False
        '
        'r
        '
        Me.r.AltKey = Nothing
        Me.r.Name = Nothing
        Me.r.Tag = Nothing
        Me.r.Text = "File"
        '
        'tabEdit
        '
        Me.tabEdit.AltKey = Nothing
        Me.tabEdit.Name = Nothing
        Me.tabEdit.Tag = Nothing
        Me.tabEdit.Text = "Edit"
        '
        'tabView
        '
        Me.tabView.AltKey = Nothing
        Me.tabView.Name = Nothing
        Me.tabView.Tag = Nothing
        Me.tabView.Text = "View"
        '
        'tabDefine
        '
        Me.tabDefine.AltKey = Nothing
        Me.tabDefine.Name = Nothing
        Me.tabDefine.Tag = Nothing
        Me.tabDefine.Text = "Define"
        '
        'tabDraw
        '
        Me.tabDraw.AltKey = Nothing
        Me.tabDraw.Name = Nothing
        Me.tabDraw.Tag = Nothing
        Me.tabDraw.Text = "Draw"
        '
        'tabBridge
        '
        Me.tabBridge.AltKey = Nothing
        Me.tabBridge.Name = Nothing
        Me.tabBridge.Tag = Nothing
        Me.tabBridge.Text = "Bridge"
        '
        'tabSelect
        '
        Me.tabSelect.AltKey = Nothing
        Me.tabSelect.Name = Nothing
        Me.tabSelect.Tag = Nothing
        Me.tabSelect.Text = "Select"
        '
        'tabAssign
        '
        Me.tabAssign.AltKey = Nothing
        Me.tabAssign.Name = Nothing
        Me.tabAssign.Tag = Nothing
        Me.tabAssign.Text = "Assign"
        '
        'tabAnalyze
        '
        Me.tabAnalyze.AltKey = Nothing
        Me.tabAnalyze.Name = Nothing
        Me.tabAnalyze.Tag = Nothing
        Me.tabAnalyze.Text = "Analyze"
        '
        'tabDisplay
        '
        Me.tabDisplay.AltKey = Nothing
        Me.tabDisplay.Name = Nothing
        Me.tabDisplay.Tag = Nothing
        Me.tabDisplay.Text = "Display"
        '
        'tabDesign
        '
        Me.tabDesign.AltKey = Nothing
        Me.tabDesign.Name = Nothing
        Me.tabDesign.Tag = Nothing
        Me.tabDesign.Text = "Design"
        '
        'tabOptions
        '
        Me.tabOptions.AltKey = Nothing
        Me.tabOptions.Name = Nothing
        Me.tabOptions.Tag = Nothing
        Me.tabOptions.Text = "Options"
        '
        'tabTools
        '
        Me.tabTools.AltKey = Nothing
        Me.tabTools.Name = Nothing
        Me.tabTools.Tag = Nothing
        Me.tabTools.Text = "Tools"
        '
        'tabHelp
        '
        Me.tabHelp.AltKey = Nothing
        Me.tabHelp.Name = Nothing
        Me.tabHelp.Tag = Nothing
        Me.tabHelp.Text = "Help"
        '
        'cboUnits
        '
        Me.cboUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUnits.FormattingEnabled = True
        Me.cboUnits.Location = New System.Drawing.Point(445, 3)
        Me.cboUnits.MaxDropDownItems = 16
        Me.cboUnits.Name = "cboUnits"
        Me.HelpProvider1.SetShowHelp(Me.cboUnits, True)
        Me.cboUnits.Size = New System.Drawing.Size(85, 21)
        Me.cboUnits.TabIndex = 51
        '
        'tsDesign
        '
        Me.tsDesign.CanOverflow = False
        Me.tsDesign.Dock = System.Windows.Forms.DockStyle.None
        Me.tsDesign.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsDesign.Location = New System.Drawing.Point(124, 243)
        Me.tsDesign.Name = "tsDesign"
        Me.tsDesign.Size = New System.Drawing.Size(102, 25)
        Me.tsDesign.TabIndex = 22
        '
        'tsAssignPoint
        '
        Me.tsAssignPoint.Dock = System.Windows.Forms.DockStyle.None
        Me.tsAssignPoint.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsAssignPoint.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ddb})
        Me.tsAssignPoint.Location = New System.Drawing.Point(375, 186)
        Me.tsAssignPoint.Name = "tsAssignPoint"
        Me.tsAssignPoint.Size = New System.Drawing.Size(16, 25)
        Me.tsAssignPoint.TabIndex = 23
        '
        'ddb
        '
        Me.ddb.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ddb.Name = "ddb"
        Me.ddb.Size = New System.Drawing.Size(13, 22)
        '
        'tsAssignLine
        '
        Me.tsAssignLine.CanOverflow = False
        Me.tsAssignLine.Dock = System.Windows.Forms.DockStyle.None
        Me.tsAssignLine.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsAssignLine.Location = New System.Drawing.Point(538, 191)
        Me.tsAssignLine.Name = "tsAssignLine"
        Me.tsAssignLine.Size = New System.Drawing.Size(102, 25)
        Me.tsAssignLine.TabIndex = 24
        '
        'tsAssignArea
        '
        Me.tsAssignArea.CanOverflow = False
        Me.tsAssignArea.Dock = System.Windows.Forms.DockStyle.None
        Me.tsAssignArea.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsAssignArea.Location = New System.Drawing.Point(538, 229)
        Me.tsAssignArea.Name = "tsAssignArea"
        Me.tsAssignArea.Size = New System.Drawing.Size(102, 25)
        Me.tsAssignArea.TabIndex = 25
        '
        'msMain
        '
        Me.msMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuView, Me.mnuDefine, Me.mnuBridge, Me.mnuDraw, Me.mnuSelect, Me.mnuAssign, Me.mnuAnalyze, Me.mnuDisplay, Me.mnuDesign, Me.mnuOptions, Me.mnuTools, Me.mnuHelp})
        Me.msMain.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.msMain.Location = New System.Drawing.Point(0, 138)
        Me.msMain.Name = "msMain"
        Me.msMain.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.msMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.msMain.Size = New System.Drawing.Size(940, 24)
        Me.msMain.TabIndex = 28
        Me.msMain.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuEdit
        '
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(39, 20)
        Me.mnuEdit.Text = "&Edit"
        '
        'mnuView
        '
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(44, 20)
        Me.mnuView.Text = "&View"
        '
        'mnuDefine
        '
        Me.mnuDefine.Name = "mnuDefine"
        Me.mnuDefine.Size = New System.Drawing.Size(53, 20)
        Me.mnuDefine.Text = "&Define"
        '
        'mnuBridge
        '
        Me.mnuBridge.Name = "mnuBridge"
        Me.mnuBridge.Size = New System.Drawing.Size(53, 20)
        Me.mnuBridge.Text = "&Bridge"
        '
        'mnuDraw
        '
        Me.mnuDraw.Name = "mnuDraw"
        Me.mnuDraw.Size = New System.Drawing.Size(46, 20)
        Me.mnuDraw.Text = "D&raw"
        '
        'mnuSelect
        '
        Me.mnuSelect.Name = "mnuSelect"
        Me.mnuSelect.Size = New System.Drawing.Size(50, 20)
        Me.mnuSelect.Text = "&Select"
        '
        'mnuAssign
        '
        Me.mnuAssign.Name = "mnuAssign"
        Me.mnuAssign.Size = New System.Drawing.Size(54, 20)
        Me.mnuAssign.Text = "&Assign"
        '
        'mnuAnalyze
        '
        Me.mnuAnalyze.Name = "mnuAnalyze"
        Me.mnuAnalyze.Size = New System.Drawing.Size(60, 20)
        Me.mnuAnalyze.Text = "A&nalyze"
        '
        'mnuDisplay
        '
        Me.mnuDisplay.Name = "mnuDisplay"
        Me.mnuDisplay.Size = New System.Drawing.Size(57, 20)
        Me.mnuDisplay.Text = "Dis&play"
        '
        'mnuDesign
        '
        Me.mnuDesign.Name = "mnuDesign"
        Me.mnuDesign.Size = New System.Drawing.Size(55, 20)
        Me.mnuDesign.Text = "Desi&gn"
        '
        'mnuOptions
        '
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "&Options"
        '
        'mnuTools
        '
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(48, 20)
        Me.mnuTools.Text = "&Tools"
        '
        'mnuHelp
        '
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "&Help"
        '
        'dockPanel
        '
        Me.dockPanel.ActiveAutoHideContent = Nothing
        Me.dockPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dockPanel.DockBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dockPanel.DockBottomPortion = 150.0R
        Me.dockPanel.DockLeftPortion = 200.0R
        Me.dockPanel.DockRightPortion = 200.0R
        Me.dockPanel.DockTopPortion = 150.0R
        Me.dockPanel.DocumentStyle = ZENLELIXForm.DocumentStyle.DockingWindow
        Me.dockPanel.DocumentTabStripLocation = ZENLELIXForm.DocumentTabStripLocation.Top
        Me.dockPanel.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World, CType(0, Byte))
        Me.dockPanel.Location = New System.Drawing.Point(0, 138)
        Me.dockPanel.Name = "dockPanel"
        Me.dockPanel.RightToLeftLayout = True
        Me.dockPanel.Size = New System.Drawing.Size(940, 309)
        DockPanelGradient1.EndColor = System.Drawing.SystemColors.ControlLight
        DockPanelGradient1.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        DockPanelGradient1.StartColor = System.Drawing.SystemColors.ControlLight
        AutoHideStripSkin1.DockStripGradient = DockPanelGradient1
        TabGradient1.EndColor = System.Drawing.SystemColors.Control
        TabGradient1.ImageForeColor = System.Drawing.SystemColors.ControlDark
        TabGradient1.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        TabGradient1.StartColor = System.Drawing.SystemColors.Control
        TabGradient1.TextColor = System.Drawing.SystemColors.ControlDarkDark
        AutoHideStripSkin1.TabGradient = TabGradient1
        DockPanelSkin1.AutoHideStripSkin = AutoHideStripSkin1
        TabGradient2.EndColor = System.Drawing.SystemColors.ControlLightLight
        TabGradient2.ImageForeColor = System.Drawing.SystemColors.ControlDark
        TabGradient2.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        TabGradient2.StartColor = System.Drawing.SystemColors.ControlLightLight
        TabGradient2.TextColor = System.Drawing.SystemColors.ControlText
        DockPaneStripGradient1.ActiveTabGradient = TabGradient2
        DockPanelGradient2.EndColor = System.Drawing.SystemColors.Control
        DockPanelGradient2.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        DockPanelGradient2.StartColor = System.Drawing.SystemColors.Control
        DockPaneStripGradient1.DockStripGradient = DockPanelGradient2
        TabGradient3.EndColor = System.Drawing.SystemColors.ControlLight
        TabGradient3.ImageForeColor = System.Drawing.SystemColors.ControlDark
        TabGradient3.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        TabGradient3.StartColor = System.Drawing.SystemColors.ControlLight
        TabGradient3.TextColor = System.Drawing.SystemColors.ControlText
        DockPaneStripGradient1.InactiveTabGradient = TabGradient3
        DockPaneStripSkin1.DocumentGradient = DockPaneStripGradient1
        TabGradient4.EndColor = System.Drawing.SystemColors.ActiveCaption
        TabGradient4.ImageForeColor = System.Drawing.SystemColors.ControlDark
        TabGradient4.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        TabGradient4.StartColor = System.Drawing.SystemColors.GradientActiveCaption
        TabGradient4.TextColor = System.Drawing.SystemColors.ActiveCaptionText
        DockPaneStripToolWindowGradient1.ActiveCaptionGradient = TabGradient4
        TabGradient5.EndColor = System.Drawing.SystemColors.Control
        TabGradient5.ImageForeColor = System.Drawing.SystemColors.ControlDark
        TabGradient5.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        TabGradient5.StartColor = System.Drawing.SystemColors.Control
        TabGradient5.TextColor = System.Drawing.SystemColors.ControlText
        DockPaneStripToolWindowGradient1.ActiveTabGradient = TabGradient5
        DockPanelGradient3.EndColor = System.Drawing.SystemColors.ControlLight
        DockPanelGradient3.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        DockPanelGradient3.StartColor = System.Drawing.SystemColors.ControlLight
        DockPaneStripToolWindowGradient1.DockStripGradient = DockPanelGradient3
        TabGradient6.EndColor = System.Drawing.SystemColors.GradientInactiveCaption
        TabGradient6.ImageForeColor = System.Drawing.SystemColors.ControlDark
        TabGradient6.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        TabGradient6.StartColor = System.Drawing.SystemColors.GradientInactiveCaption
        TabGradient6.TextColor = System.Drawing.SystemColors.ControlText
        DockPaneStripToolWindowGradient1.InactiveCaptionGradient = TabGradient6
        TabGradient7.EndColor = System.Drawing.Color.Transparent
        TabGradient7.ImageForeColor = System.Drawing.SystemColors.ControlDark
        TabGradient7.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        TabGradient7.StartColor = System.Drawing.Color.Transparent
        TabGradient7.TextColor = System.Drawing.SystemColors.ControlDarkDark
        DockPaneStripToolWindowGradient1.InactiveTabGradient = TabGradient7
        DockPaneStripSkin1.ToolWindowGradient = DockPaneStripToolWindowGradient1
        DockPanelSkin1.DockPaneStripSkin = DockPaneStripSkin1
        Me.dockPanel.Skin = DockPanelSkin1
        Me.dockPanel.TabIndex = 9
        '
        'tsBridge
        '
        Me.tsBridge.CanOverflow = False
        Me.tsBridge.Dock = System.Windows.Forms.DockStyle.None
        Me.tsBridge.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsBridge.Location = New System.Drawing.Point(419, 211)
        Me.tsBridge.Name = "tsBridge"
        Me.tsBridge.Size = New System.Drawing.Size(102, 25)
        Me.tsBridge.TabIndex = 31
        '
        'tsDefine
        '
        Me.tsDefine.CanOverflow = False
        Me.tsDefine.Dock = System.Windows.Forms.DockStyle.None
        Me.tsDefine.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsDefine.Location = New System.Drawing.Point(419, 256)
        Me.tsDefine.Name = "tsDefine"
        Me.tsDefine.Size = New System.Drawing.Size(102, 25)
        Me.tsDefine.TabIndex = 32
        '
        'tsDisplay
        '
        Me.tsDisplay.CanOverflow = False
        Me.tsDisplay.Dock = System.Windows.Forms.DockStyle.None
        Me.tsDisplay.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsDisplay.Location = New System.Drawing.Point(419, 304)
        Me.tsDisplay.Name = "tsDisplay"
        Me.tsDisplay.Size = New System.Drawing.Size(102, 25)
        Me.tsDisplay.TabIndex = 33
        '
        'tsEdit
        '
        Me.tsEdit.CanOverflow = False
        Me.tsEdit.Dock = System.Windows.Forms.DockStyle.None
        Me.tsEdit.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsEdit.Location = New System.Drawing.Point(644, 304)
        Me.tsEdit.Name = "tsEdit"
        Me.tsEdit.Size = New System.Drawing.Size(102, 25)
        Me.tsEdit.TabIndex = 34
        '
        'tsSelect
        '
        Me.tsSelect.CanOverflow = False
        Me.tsSelect.Dock = System.Windows.Forms.DockStyle.None
        Me.tsSelect.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsSelect.Location = New System.Drawing.Point(419, 345)
        Me.tsSelect.Name = "tsSelect"
        Me.tsSelect.Size = New System.Drawing.Size(102, 25)
        Me.tsSelect.TabIndex = 35
        '
        'tsSnap
        '
        Me.tsSnap.CanOverflow = False
        Me.tsSnap.Dock = System.Windows.Forms.DockStyle.None
        Me.tsSnap.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsSnap.Location = New System.Drawing.Point(737, 191)
        Me.tsSnap.Name = "tsSnap"
        Me.tsSnap.Size = New System.Drawing.Size(102, 25)
        Me.tsSnap.TabIndex = 36
        '
        'tsView
        '
        Me.tsView.CanOverflow = False
        Me.tsView.Dock = System.Windows.Forms.DockStyle.None
        Me.tsView.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsView.Location = New System.Drawing.Point(737, 243)
        Me.tsView.Name = "tsView"
        Me.tsView.Size = New System.Drawing.Size(102, 25)
        Me.tsView.TabIndex = 37
        '
        'cmdRunCancel
        '
        Me.cmdRunCancel.Location = New System.Drawing.Point(859, 2)
        Me.cmdRunCancel.Name = "cmdRunCancel"
        Me.cmdRunCancel.Size = New System.Drawing.Size(66, 21)
        Me.cmdRunCancel.TabIndex = 49
        Me.cmdRunCancel.Text = "Cancel"
        Me.cmdRunCancel.UseVisualStyleBackColor = True
        '
        'cmdRunDetails
        '
        Me.cmdRunDetails.Location = New System.Drawing.Point(752, 2)
        Me.cmdRunDetails.Name = "cmdRunDetails"
        Me.cmdRunDetails.Size = New System.Drawing.Size(101, 22)
        Me.cmdRunDetails.TabIndex = 48
        Me.cmdRunDetails.Text = "Show Details..."
        Me.cmdRunDetails.UseVisualStyleBackColor = True
        '
        'cmdRunMoreLess
        '
        Me.cmdRunMoreLess.Location = New System.Drawing.Point(685, 2)
        Me.cmdRunMoreLess.Name = "cmdRunMoreLess"
        Me.cmdRunMoreLess.Size = New System.Drawing.Size(61, 22)
        Me.cmdRunMoreLess.TabIndex = 47
        Me.cmdRunMoreLess.Text = "Less"
        Me.cmdRunMoreLess.UseVisualStyleBackColor = True
        '
        'panStatus
        '
        Me.panStatus.Controls.Add(Me.ProgressBar)
        Me.panStatus.Controls.Add(Me.lblXY)
        Me.panStatus.Controls.Add(Me.hsbSpeed)
        Me.panStatus.Controls.Add(Me.cmdVectorDown)
        Me.panStatus.Controls.Add(Me.cmdVectorUp)
        Me.panStatus.Controls.Add(Me.cmdAnimation)
        Me.panStatus.Controls.Add(Me.cboCSys)
        Me.panStatus.Controls.Add(Me.cboUnits)
        Me.panStatus.Controls.Add(Me.cmdRunMoreLess)
        Me.panStatus.Controls.Add(Me.cmdRunCancel)
        Me.panStatus.Controls.Add(Me.cmdRunDetails)
        Me.panStatus.Controls.Add(Me.lblStatus)
        Me.panStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panStatus.Location = New System.Drawing.Point(0, 423)
        Me.panStatus.Name = "panStatus"
        Me.panStatus.Size = New System.Drawing.Size(940, 24)
        Me.panStatus.TabIndex = 50
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(559, 2)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(91, 21)
        Me.ProgressBar.TabIndex = 50
        '
        'lblXY
        '
        Me.lblXY.Location = New System.Drawing.Point(600, 0)
        Me.lblXY.Name = "lblXY"
        Me.lblXY.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.lblXY.Size = New System.Drawing.Size(800, 24)
        Me.lblXY.TabIndex = 58
        Me.lblXY.Text = "lblXY"
        Me.lblXY.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'hsbSpeed
        '
        Me.hsbSpeed.Location = New System.Drawing.Point(132, 1)
        Me.hsbSpeed.Maximum = 99
        Me.hsbSpeed.Minimum = 1
        Me.hsbSpeed.Name = "hsbSpeed"
        Me.hsbSpeed.Size = New System.Drawing.Size(92, 21)
        Me.hsbSpeed.TabIndex = 56
        Me.hsbSpeed.Value = 1
        '
        'cmdVectorDown
        '
        Me.cmdVectorDown.Image = My.Resources.Resources.m2x
        Me.cmdVectorDown.Location = New System.Drawing.Point(227, 5)
        Me.cmdVectorDown.Name = "cmdVectorDown"
        Me.cmdVectorDown.Size = New System.Drawing.Size(36, 21)
        Me.cmdVectorDown.TabIndex = 55
        Me.cmdVectorDown.UseVisualStyleBackColor = True
        '
        'cmdVectorUp
        '
        Me.cmdVectorUp.Image = My.Resources.Resources.m1x
        Me.cmdVectorUp.Location = New System.Drawing.Point(260, 5)
        Me.cmdVectorUp.Name = "cmdVectorUp"
        Me.cmdVectorUp.Size = New System.Drawing.Size(36, 21)
        Me.cmdVectorUp.TabIndex = 54
        Me.cmdVectorUp.UseVisualStyleBackColor = True
        '
        'cmdAnimation
        '
        Me.cmdAnimation.Location = New System.Drawing.Point(302, 5)
        Me.cmdAnimation.Name = "cmdAnimation"
        Me.cmdAnimation.Size = New System.Drawing.Size(74, 21)
        Me.cmdAnimation.TabIndex = 53
        Me.cmdAnimation.UseVisualStyleBackColor = True
        '
        'cboCSys
        '
        Me.cboCSys.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCSys.FormattingEnabled = True
        Me.cboCSys.Location = New System.Drawing.Point(375, 3)
        Me.cboCSys.Name = "cboCSys"
        Me.cboCSys.Size = New System.Drawing.Size(100, 21)
        Me.cboCSys.TabIndex = 52
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(2, 5)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(47, 13)
        Me.lblStatus.TabIndex = 57
        Me.lblStatus.Text = "lblStatus"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripProgressBar1, Me.ToolStripSplitButton1, Me.ToolStripDropDownButton1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 401)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(940, 22)
        Me.StatusStrip1.TabIndex = 53
        Me.StatusStrip1.Text = "StatusStrip1"
        Me.StatusStrip1.Visible = False
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(121, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 16)
        Me.ToolStripProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ToolStripProgressBar1.Value = 50
        '
        'ToolStripSplitButton1
        '
        Me.ToolStripSplitButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripSplitButton1.Image = CType(resources.GetObject("ToolStripSplitButton1.Image"), System.Drawing.Image)
        Me.ToolStripSplitButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitButton1.Name = "ToolStripSplitButton1"
        Me.ToolStripSplitButton1.Size = New System.Drawing.Size(32, 20)
        Me.ToolStripSplitButton1.Text = "ToolStripSplitButton1"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(29, 20)
        Me.ToolStripDropDownButton1.Text = "ToolStripDropDownButton1"
        '
        'tmrToolbarClick
        '
        Me.tmrToolbarClick.Interval = 1
        '
        'tsDraw
        '
        Me.tsDraw.CanOverflow = False
        Me.tsDraw.Dock = System.Windows.Forms.DockStyle.None
        Me.tsDraw.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsDraw.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.tsDraw.Location = New System.Drawing.Point(343, 191)
        Me.tsDraw.Name = "tsDraw"
        Me.tsDraw.Size = New System.Drawing.Size(26, 102)
        Me.tsDraw.TabIndex = 55
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(940, 447)
        Me.Controls.Add(Me.tsDraw)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.panStatus)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.tsView)
        Me.Controls.Add(Me.tsSnap)
        Me.Controls.Add(Me.tsSelect)
        Me.Controls.Add(Me.tsDisplay)
        Me.Controls.Add(Me.tsDefine)
        Me.Controls.Add(Me.tsEdit)
        Me.Controls.Add(Me.tsBridge)
        Me.Controls.Add(Me.msMain)
        Me.Controls.Add(Me.tsDesign)
        Me.Controls.Add(Me.tsAssignPoint)
        Me.Controls.Add(Me.tsAssignLine)
        Me.Controls.Add(Me.tsAssignArea)
        Me.Controls.Add(Me.dockPanel)
        Me.Controls.Add(Me.Ribbon1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "MainForm"
        Me.Text = "Main Form"
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.tsAssignPoint.ResumeLayout(False)
        Me.tsAssignPoint.PerformLayout()
        Me.msMain.ResumeLayout(False)
        Me.msMain.PerformLayout()
        Me.panStatus.ResumeLayout(False)
        Me.panStatus.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
