' Builds the ribbon's Analysis tab by creating five panels and appending them to the given tab in
' a fixed order: Load Cases, Bridge, Lock, Analyze and Shape Finding. Every visible caption and
' tooltip passes through GetTranslation with the "Ribbon" context. Internal names and access keys
' are plain literals. One panel variable and one button variable are reused throughout. Each
' element is created, given its properties, and added to its container before the variable is
' pointed at the next one. The Load Cases panel hands its type drop-down and its
' add/copy/modify/delete controls to the shared helpers AddGeneralDropDownButton and
' AddEditingDataToPanel.
Imports ZenleLixAPIv1
Imports System.Runtime.InteropServices

Imports ZENLELIXForm.modGeneral
Imports ZENLELIXForm.modTranslation
Imports ZENLELIXForm.xForm
Imports ZENLELIXForm.modRibbon
Imports ZenleLixAPIv1.modEnums
Imports ZENLELIXRibbon

Partial Public Class xMDIBridge

#Region "Ribbon"

#Region "Analysis Tab"

    ''' <summary>
    ''' Appends the Analysis panels to tab and reports success through the function-name return
    ''' variable, which is set to True only as the last step. No path sets it to False, so a caller
    ''' sees True whenever construction finishes without an exception.
    ''' </summary>
    Private Shared Function LoadTabAnalysis(ByVal tab As RibbonTab) As Boolean
        Dim btn As RibbonButton

#Region "Load Cases Panel"
        ' Both variables are reused for every panel and separator below. Each panel is fully
        ' populated and added to tab before panel is assigned a new instance.
        Dim panel As RibbonPanel
        Dim RibbonSep As RibbonSeparator

        panel = New RibbonPanel()
        panel.Text = GetTranslation("Load Cases", "Ribbon")
        panel.Name = "LoadCases"
        panel.AltKey = "EL"

        ' The "more" tooltip is set only for this panel. The four later panels set
        ' ButtonMoreVisible to False instead.
        panel.ButtonMoreToolTipTitle = GetTranslation("Load Cases", "Ribbon")
        panel.ButtonMoreToolTip = GetTranslation("Show the Define Load Cases form.", "Ribbon")

        ' 32x32 icon
        panel.Image = My.Resources.miLoadCase32

        'Load Case Panel

        'Load Case Type Combo Box
        Dim ddText, ddName, ddAltKey, ddTipTitle, ddTip As String
        ' The drop-down reuses the panel's own 32x32 load-case image.
        Dim ddImage As Drawing.Image
        ddText = GetTranslation("Type", "Ribbon")
        ddName = "Type"
        ddAltKey = "L"
        ddTipTitle = GetTranslation("Type", "Ribbon")
        ddTip = GetTranslation("Click this button to select the load case type to show in the panel.", "Ribbon")
        ddImage = My.Resources.miLoadCase32

        ' In VB, Dim a(12) gives indices 0 through 12, so each array has 13 slots. Only 1 through
        ' 12 are filled below and slot 0 stays at its default. numItems is passed to the helper
        ' together with the arrays so that it knows the item count.
        Dim numItems As Integer
        numItems = 12
        Dim ddEnabled(numItems) As Boolean
        Dim ddN(numItems) As String
        Dim ddS(numItems) As String
        Dim ddAL(numItems) As String
        Dim ddT(numItems) As String
        Dim ddTT(numItems) As String
        Dim ddImg(numItems) As Drawing.Image

        ' Each drop-down item sets the same fields. ddEnabled is the Boolean flag, set to False
        ' for all twelve. ddN is the translated caption. ddS is an untranslated identifier that
        ' stays the same in every language. ddAL is the access letter and ddTT is the tooltip. All
        ' twelve items share the miFrameSection image.
        ddEnabled(1) = False
        ddN(1) = GetTranslation("All", "Ribbon")
        ddS(1) = "All"
        ddAL(1) = "A"
        ddTT(1) = GetTranslation("Show all load cases in the panel.", "Ribbon")
        ddImg(1) = My.Resources.miFrameSection

        ddEnabled(2) = False
        ddN(2) = GetTranslation("Static", "Ribbon")
        ddS(2) = "Static"
        ddAL(2) = "S"
        ddTT(2) = GetTranslation("Show static linear and nonlinear load cases in the panel.", "Ribbon")
        ddImg(2) = My.Resources.miFrameSection

        ddEnabled(3) = False
        ddN(3) = GetTranslation("Nonlinear Staged Construction", "Ribbon")
        ddS(3) = "NonlinearStagedConstruction"
        ddAL(3) = "N"
        ddTT(3) = GetTranslation("Show nonlinear staged construction load cases in the panel.", "Ribbon")
        ddImg(3) = My.Resources.miFrameSection

        ddEnabled(4) = False
        ddN(4) = GetTranslation("Multistep Static", "Ribbon")
        ddS(4) = "MultistepStatic"
        ddAL(4) = "U"
        ddTT(4) = GetTranslation("Show multistep static load cases in the panel.", "Ribbon")
        ddImg(4) = My.Resources.miFrameSection

        ddEnabled(5) = False
        ddN(5) = GetTranslation("Modal", "Ribbon")
        ddS(5) = "Modal"
        ddAL(5) = "M"
        ddTT(5) = GetTranslation("Show modal load cases in the panel.", "Ribbon")
        ddImg(5) = My.Resources.miFrameSection

        ddEnabled(6) = False
        ddN(6) = GetTranslation("Response Spectrum", "Ribbon")
        ddS(6) = "ResponseSpectrum"
        ddAL(6) = "R"
        ddTT(6) = GetTranslation("Show response spectrum load cases in the panel.", "Ribbon")
        ddImg(6) = My.Resources.miFrameSection

        ddEnabled(7) = False
        ddN(7) = GetTranslation("Time History", "Ribbon")
        ddS(7) = "TimeHistory"
        ddAL(7) = "H"
        ddTT(7) = GetTranslation("Show time history load cases in the panel.", "Ribbon")
        ddImg(7) = My.Resources.miFrameSection

        ddEnabled(8) = False
        ddN(8) = GetTranslation("Moving Load", "Ribbon")
        ddS(8) = "MovingLoad"
        ddAL(8) = "V"
        ddTT(8) = GetTranslation("Show moving load load cases in the panel.", "Ribbon")
        ddImg(8) = My.Resources.miFrameSection

        ddEnabled(9) = False
        ddN(9) = GetTranslation("Buckling", "Ribbon")
        ddS(9) = "Buckling"
        ddAL(9) = "B"
        ddTT(9) = GetTranslation("Show buckling load cases in the panel.", "Ribbon")
        ddImg(9) = My.Resources.miFrameSection

        ddEnabled(10) = False
        ddN(10) = GetTranslation("Steady State", "Ribbon")
        ddS(10) = "SteadyState"
        ddAL(10) = "T"
        ddTT(10) = GetTranslation("Show steady state load cases in the panel.", "Ribbon")
        ddImg(10) = My.Resources.miFrameSection

        ddEnabled(11) = False
        ddN(11) = GetTranslation("Power Spectral Density", "Ribbon")
        ddS(11) = "PowerSpectralDensity"
        ddAL(11) = "P"
        ddTT(11) = GetTranslation("Show power spectral density load cases in the panel.", "Ribbon")
        ddImg(11) = My.Resources.miFrameSection

        ddEnabled(12) = False
        ddN(12) = GetTranslation("Hyperstatic", "Ribbon")
        ddS(12) = "Hyperstatic"
        ddAL(12) = "Y"
        ddTT(12) = GetTranslation("Show hyperstatic load cases in the panel.", "Ribbon")
        ddImg(12) = My.Resources.miFrameSection

        ' The parallel arrays must stay aligned by index, because entry i of each array describes
        ' the same item. Adding a type means raising numItems and filling index 13 in every array.
        AddGeneralDropDownButton(panel, ddText, ddName, ddAltKey, ddTipTitle, ddTip, ddImage, numItems, ddEnabled, ddN, ddS, ddAL, ddT, ddTT, ddImg, False)

        ' Load Case Name Combo Box
        Dim LABEL(7) As String
        Dim editAltKey, editKey As String

        ' LABEL(7) allocates slots 0 through 7. Only 1 through 6 are filled: four command
        ' tooltips, then the caption and tooltip for the current-load-case field. They are handed
        ' over by position, so the index order carries meaning.
        LABEL(1) = GetTranslation("Add new load case.", "Ribbon")
        LABEL(2) = GetTranslation("Copy specified load case.", "Ribbon")
        LABEL(3) = GetTranslation("Modify/show specified load case.", "Ribbon")
        LABEL(4) = GetTranslation("Delete specified load case.", "Ribbon")
        LABEL(5) = GetTranslation("Current Load Case", "Ribbon")
        LABEL(6) = GetTranslation("The Copy, Modify and Delete commands are applied to the load case specified here.", "Ribbon")

        ' These two letters are passed with the labels as the editing control's access keys.
        editAltKey = "O"
        editKey = "D"

        ' The editing controls are added directly after the type drop-down, so they come before
        ' the separator and the three buttons.
        AddEditingDataToPanel(panel, LABEL, editAltKey, editKey, My.Resources.miItemLoadCase)

        ' The separator is added after the editing controls and before the three command buttons,
        ' which divides the panel into two groups.
        RibbonSep = New RibbonSeparator()
        panel.Items.Add(RibbonSep)

        ' Stages
        btn = New RibbonButton()

        ' Every button follows one sequence: a translated Text, a fixed Name, an access letter, a
        ' minimum size mode, a 32x32 image, a translated tooltip title and tip, then Items.Add.
        ' Name never passes through GetTranslation, so it is identical in every language while
        ' Text changes.
        btn.Text = GetTranslation("Schedule Stages", "Ribbon")
        btn.Name = "ScheduleStages"
        btn.AltKey = "S"
        ' Medium is set as the smallest size the button may be shown at.
        btn.MinSizeMode = RibbonElementSizeMode.Medium

        ' 32x32 icon
        btn.Image = My.Resources.miScheduleStages32

        btn.ToolTipTitle = GetTranslation("Schedule Stages", "Ribbon")
        btn.ToolTip = GetTranslation("Use construction scheduler to create staged construction load cases.", "Ribbon")

        ' The button must be added before btn is reassigned on the next New. After reassignment
        ' this reference is gone and the button would never reach the panel.
        panel.Items.Add(btn)      'add the button to the panel

        ' Convert Combos
        btn = New RibbonButton()

        btn.Text = GetTranslation("Convert Combos", "Ribbon")
        btn.Name = "ConvertCombos"
        btn.AltKey = "C"
        btn.MinSizeMode = RibbonElementSizeMode.Medium

        ' 32x32 icon
        btn.Image = My.Resources.miConvertCombos32

        btn.ToolTipTitle = GetTranslation("Convert Combos", "Ribbon")
        btn.ToolTip = GetTranslation("Convert load combinations to static nonlinear load cases.", "Ribbon")

        panel.Items.Add(btn)      'add the button to the panel


        ' Show Tree

        btn = New RibbonButton()

        btn.Text = GetTranslation("Show Tree", "Ribbon")
        btn.Name = "ShowTree"
        btn.AltKey = "T"
        btn.MinSizeMode = RibbonElementSizeMode.Medium

        ' 32x32 icon
        btn.Image = My.Resources.miShowLoadCaseTree32

        btn.ToolTipTitle = GetTranslation("Show Tree", "Ribbon")
        btn.ToolTip = GetTranslation("Show the load case tree.", "Ribbon")

        panel.Items.Add(btn)      'add the button to the panel

        ' The Load Cases panel is complete at this point. Adding it before the later panels makes
        ' it the first of the five in tab.Panels.
        tab.Panels.Add(panel)     'add the panel to the tab

#End Region 'Load Cases Panel


#Region "Bridge Panel"


        ' This panel and the three after it each hide the "more" button and so set no "more"
        ' tooltip. Their panel image matches their first button's image.
        panel = New RibbonPanel()
        panel.Text = GetTranslation("Bridge", "Ribbon")
        panel.Name = "Bridge"
        panel.ButtonMoreVisible = False

        ' 32x32 icon
        panel.Image = My.Resources.miBridgeResponse32

        ' This is the only button in the Bridge panel.
        btn = New RibbonButton()
        btn.Text = GetTranslation("Bridge Response", "Ribbon")
        btn.Name = "BridgeResponse"
        btn.AltKey = "B"
        btn.MinSizeMode = RibbonElementSizeMode.Medium

        ' 32x32 icon
        btn.Image = My.Resources.miBridgeResponse32

        btn.ToolTipTitle = GetTranslation("Bridge Response", "Ribbon")
        btn.ToolTip = GetTranslation("Specify the moving load case results that are to be saved.", "Ribbon")

        panel.Items.Add(btn)      'add the button to the panel

        tab.Panels.Add(panel)     'add the panel to the tab

#End Region 'Bridge Panel

#Region "ModelLock Panel"

        panel = New RibbonPanel()
        panel.Text = GetTranslation("Lock", "Ribbon")
        panel.Name = "Lock"
        panel.ButtonMoreVisible = False

        ' 32x32 icon
        panel.Image = My.Resources.miModelUnlocked32

        ' The button starts with the unlocked image. Its tooltip describes a toggle, but this
        ' method sets only the starting image.
        btn = New RibbonButton()
        btn.Text = GetTranslation("Model Lock", "Ribbon")
        btn.Name = "ModelLock"
        btn.AltKey = "K"
        btn.MinSizeMode = RibbonElementSizeMode.Medium

        ' 32x32 icon
        btn.Image = My.Resources.miModelUnlocked32

        btn.ToolTipTitle = GetTranslation("Model Lock", "Ribbon")
        btn.ToolTip = GetTranslation("Toggle to lock and unlock the model.", "Ribbon")

        panel.Items.Add(btn)      'add the button to the panel

        tab.Panels.Add(panel)     'add the panel to the tab

#End Region 'ModelLock Panel

#Region "Analyze Panel"

        ' The Analyze panel holds three buttons, added in the order options, run, last run.
        panel = New RibbonPanel()
        panel.Text = GetTranslation("Analyze", "Ribbon")
        panel.Name = "Analyze"
        panel.ButtonMoreVisible = False

        ' 32x32 icon
        panel.Image = My.Resources.miRunAnalysis32

        btn = New RibbonButton()
        btn.Text = GetTranslation("Analysis Options", "Ribbon")
        btn.Name = "AnalysisOptions"
        btn.AltKey = "A"
        btn.MinSizeMode = RibbonElementSizeMode.Medium

        ' 32x32 icon
        btn.Image = My.Resources.miAnalysisOptions32


        btn.ToolTipTitle = GetTranslation("Analysis Options", "Ribbon")
        btn.ToolTip = GetTranslation("Modify/show analysis options.", "Ribbon")

        panel.Items.Add(btn)      'add the button to the panel

        btn = New RibbonButton()
        btn.Text = GetTranslation("Run Analysis", "Ribbon")
        btn.Name = "RunAnalysis"
        btn.AltKey = "R"
        ' This is the only button in the tab that is given a ShortCutKey as well as an AltKey.
        btn.ShortCutKey = "F5"
        btn.MinSizeMode = RibbonElementSizeMode.Medium

        ' 32x32 icon
        btn.Image = My.Resources.miRunAnalysis32


        btn.ToolTipTitle = GetTranslation("Run Analysis", "Ribbon")
        btn.ToolTip = GetTranslation("Run the analysis.", "Ribbon")

        panel.Items.Add(btn)      'add the button to the panel

        btn = New RibbonButton()
        btn.Text = GetTranslation("Last Run", "Ribbon")
        btn.Name = "LastRun"
        btn.AltKey = "U"
        btn.MinSizeMode = RibbonElementSizeMode.Medium

        ' 32x32 icon
        btn.Image = My.Resources.miLastRunDetails32


        btn.ToolTipTitle = GetTranslation("Last Run", "Ribbon")
        btn.ToolTip = GetTranslation("Show details of the last run analysis.", "Ribbon")

        panel.Items.Add(btn)      'add the button to the panel

        tab.Panels.Add(panel)     'add the panel to the tab

#End Region 'Analyze Panel

#Region "Shape Finding Panel"

        ' Shape Finding is the last panel added, so it ends up last in tab.Panels.
        panel = New RibbonPanel()
        panel.Text = GetTranslation("Shape Finding", "Ribbon")
        panel.Name = "ShapeFinding"
        panel.ButtonMoreVisible = False

        ' 32x32 icon
        panel.Image = My.Resources.miModifyGeometry32

        btn = New RibbonButton()
        btn.Text = GetTranslation("Modify Geometry", "Ribbon")
        btn.Name = "ModifyGeometry"
        btn.AltKey = "G"
        btn.MinSizeMode = RibbonElementSizeMode.Medium

        ' 32x32 icon
        btn.Image = My.Resources.miModifyGeometry32

        btn.ToolTipTitle = GetTranslation("Modify Geometry", "Ribbon")
        btn.ToolTip = GetTranslation("Modify undeformed geometry.", "Ribbon")

        panel.Items.Add(btn)      'add the button to the panel

        ' Reset Geometry is paired with Modify Geometry in this panel and uses its own image,
        ' whereas the panel image is the one for Modify Geometry.
        btn = New RibbonButton()
        btn.Text = GetTranslation("Reset Geometry", "Ribbon")
        btn.Name = "ResetGeometry"
        btn.AltKey = "M"
        btn.MinSizeMode = RibbonElementSizeMode.Medium

        ' 32x32 icon
        btn.Image = My.Resources.miResetGeometry32


        btn.ToolTipTitle = GetTranslation("Reset Geometry", "Ribbon")
        btn.ToolTip = GetTranslation("Reset to original undeformed geometry.", "Ribbon")

        panel.Items.Add(btn)      'add the button to the panel

        ' After this add, all five panels are attached and nothing further is placed on the tab
        ' here.
        tab.Panels.Add(panel)     'add the panel to the tab

#End Region 'Shape Finding Panel

        ' This is the only assignment to the return value. Because it is the last statement, True
        ' means every panel above was built and added.
        LoadTabAnalysis = True
    End Function


#End Region 'Analysis Tab

#End Region 'Ribbon

End Class
