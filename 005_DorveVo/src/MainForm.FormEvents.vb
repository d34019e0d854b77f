' Main window event handlers that keep the ribbon, the docked child windows and their dx renderers
' in step with activation, resizing, keyboard input, menu clicks, loading and closing. Resize work
' is split across ResizeBegin, Resize and ResizeEnd, which share the FormResizing, m_IsResizing
' and PreviousWindowState flags. While FormLoading is True, which New sets and Load clears, Resize
' does nothing but record the window state. For the SAP2000 program, Load and FormClosing
' uninstall the dock panel hook around initialization and the MdiFormClosing event, then install
' it again. File and Edit menu clicks store the item name in m_ClickedItemName and start
' tmrToolbarClick instead of acting inside the click event.
Option Strict Off
Option Explicit On

Imports ZENLELIXForm
Imports ZENLELIXRibbon

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each docked ChildForm that has a dx gets its draw area refreshed and a dummy mouse move, and
    ''' then the present window's child is selected.
    ''' </summary>
    Private Sub MainForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Dim TI As Integer
        Dim ChildForm As ChildForm
        Dim CFI As Integer

        ' before setting focus to the child form, check whether the application is enabled.
        ' if it is not enabled, then this is the first time this child form has been activated
        ' and you do not want to give the focus yet.
        If Ribbon1.Enabled = True Then
            For TI = 0 To Me.dockPanel.Contents.Count - 1
                ChildForm = TryCast(dockPanel.Contents(TI), ChildForm)
                If ChildForm IsNot Nothing AndAlso ChildForm.dx IsNot Nothing Then
                    CFI = CInt(ChildForm.Tag)
                    cGdiPlus.RefreshModelWindowDrawArea(CFI)
                    ChildForm.performDummyMouseMoveFotPicDX()
                End If
            Next TI
            ChildForm = xMdi.GetChildForm(xApplication.PresentWindow)
            If ChildForm IsNot Nothing Then
                ChildForm.Select()
            End If
        Else
            ' When the ribbon is disabled, the same refresh runs only for SAP2000; any other
            ' program skips it and does nothing on this activation.
            If ProgramName = ProgramName_SAP2000 Then
                'redraw the windows for SAP whilst activating
                Dim TI1 As Integer
                Dim ChildForm1 As ChildForm
                Dim CFI1 As Integer
                For TI1 = 0 To Me.dockPanel.Contents.Count - 1
                    ChildForm1 = TryCast(dockPanel.Contents(TI1), ChildForm)
                    If ChildForm1 IsNot Nothing AndAlso ChildForm1.dx IsNot Nothing Then
                        CFI1 = CInt(ChildForm1.Tag)
                        cGdiPlus.RefreshModelWindowDrawArea(CFI1)
                        ChildForm1.performDummyMouseMoveFotPicDX()
                    End If
                Next TI1
                ' The selection happens only after every dx child has been refreshed, so the
                ' selected window is redrawn before it takes focus.
                ChildForm1 = xMdi.GetChildForm(xApplication.PresentWindow)
                If ChildForm1 IsNot Nothing Then
                    ChildForm1.Select()
                End If
            End If
        End If
    End Sub

    Private Sub HelpClicked(ByVal ObjectLinked As Object, ByVal ObjectName As String, ByVal ObjectHelpContext As Integer) Handles Ribbon1.HelpF1
        ' The same value, 431, is passed whatever object raised F1; the three handler arguments
        ' are not used.
        xApplication.CallBackObjectRibbon.HelpRequestedClicked(431)
    End Sub

    Private Sub DropDownClosed(ByVal ObjectLinked As Object) Handles Ribbon1.DropDown_Closed
        ' After a ribbon drop-down closes, every child with a dx renders one frame, so areas the
        ' drop-down covered are redrawn. Nothing is rendered while the ribbon is disabled.
        If Ribbon1.Enabled = True Then
            Dim TI As Integer
            Dim ChildForm As ChildForm

            For TI = 0 To Me.dockPanel.Contents.Count - 1
                ChildForm = TryCast(dockPanel.Contents(TI), ChildForm)
                If ChildForm IsNot Nothing AndAlso ChildForm.dx IsNot Nothing Then
                    Call ChildForm.dx.oneFrameRender()
                End If
            Next TI
        End If
    End Sub

    Private Sub MainForm_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        ' When the window loses activation while Alt key tips are showing, the popup is closed
        ' through the ribbon on xApplication.MDIMe.
        If Ribbon1.AltKeyTipsAreOn = True Then
            xApplication.MDIMe.Ribbon1.CloseToolTipPopUp()
        End If
    End Sub

    Private Sub MainForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Resume Next lets ExitApplication still run if a MdiFormDisposed handler throws.
        On Error Resume Next
        RaiseEvent MdiFormDisposed()
        Call ExitApplication()
    End Sub
    Private Sub MainForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The dock panel is disabled and layout is suspended once the form has closed, so no
        ' further docking or layout work runs during teardown. Layout is not resumed here.
        dockPanel.Enabled = False
        Me.SuspendLayout()
    End Sub
    Sub ExitApplication()

        On Error Resume Next
        ' The process thread and application are ended only when ProgramForRelease is True.
        ' Otherwise disposal ends without these calls.
        If xApplication.ProgramForRelease = True Then
            System.Windows.Forms.Application.ExitThread()
            System.Windows.Forms.Application.Exit()
        End If
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean
        Dim TI As Integer
        Dim ChildForm As ChildForm

        Try
            ' ApplicationClosing is raised before the MdiFormClosing event so its handlers can
            ' tell that shutdown is in progress. It is set back to False only when the close is
            ' cancelled.
            xApplication.ApplicationClosing = True
            Cancel = False
            ' The program's hook is turned off for the length of the MdiFormClosing event and
            ' turned back on right after it.
            If ProgramName = ProgramName_ZENLELIXBridge Then
                Ribbon1.SetGlobalHookInActive()
            ElseIf ProgramName = ProgramName_SAP2000 Then
                dockPanel.UnInstallHook()
                dockPanel.SetStopProcessingCoreHookproc(True)
            End If
            RaiseEvent MdiFormClosing(Cancel)
            If ProgramName = ProgramName_ZENLELIXBridge Then
                Ribbon1.SetGlobalHookActive()
            ElseIf ProgramName = ProgramName_SAP2000 Then
                dockPanel.InstallHook()
                dockPanel.SetStopProcessingCoreHookproc(False)
            End If
            ' If Cancel comes back True from the event, the close is undone: the closing flag is
            ' reset, e.Cancel stops the form from closing, and no renderer is disposed.
            If Cancel = True Then
                xApplication.ApplicationClosing = False
                e.Cancel = True
                Exit Sub
            End If
        Catch
        End Try
        ' Hooks are installed again here as well, so they are restored even when the first Try
        ' threw between turning them off and turning them back on.
        Try
            If ProgramName = ProgramName_ZENLELIXBridge Then
                Ribbon1.SetGlobalHookActive()
            ElseIf ProgramName = ProgramName_SAP2000 Then
                dockPanel.InstallHook()
                dockPanel.SetStopProcessingCoreHookproc(False)
            End If
        Catch
        End Try
        Try
            ' Every child with a dx has it disabled and disposed while the dock panel is disabled
            ' and layout is suspended. The panel is re-enabled after each child, and an exception
            ' ends the loop silently.
            For TI = 0 To xApplication.MDIMe.dockPanel.Contents.Count - 1
                ChildForm = TryCast(xApplication.MDIMe.dockPanel.Contents(TI), ChildForm)
                If ChildForm IsNot Nothing AndAlso ChildForm.dx IsNot Nothing Then
                    Me.SuspendLayout()
                    xApplication.MDIMe.dockPanel.Enabled = False
                    ChildForm.dx.Enabled = False
                    ChildForm.dx.DisposeAll()
                    ChildForm.dx.Dispose()
                    xApplication.MDIMe.dockPanel.Enabled = True
                    Me.ResumeLayout()
                End If
            Next TI
        Catch
        End Try
    End Sub
    Private Sub MainForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' The Print Screen key only hides ribbon popups and is not passed on to the ribbon. Every
        ' other key goes to the ribbon's key handling.
        If e.KeyCode = Keys.Snapshot Then
            Ribbon1.HidePopUps()
        Else
            Call Ribbon1.Ribbon_KeyDown(sender, e)
        End If
    End Sub

    Private Sub MainForm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Call Ribbon1.Ribbon_KeyPress(sender, e)
    End Sub

    Private Sub MainForm_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Snapshot Then
            Ribbon1.HidePopUps()
        Else
            Call Ribbon1.Ribbon_KeyUp(sender, e)
        End If
    End Sub

    Protected Overrides Function ProcessKeyEventArgs(ByRef msg As System.Windows.Forms.Message) As Boolean
        ' WParam of the key message is read as a Keys value.
        Dim ke As Keys = CType(CInt(msg.WParam), Keys)

        If ke = Keys.Snapshot Then
            Ribbon1.HidePopUps()
        End If
        ' While cSapDataStructures.ProgramActive is True, Alt and menu keys skip base processing,
        ' and the function returns its default False. Print Screen hides popups and then still
        ' reaches base processing.
        If (ke = Keys.LMenu Or ke = Keys.RMenu Or ke = Keys.Alt Or ke = Keys.Menu) AndAlso cSapDataStructures.ProgramActive Then
        Else
            Return MyBase.ProcessKeyEventArgs(msg)
        End If
    End Function

    ''' <summary>
    ''' LostFocus and Leave both close ribbon popups so none stay open once the form is no longer
    ''' focused.
    ''' </summary>
    Private Sub MainForm_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        Ribbon1.HidePopUps()
    End Sub

    Private Sub MainForm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        Ribbon1.HidePopUps()
    End Sub

    Private Sub MainForm_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin
        ' FormResizing stays True until ResizeEnd, which makes Resize skip its per-child DX work
        ' while the user drags a border.
        Ribbon1.HidePopUps()
        FormResizing = True
        Dim I As Integer
        Dim ChildForm As ChildForm
        Dim CFI As Integer

        ' For each child, animation is stopped and its dx is disabled. The device's current
        ' PresentationParameters are stored in PresentParameters before the size changes.
        For I = 0 To xApplication.MDIMe.dockPanel.Contents.Count - 1
            ChildForm = TryCast(xApplication.MDIMe.dockPanel.Contents(I), ChildForm)
            If ChildForm IsNot Nothing Then
                CFI = CInt(ChildForm.Tag)
                cAnimate.StopAnimation(CFI)
                If ChildForm.dx IsNot Nothing Then
                    ChildForm.dx.Enabled = False
                    ChildForm.dx.PresentParameters = ChildForm.dx.m_D3DDev.PresentationParameters
                End If
            End If
        Next I
        Call xMdi.SetAniControls(xApplication.PresentWindow)

    End Sub

    Private Sub MainForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Dim I As Integer
        Dim ChildForm As ChildForm
        Dim CFI As Integer
        Dim Wid As Integer

        ' During loading only the window state is recorded, so Resize events raised by
        ' InitializeComponent or Load skip all the sizing logic below.
        If FormLoading = True Then
            PreviousWindowState = WindowState
            Exit Sub
        End If
        ' m_IsResizing tells ResizeEnd that a real size change happened. A move without a size
        ' change never sets it, so ResizeEnd then skips ProcessDXResize and Activate.
        m_IsResizing = True
        If WindowState <> FormWindowState.Minimized Then
            ' In the reduced ("less") layout the height is pinned to MinHeight and the width is
            ' kept at least as wide as the run controls plus 20. Example: widths 80, 80, 80 and a
            ' 200 progress bar give Wid = 460, so a 400-pixel window is widened to 460.
            If IsLess = True AndAlso FromMoreLess = False Then
                Wid = cmdRunCancel.Width + cmdRunDetails.Width + cmdRunMoreLess.Width + ProgressBar.Width + 20
                Height = MinHeight
                If Width < Wid Then
                    Width = Wid
                End If
                Call xMdi.SetAniControls(xApplication.PresentWindow)
                PreviousWindowState = WindowState
                Exit Sub
            ElseIf FromMoreLess = False Then
                m_IsLess = False
                cmdRunMoreLess.Text = xForm.GetTranslation("Less", "MainForm")
                If Height < System.Math.Max(MinHeight, Ribbon1.Height * 3) Then
                    Height = System.Math.Max(MinHeight, Ribbon1.Height * 3)
                End If

                If Width < System.Math.Max(MinWidth, Ribbon1.Height * 4) Then
                    Width = System.Math.Max(MinWidth, Ribbon1.Height * 4)
                End If
            Else
                ' During a more/less toggle only the plain MinHeight and MinWidth floors apply.
                If Height < MinHeight Then Height = MinHeight
                If Width < MinWidth Then Width = MinWidth
            End If
            Call xMdi.SetAniControls(xApplication.PresentWindow)
        End If
        ' While cSapDataStructures.ProgramActive is True, only the window state is recorded and no
        ' child renderer is touched.
        If cSapDataStructures.ProgramActive = True Then
            PreviousWindowState = WindowState
            Exit Sub
        End If
        ' ResizeBegin sets FormResizing for a drag, so a drag's DX work waits for ResizeEnd. Only
        ' maximize, restore and minimize are handled here. A maximized state is resized and
        ' re-enabled like a normal one.
        If FormResizing = False Then
            If WindowState = FormWindowState.Normal OrElse WindowState = FormWindowState.Maximized Then
                For I = 0 To xApplication.MDIMe.dockPanel.Contents.Count - 1
                    ChildForm = TryCast(xApplication.MDIMe.dockPanel.Contents(I), ChildForm)
                    If ChildForm IsNot Nothing Then
                        CFI = CInt(ChildForm.Tag)
                        cAnimate.StopAnimation(CFI)

                        If ChildForm.dx IsNot Nothing Then
                            ' On maximize or restore, each dx is resized and then re-enabled.
                            ChildForm.ProcessDXResize()
                            ChildForm.dx.Enabled = True
                        End If
                    End If
                Next I
            ElseIf WindowState = FormWindowState.Minimized Then
                ' On minimize, each dx is disabled, and its presentation parameters are saved in
                ' the same way as in ResizeBegin.
                For I = 0 To xApplication.MDIMe.dockPanel.Contents.Count - 1
                    ChildForm = TryCast(xApplication.MDIMe.dockPanel.Contents(I), ChildForm)
                    If ChildForm IsNot Nothing Then
                        CFI = CInt(ChildForm.Tag)
                        cAnimate.StopAnimation(CFI)
                        If ChildForm.dx IsNot Nothing Then
                            ChildForm.dx.Enabled = False
                            ChildForm.dx.PresentParameters = ChildForm.dx.m_D3DDev.PresentationParameters
                        End If
                    End If
                Next I
            End If
            Call xMdi.SetAniControls(xApplication.PresentWindow)

        End If
        PreviousWindowState = WindowState
    End Sub

    Private Sub MainForm_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd

        Dim I As Integer
        Dim ChildForm As ChildForm
        Dim CFI As Integer

        ' The final position is saved on every ResizeEnd, including a pure move.
        CurrentTop = Me.Top
        CurrentLeft = Me.Left
        ChildForm = Nothing
        ' This per-child pass is skipped when the resize came from the more/less toggle. A child
        ' with a dx is re-enabled in every case and is resized only if a size change happened. A
        ' child without a dx gets UpdateView2 with its Tag as the window number.
        If FromMoreLess = False Then
            For I = 0 To xApplication.MDIMe.dockPanel.Contents.Count - 1
                ChildForm = TryCast(xApplication.MDIMe.dockPanel.Contents(I), ChildForm)
                If ChildForm IsNot Nothing Then
                    If ChildForm.dx IsNot Nothing Then
                        If m_IsResizing = True Then
                            ChildForm.ProcessDXResize()
                        End If
                        ChildForm.dx.Enabled = True
                    Else
                        If m_IsResizing = True Then
                            Call cSapDataStructures.UpdateView2(CInt(ChildForm.Tag), True)
                        End If
                    End If
                End If
            Next
        End If
        ' The present window's child is re-activated only after a real size change.
        ChildForm = xMdi.GetChildForm(xApplication.PresentWindow)
        If ChildForm IsNot Nothing Then
            If m_IsResizing = True Then
                ChildForm.Activate()
            End If
        End If
        ' FormResizing is cleared before the final render, which restores full DX handling for
        ' later maximize, restore and minimize events in Resize.
        FormResizing = False
        For I = 0 To xApplication.MDIMe.dockPanel.Contents.Count - 1
            ChildForm = TryCast(xApplication.MDIMe.dockPanel.Contents(I), ChildForm)
            If ChildForm IsNot Nothing Then
                CFI = CInt(ChildForm.Tag)
                cAnimate.StopAnimation(CFI)
                ' Only children whose CurrentGraphics is DirectX render a frame here, after their
                ' animation has been stopped.
                If ChildForm.CurrentGraphics = GraphicType.DirectX Then
                    ChildForm.dx.oneFrameRender()
                End If
            End If
        Next I
        Call xMdi.SetAniControls(xApplication.PresentWindow)
        ' m_IsResizing is cleared last, so the next ResizeEnd starts from a clean state.
        m_IsResizing = False
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        xApplication.ApplicationClosing = False

        ' FormLoading stays True until after AddToolbar, so Resize events raised by the
        ' window-state and toolbar setup below return early.
        FormLoading = True
        ' If the current colour matches none of the three cases, RibbonColor keeps its existing
        ' value and the renderer keeps its default colour table.
        Select Case xMDIBridge.CurrentRibbonColor
            Case xMDIBridge.RibbonColorEx.rcBlue
                xMdi.RibbonColor = "#BFDBFF"
            Case xMDIBridge.RibbonColorEx.rcSilver
                Dim renderer As ZENLELIXRibbon.RibbonProfessionalRenderer = CType(Me.Ribbon1.Renderer, ZENLELIXRibbon.RibbonProfessionalRenderer)
                renderer.ColorTable = New ZENLELIXRibbon.RibbonProfesionalRendererColorTableSilver()
                ' ToArgb of an ARGB value with alpha 0 is 0x00E0E4F5, and Hex drops the leading
                ' zeros. RibbonColor becomes "E0E4F5", without the "#" that the other two cases
                ' use.
                xMdi.RibbonColor = Hex(System.Drawing.Color.FromArgb(0, 224, 228, 245).ToArgb)
            Case xMDIBridge.RibbonColorEx.rcDoronBlack
                Dim renderer As ZENLELIXRibbon.RibbonProfessionalRenderer = CType(Me.Ribbon1.Renderer, ZENLELIXRibbon.RibbonProfessionalRenderer)
                renderer.ColorTable = New ZENLELIXRibbon.RibbonProfesionalRendererColorTableBlack()
                xMdi.RibbonColor = "#535353"
        End Select
        Me.Ribbon1.BackColor = xMdi.FromHex(xMdi.RibbonColor)
        Me.Text = ProgramName
        lblXY.Text = ""
        ' Any program other than the bridge program gets the same icon as SAP2000.
        If ProgramName = ProgramName_ZENLELIXBridge Then
            Me.Icon = My.Resources.ZenleLixBridge
        ElseIf ProgramName = ProgramName_SAP2000 Then
            Me.Icon = My.Resources.Sap2k1
        Else
            Me.Icon = My.Resources.Sap2k1
        End If
        ' For SAP2000, InitializeProgram runs before the hook is turned off. The hook then stays
        ' uninstalled while the menus, toolbars and window state are built, and it is installed
        ' again at the end of Load.
        xApplication.InitializeProgram()
        If ProgramName = ProgramName_ZENLELIXBridge Then
        ElseIf ProgramName = ProgramName_SAP2000 Then
            dockPanel.UnInstallHook()
            dockPanel.SetStopProcessingCoreHookproc(True)
        End If
        ' The items of tsAssignPoint are cleared before the menus and tool strips are loaded.
        Dim dropdowncoll As System.Windows.Forms.ToolStripItemCollection = Me.tsAssignPoint.Items
        dropdowncoll.Clear()
        SetMenuAndToolStripSize()
        SetLanguageItems()
        ' xApplication.MDIMe is set before the menus and tool strips load and is set again after
        ' the toolbars are added.
        xApplication.MDIMe = Me
        LoadMenuAndToolStrips(False)



        SetStatusBarItems()
        SetWindowState()  'Window state should be set before docking so that docking machanism does not interfere with the sizing and location
        Me.Left = -100000  'Avoid flicker of data window at the time of loading
        AddToolbar()                 'Add the toolbar's after translating the menu item text
        xApplication.MDIMe = Me
        FormLoading = False
        SetControlVisualStyles()
        If ProgramName = ProgramName_ZENLELIXBridge Then
        ElseIf ProgramName = ProgramName_SAP2000 Then
            dockPanel.InstallHook()
            dockPanel.SetStopProcessingCoreHookproc(False)
        End If
    End Sub
    Public Sub New()
        ' The flags are set before InitializeComponent, so any Resize raised while the controls
        ' are created sees FormLoading as True and returns early.
        m_NumberWindows = 0
        FormResizing = False  'set the flag to the desired value, When form is not resizing
        m_ClickedItemName = ""   'initialize the variable
        FormLoading = True    'initialize the variable used during loading
        m_IsResizing = False
        CurrentLayoutLine = ""
        CurrentLane = ""
        CurrentPropertyType = ""
        CurrentMaterialProperty = ""
        CurrentFrameProperty = ""
        CurrentCableProperty = ""
        CurrentTendonProperty = ""
        CurrentNLLinkProperty = ""
        CurrentSuperstructureType = ""
        CurrentBridgeSection = ""
        CurrentBridgeDiaphragm = ""
        CurrentBridgeVariation = ""
        CurrentSubstructureType = ""
        CurrentBridgeBearing = ""
        CurrentBridgeRestrainer = ""
        CurrentBridgeFoundationSpring = ""
        CurrentBridgeAbutment = ""
        CurrentBridgeBent = ""
        CurrentVehicleType = ""
        CurrentVehicle = ""
        CurrentVehicleClass = ""
        CurrentFunctionType = ""
        CurrentFunctionRS = ""
        CurrentFunctionTH = ""
        CurrentLoadDefinitionType = ""
        CurrentBridgePointLoadDefinition = ""
        CurrentBridgeLineLoadDefinition = ""
        CurrentBridgeAreaLoadDefinition = ""
        CurrentBridgeTempGradLoadDefinition = ""
        CurrentBridgeObject = ""
        CurrentAnalysisCaseType = ""
        CurrentAnalysisCase = ""
        CurrentCombo = ""
        InitializeComponent()
        AddingChildWindow = False
    End Sub

    ''' <summary>
    ''' When the active document changes, the newly active child renders one frame if it has a dx.
    ''' </summary>
    Private Sub dockPanel_ActiveDocumentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dockPanel.ActiveDocumentChanged
        Dim child As ChildForm

        Dim dock As ZENLELIXForm.DockPanel = TryCast(sender, ZENLELIXForm.DockPanel)
        If dock IsNot Nothing Then
            child = TryCast(dock.ActiveDocument, ChildForm)
            If child IsNot Nothing AndAlso (child.dx) IsNot Nothing Then
                Call child.dx.oneFrameRender()
            End If
        End If
    End Sub


    Private Sub dockPanel_ContentAdded(ByVal sender As Object, ByVal e As ZENLELIXForm.DockContentEventArgs) Handles dockPanel.ContentAdded
        Dim child As ChildForm = TryCast(e.Content, ChildForm)
        ' A newly added child with a blank title becomes the present window, and its title becomes
        ' its Tag number. Example: a child with Tag 3 sets PresentWindow to 3 and gets the title
        ' "3".
        If child IsNot Nothing AndAlso Trim(child.Text) = "" Then
            xApplication.PresentWindow = CInt(child.Tag)
            child.Text = CStr(xApplication.PresentWindow)
        End If
    End Sub

    Private Sub mnuFile_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnuFile.DropDownItemClicked
        ' enabled is read late-bound (Option Strict Off). A sender without that property throws,
        ' the exception is swallowed, and the click goes on as if enabled.
        Try
            If Not sender.enabled Then
                Exit Sub
            End If
        Catch ex As System.Exception
        End Try
        Select Case e.ClickedItem.Name
            ' The listed items only close the drop-down and then fall through to the deferred path
            ' below.
            Case "miSave", "miOpen", "miSaveAs", "miModify/ShowCommentsandLog", "miNewModel", "miShowInput/OutputTextFiles", "miCaptureEnhancedMetafile"

                mnuFile.HideDropDown()
            Case "miFile1", "miFile2", "miFile3", "miFile4"
                mnuFile.HideDropDown()
            ' Exit closes the main form and returns, so no click name is stored and the timer is
            ' not started.
            Case "miExit"
                mnuFile.HideDropDown()
                Try
                    xApplication.MDIMe.Close()
                Catch ex As System.Exception
                End Try
                Exit Sub
        End Select
        ' Every other item, and the items listed above, store their name and start
        ' tmrToolbarClick. What happens to the click is left to that timer's Tick handler.
        m_ClickedItemName = e.ClickedItem.Name
        tmrToolbarClick.Enabled = True
        tmrToolbarClick.Start()
    End Sub

    Private Sub MenuItemOnClick_General(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not sender.enabled Then
                Exit Sub
            End If
        Catch ex As System.Exception
            'Ok nothing to worry about
        End Try
        ' MainMenuClicked is raised with the sender's name, and m_ItemClickRaised is updated only
        ' after the handlers return.
        RaiseEvent MainMenuClicked(String.Format(CStr(sender.Name)))
        m_ItemClickRaised = CStr(sender.Name)
    End Sub

    ''' <summary>
    ''' Same behaviour as MenuItemOnClick_General, for design-menu button clicks.
    ''' </summary>
    Private Sub MenuItemOnButtonClick_GeneralDesign(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not sender.enabled Then
                Exit Sub
            End If
        Catch ex As System.Exception
            'Ok don't worry.
        End Try
        RaiseEvent MainMenuClicked(String.Format(CStr(sender.Name)))
        m_ItemClickRaised = CStr(sender.Name)
    End Sub

    Private Sub MenuItemOnDropDownClosed_DropDown1(ByVal sender As Object, ByVal e As System.EventArgs)
        ' After a toolbar drop-down closes, the dock areas are refitted to the toolbars.
        m_ToolBarManager.FitDockAreas()
    End Sub
    ''' <summary>
    ''' The checked state of each drop-down menu item is taken from the toolbar button of the same
    ''' name. The lock and unlock entries on tsMain are also adjusted, and any exception is
    ''' swallowed.
    ''' </summary>
    Private Sub MenuItemOnDropDownOpening_DropDown(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not sender.enabled Then
                Exit Sub
            End If
            ' A value of -1 means that button was not found. The lock and unlock block below runs
            ' only when both were found, which cannot happen when the holder lookup fails.
            Dim miLock As Integer = -1
            Dim miUnlock As Integer = -1

            Me.Select()


            ' Only drop-down buttons are handled here. Their owning tool strip is used to find the
            ' ToolBarDockHolder that keeps the button check states.
            If TypeOf sender Is ToolStripDropDownButton Then
                Dim TSDB As ToolStripDropDownButton = DirectCast(sender, ToolStripDropDownButton)
                Dim ts As ToolStrip = TSDB.Owner
                Dim tdh As ToolBarDockHolder = m_ToolBarManager.GetHolder(ts)

                If Not tdh Is Nothing Then
                    'initialize an incremental
                    Dim ItemIndex As Integer = 0

                    'cycle throuigh all of the toolbar items owned by this toolbar/toolstip
                    For Each tsb As ToolStripItem In ts.Items
                        'check that we have the toolbar (tool strip button) and not something else (separator, text, combobox, etc) that should not be changed.

                        If (TypeOf tsb Is ToolStripButton OrElse TypeOf tsb Is ToolStripSplitButton) Then
                            'Check this items correspond to a menu item of the drop down
                            For Each tsm As ToolStripItem In TSDB.DropDownItems
                                If (TypeOf tsm Is ToolStripItem) AndAlso tsb.Name = tsm.Name Then
                                    'cast the menu item and set its checked equal to the value in the toolbar
                                    Dim tsmi As ToolStripMenuItem = tsm
                                    If tdh.ToolBarButtonItemChecked(ItemIndex) Then
                                        tsmi.Checked = True
                                    Else
                                        tsmi.Checked = False
                                    End If
                                    Exit For
                                End If
                            Next tsm
                        End If

                        'increment the index number
                        If tsb.Name = "miLockModel" Then
                            miLock = ItemIndex
                        End If
                        If tsb.Name = "miUnLockModel" Then
                            miUnlock = ItemIndex
                        End If
                        ItemIndex += 1

                    Next tsb

                End If

                'Change "Fix Model Lock" on tool bar to show correct value

                If miLock > -1 And miUnlock > -1 Then

                    ' The lock and unlock handling applies only to the drop-down on the tool strip
                    ' named tsMain.
                    If ts.Name = "tsMain" Then
                        Dim ItemLock As ToolStripItem = TSDB.DropDownItems.Item("miLockModel")
                        Dim ItemUnlock As ToolStripItem = TSDB.DropDownItems.Item("miUnLockModel")
                        Dim GetModelIsUnlocked As Boolean

                        ' The unlocked state comes back through the ByRef Boolean of the ribbon
                        ' callback.
                        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetModelIsUnlocked", GetModelIsUnlocked)
                        If GetModelIsUnlocked Then  'Model is unlocked. Change Lock to lock-then-setchecked for lock menu item
                            ' When the model is unlocked, the Unlock entry is shown, Lock is
                            ' hidden, and Lock's check state is copied from Unlock. When it is
                            ' locked, the reverse is done.
                            ItemLock.Visible = False
                            ItemUnlock.Visible = True
                            tdh.ToolBarButtonItemChecked(miLock) = tdh.ToolBarButtonItemChecked(miUnlock)

                        Else 'model is locked. Change Lock to unlock-then-setchecked for unlock menu item
                            ItemLock.Visible = True
                            ItemUnlock.Visible = False
                            tdh.ToolBarButtonItemChecked(miUnlock) = tdh.ToolBarButtonItemChecked(miLock)
                        End If
                    End If
                End If

            End If
        Catch ex As System.Exception
        End Try

    End Sub


    Private Sub mnuEdit_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnuEdit.DropDownItemClicked
        Try
            If Not sender.enabled Then
                Exit Sub
            End If
        Catch ex As System.Exception
            'Ok don't worry.
        End Try
        ' Edit menu clicks take the same deferred timer path as the File menu, without hiding the
        ' drop-down first.
        m_ClickedItemName = e.ClickedItem.Name

        tmrToolbarClick.Enabled = True
        tmrToolbarClick.Start()
    End Sub
End Class
