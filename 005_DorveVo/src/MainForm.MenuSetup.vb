' Builds the main window's menus, toolbars, dock colors and window geometry, with each step
' choosing its layout from ProgramName. With ProgramName_SAP2000 the form uses a classic menu
' strip plus toolstrips arranged by a ToolBarManager. Any other value keeps the ribbon and hides
' every toolstrip. AddToolbar colors the dock panel through SetControlsColors and is the only
' place m_ToolBarManager is created, and LoadMenuAndToolStrips fills the menu and strips.
' MenuItemOnClick_ts keeps each strip's visible buttons in step with the check marks in its
' customization dropdown, using the per-strip holder flags kept by the manager.
Option Strict Off
Option Explicit On

Imports ZENLELIXForm
Imports System.Windows.Forms
Imports System.Drawing
Imports Microsoft.VisualBasic.MsgBoxResult
Imports System.Math
Imports Microsoft.InteropFormTools
Imports ZENLELIXRibbon


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' CurrentWidth, CurrentHeight and CurrentTop hold the normal-state geometry that
    ''' SetWindowState restores; a width or height of zero or less, or a top of 0, counts as unset
    ''' and is replaced by a screen-based default.
    ''' </summary>
    Public CurrentWidth As Integer
    Public CurrentHeight As Integer
    Public CurrentTop As Integer
    ''' <summary>
    ''' Only Maximized is tested: SetWindowState then sizes the form from the primary screen's
    ''' working area and maximizes it, and every other state restores the Current* geometry.
    ''' </summary>
    Public PreviousWindowState As FormWindowState
    ''' <summary>
    ''' Compared against the two constants below by every mode-dependent method here; any other
    ''' value takes the ribbon branch in AddToolbar and SetControlsColors and does nothing in
    ''' LoadMenuAndToolStrips or UnloadMenuAndToolStrips.
    ''' </summary>
    Public ProgramName As String
    Public Const ProgramName_SAP2000 As String = "SAP2000"
    Public Const ProgramName_ZENLELIXBridge As String = "ZenleLixBridge"

    Friend WithEvents tsDefine As System.Windows.Forms.ToolStrip
    Friend WithEvents tsDisplay As System.Windows.Forms.ToolStrip
    Friend WithEvents tsEdit As System.Windows.Forms.ToolStrip
    Friend WithEvents tsSelect As System.Windows.Forms.ToolStrip
    Friend WithEvents tsSnap As System.Windows.Forms.ToolStrip
    Friend WithEvents tsView As System.Windows.Forms.ToolStrip
    Friend WithEvents panStatus As System.Windows.Forms.Panel
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblXY As System.Windows.Forms.Label
    Friend WithEvents tsDraw As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' Stays Nothing until AddToolbar runs its ProgramName_SAP2000 branch, so every use of it here
    ''' is either checked for Nothing or inside a Try.
    ''' </summary>
    Public WithEvents m_ToolBarManager As ToolBarManager

#Region "Colors"

    ''' <summary>
    ''' In ProgramName_SAP2000 mode all dock colors come from tsMain, with start and end set equal
    ''' so tabs paint flat, and the method leaves early. Otherwise they come from the ribbon
    ''' renderer's color table, with tabs shaded from light to dark border. The result is ignored by
    ''' AddToolbar.
    ''' </summary>
    Public Function SetControlsColors() As Boolean
        Dim host As RibbonProfessionalRenderer
        Try
            host = New RibbonProfessionalRenderer
            ' Colors follow the ribbon's current renderer; under Option Strict Off this assignment
            ' converts at run time, and a failed conversion lands in the Catch before any color is
            ' set.
            host = Ribbon1.Renderer

            If ProgramName = ProgramName_SAP2000 Then
                dockPanel.DockBackColor = tsMain.BackColor

                ' The gradient is cast to DockPanelGradient to reach StartColor and EndColor.
                CType(Me.dockPanel.Skin.DockPaneStripSkin.DocumentGradient.ActiveTabGradient, ZENLELIXForm.DockPanelGradient).StartColor = tsMain.BackColor
                CType(Me.dockPanel.Skin.DockPaneStripSkin.DocumentGradient.ActiveTabGradient, ZENLELIXForm.DockPanelGradient).EndColor = tsMain.BackColor
                Me.dockPanel.Skin.DockPaneStripSkin.DocumentGradient.ActiveTabGradient.TextColor = tsMain.ForeColor
                Me.dockPanel.Skin.DockPaneStripSkin.DocumentGradient.ActiveTabGradient.ImageForeColor = tsMain.ForeColor
                CType(Me.dockPanel.Skin.DockPaneStripSkin.DocumentGradient.InactiveTabGradient, ZENLELIXForm.DockPanelGradient).StartColor = tsMain.BackColor
                CType(Me.dockPanel.Skin.DockPaneStripSkin.DocumentGradient.InactiveTabGradient, ZENLELIXForm.DockPanelGradient).EndColor = tsMain.BackColor
                Me.dockPanel.Skin.DockPaneStripSkin.DocumentGradient.InactiveTabGradient.TextColor = tsMain.ForeColor
                Me.dockPanel.ShowDocumentIcon = True
                Me.dockPanel.Skin.DockPaneStripSkin.DocumentGradient.DockStripGradient.StartColor = tsMain.BackColor
                Me.dockPanel.Skin.DockPaneStripSkin.DocumentGradient.DockStripGradient.EndColor = tsMain.BackColor


                Dim VS2005DockPaneStripEx As ZENLELIXForm.VS2005DockPaneStrip
                Dim DockPaneStripBaseEx As ZENLELIXForm.DockPaneStripBase


                ' Each pane's tab strip receives the same fore color as the tab text so its
                ' buttons match; panes whose strip converts to Nothing are skipped.
                For Each pane As DockPane In Me.dockPanel.Panes
                    DockPaneStripBaseEx = pane.TabStripControl
                    VS2005DockPaneStripEx = DockPaneStripBaseEx
                    If Not VS2005DockPaneStripEx Is Nothing Then
                        VS2005DockPaneStripEx.SetButtonForeColor(tsMain.ForeColor)
                    End If
                Next
                ' Leaving here means this mode never recolors the status panel or its labels and
                ' never calls SetAutoHide or Refresh below.
                Exit Function
            Else


                dockPanel.DockBackColor = host.ColorTable.RibbonBackground

                ' The status panel is recolored only in ribbon mode; its children copy this color
                ' in the loop further down.
                Me.panStatus.BackColor = host.ColorTable.RibbonBackground
                CType(Me.dockPanel.Skin.DockPaneStripSkin.DocumentGradient.ActiveTabGradient, ZENLELIXForm.DockPanelGradient).StartColor = host.ColorTable.PanelLightBorder
                CType(Me.dockPanel.Skin.DockPaneStripSkin.DocumentGradient.ActiveTabGradient, ZENLELIXForm.DockPanelGradient).EndColor = host.ColorTable.PanelDarkBorder
                Me.dockPanel.Skin.DockPaneStripSkin.DocumentGradient.ActiveTabGradient.TextColor = host.ColorTable.TabActiveText
                Me.dockPanel.Skin.DockPaneStripSkin.DocumentGradient.ActiveTabGradient.ImageForeColor = host.ColorTable.FormText
                CType(Me.dockPanel.Skin.DockPaneStripSkin.DocumentGradient.InactiveTabGradient, ZENLELIXForm.DockPanelGradient).StartColor = host.ColorTable.PanelLightBorder
                CType(Me.dockPanel.Skin.DockPaneStripSkin.DocumentGradient.InactiveTabGradient, ZENLELIXForm.DockPanelGradient).EndColor = host.ColorTable.PanelDarkBorder
                Me.dockPanel.Skin.DockPaneStripSkin.DocumentGradient.InactiveTabGradient.TextColor = host.ColorTable.PanelText
                Me.dockPanel.ShowDocumentIcon = True
                Me.dockPanel.Skin.DockPaneStripSkin.DocumentGradient.DockStripGradient.StartColor = host.ColorTable.RibbonBackground
                Me.dockPanel.Skin.DockPaneStripSkin.DocumentGradient.DockStripGradient.EndColor = host.ColorTable.RibbonBackground


                Dim VS2005DockPaneStripEx As ZENLELIXForm.VS2005DockPaneStrip
                Dim DockPaneStripBaseEx As ZENLELIXForm.DockPaneStripBase


                For Each pane As DockPane In Me.dockPanel.Panes
                    DockPaneStripBaseEx = pane.TabStripControl
                    VS2005DockPaneStripEx = DockPaneStripBaseEx
                    If Not VS2005DockPaneStripEx Is Nothing Then
                        VS2005DockPaneStripEx.SetButtonForeColor(host.ColorTable.FormText)
                    End If
                Next

            End If


            ' Status-bar children take the panel's back color and the ribbon text color, except
            ' ComboBoxes, which keep their own colors; the per-control Try lets the loop go on
            ' when one control rejects a color.
            For Each c As System.Windows.Forms.Control In panStatus.Controls
                Try
                    If TypeOf c Is ComboBox Then
                        Dim cb As ComboBox = TryCast(c, ComboBox)
                        Continue For
                    End If

                    c.BackColor = panStatus.BackColor
                    c.ForeColor = host.ColorTable.FormText
                Catch
                End Try

            Next


            dockPanel.SetAutoHide(False, False, False, False)
            ' Repaints the dock panel so the colors set above take effect at once.
            dockPanel.Refresh()

            lblStatus.ForeColor = host.ColorTable.FormText
            lblXY.ForeColor = host.ColorTable.FormText


        Catch ex As Exception
            ' Errors are shown only when ProgramForRelease is False; in release builds they are
            ' swallowed silently.
            If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
        End Try
    End Function


#End Region

    ''' <summary>
    ''' Casts the argument to Control and hands it to the manager; a non-Control argument or a
    ''' manager that is still Nothing raises an exception that the empty Catch discards.
    ''' </summary>
    Public Function ShowOrHideControlFromHolder(ByVal c As Object, ByVal show As Boolean) As Boolean
        Try
            m_ToolBarManager.ShowControl(CType(c, Control), show)
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Colors are applied first, so SetControlsColors sees whichever controls are present before
    ''' the layout below changes them.
    ''' </summary>
    Private Function AddToolbar() As Boolean
        Try
            SetControlsColors()
            If ProgramName = ProgramName_SAP2000 Then
                ' The ribbon and menu leave the form before the manager is created; the menu is
                ' added back further down.
                Me.Controls.Remove(Ribbon1)
                Me.Controls.Remove(msMain)


                dockPanel.SetProgramName(ProgramName)

                m_ToolBarManager = New ToolBarManager(Me, Me)

                tsAssignPoint.Text = "Assign Point"
                m_ToolBarManager.AddControl(Me.tsAssignPoint, DockStyle.Top, "")

                tsAssignLine.Text = "Assign Line"
                ' A strip passed with a neighbour and DockStyle.Right or DockStyle.Bottom is added
                ' relative to that neighbour. This gives top rows Assign Point/Line/Area,
                ' View/Edit, Define, and Standard/Display/Design, plus a left column
                ' Draw/Snap/Select.
                m_ToolBarManager.AddControl(Me.tsAssignLine, DockStyle.Top, Me.tsAssignPoint, DockStyle.Right, "Top")

                tsAssignArea.Text = "Assign Area"
                m_ToolBarManager.AddControl(Me.tsAssignArea, DockStyle.Top, Me.tsAssignLine, DockStyle.Right, "Top")


                tsView.Text = "View"
                m_ToolBarManager.AddControl(Me.tsView, DockStyle.Top, "Top")

                tsEdit.Text = "Edit"
                m_ToolBarManager.AddControl(Me.tsEdit, DockStyle.Top, tsView, DockStyle.Right, "Top")

                tsBridge.Text = "Bridge"
                tsBridge.Visible = False

                tsDefine.Text = "Define"
                ' tsDefine is placed relative to tsBridge, which is hidden and never added to the
                ' manager here.
                m_ToolBarManager.AddControl(Me.tsDefine, DockStyle.Top, tsBridge, DockStyle.Right, "Top")

                tsMain.Text = "Standard"
                m_ToolBarManager.AddControl(Me.tsMain, DockStyle.Top, "Top")

                tsDisplay.Text = "Display"
                m_ToolBarManager.AddControl(Me.tsDisplay, DockStyle.Top, tsMain, DockStyle.Right, "Top")

                tsDesign.Text = "Design"
                m_ToolBarManager.AddControl(Me.tsDesign, DockStyle.Top, tsDisplay, DockStyle.Right, "Top")

                tsDraw.Text = "Draw"
                m_ToolBarManager.AddControl(Me.tsDraw, DockStyle.Left, "Left")

                tsSnap.Text = "Snap"
                m_ToolBarManager.AddControl(Me.tsSnap, DockStyle.Left, Me.tsDraw, DockStyle.Bottom, "Left")

                tsSelect.Text = "Select"
                m_ToolBarManager.AddControl(Me.tsSelect, DockStyle.Left, tsSnap, DockStyle.Bottom, "Left")

                panStatus.Text = "Status bar"

                ' Re-adding puts msMain and panStatus last in Controls; WinForms docks the last
                ' child first, so they take the outer edges ahead of the toolbar areas.
                Me.Controls.Add(msMain)
                Me.Controls.Add(panStatus)

                m_ToolBarManager.SetAllToolStripItemShow(True)

            Else
                ' In ribbon mode, dockPanel, Ribbon1 and panStatus are removed and re-added in
                ' this order to fix their docking order. Every classic toolstrip is hidden, and no
                ' ToolBarManager is created.
                Me.Controls.Remove(Ribbon1)
                Me.Controls.Remove(panStatus)
                Me.Controls.Remove(dockPanel)

                panStatus.Text = "Status bar"

                tsAssignPoint.Visible = False
                tsAssignLine.Visible = False
                tsAssignArea.Visible = False

                tsDesign.Visible = False
                tsBridge.Visible = False
                tsMain.Visible = False
                tsDraw.Visible = False
                tsSnap.Visible = False
                tsSelect.Visible = False
                tsView.Visible = False
                tsDisplay.Visible = False
                tsDefine.Visible = False
                tsEdit.Visible = False

                Me.Controls.Add(dockPanel)
                Me.Controls.Add(Ribbon1)
                Me.Controls.Add(panStatus)
            End If

        Catch ex As Exception
            If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
        End Try

    End Function

    ''' <summary>
    ''' Drops every "&amp;" mnemonic marker, reading one character at a time with 1-based Mid. For
    ''' example, "Sa&amp;ve &amp;As" gives "Save As", and "&amp;&amp;" gives an empty string; an
    ''' empty or Nothing input gives "", because Len returns 0.
    ''' </summary>
    Private Function RemoveAnd(ByVal InString As String) As String
        Dim Ch As String
        Dim i As Integer
        Dim S As String

        S = ""
        For i = 1 To Len(InString)
            Ch = Mid(InString, i, 1)
            If Ch = "&" Then
                ' do nothing
            Else
                S = S + Ch
            End If
        Next i
        Return S
    End Function

    ''' <summary>
    ''' Icon size is 20 pixels times dpi_ScaleX, rounded by CInt and clamped to 20..32. At scale 1.5
    ''' that is 30. At 1.125, 22.5 rounds to even, giving 22. At 2.0, 40 is cut to 32, and below 1.0
    ''' the size stays 20. Both modes clamp the same way, and the menu and every toolstrip get the
    ''' same square size.
    ''' </summary>
    Public Function SetMenuAndToolStripSize() As Boolean
        Dim x As Integer
        Dim p1 As System.Drawing.Size

        p1 = New System.Drawing.Size(32, 32)

        x = CInt(xForm.dpi_ScaleX * 20)
        If ProgramName = ProgramName_SAP2000 Then

            If x < 20 Then x = 20
            If x > 32 Then x = 32

        Else

            If x < 20 Then x = 20
            If x > 32 Then x = 32

        End If

        ' The 32x32 value set above is always replaced here by the clamped size.
        p1 = New System.Drawing.Size(x, x)

        msMain.ImageScalingSize = p1

        tsMain.ImageScalingSize = p1
        tsDraw.ImageScalingSize = p1
        tsAssignArea.ImageScalingSize = p1
        tsAssignLine.ImageScalingSize = p1
        tsAssignPoint.ImageScalingSize = p1
        tsDesign.ImageScalingSize = p1
        tsBridge.ImageScalingSize = p1
        tsDisplay.ImageScalingSize = p1
        tsSelect.ImageScalingSize = p1
        tsSnap.ImageScalingSize = p1
        tsView.ImageScalingSize = p1
        tsDefine.ImageScalingSize = p1
        tsEdit.ImageScalingSize = p1
    End Function

    Public Sub ActivatePresentWindow()
        Dim frm As ChildForm
        ' Nothing happens when no child form matches PresentWindow.
        frm = GetChildForm(PresentWindow)
        If Not frm Is Nothing Then frm.Activate()
    End Sub

    ''' <summary>
    ''' The Boolean result is never assigned, and callers get the default False.
    ''' </summary>
    Public Function SetWindowState() As Boolean
        If PreviousWindowState = FormWindowState.Maximized Then
            ' Bounds are set before maximizing. For a working area 1000 pixels high, that gives
            ' height 800 and top 100, the restore size used when the user leaves the maximized
            ' state.
            Width = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width
            Height = CInt(0.8 * System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height)
            Top = CInt(0.1 * System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height)
            Left = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Left
            WindowState = FormWindowState.Maximized
        Else
            ' Unset saved size falls back to full working-area width and 80% of its height; Or and
            ' And here evaluate both sides, which is harmless for these Integer tests.
            If CurrentWidth <= 0 Or CurrentHeight <= 0 Then
                CurrentWidth = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width
                CurrentHeight = CInt(0.8 * System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height)
            End If


            ' Assigning an unchanged size raises no resize, so width is nudged by one pixel and
            ' set back to force a resize and layout pass.
            If Me.Width = CurrentWidth And Me.Height = CurrentHeight Then
                Me.Width = Me.CurrentWidth - 1
                Me.Width = Me.CurrentWidth
                Me.Height = Me.CurrentHeight

            Else
                Me.Width = Me.CurrentWidth
                Me.Height = Me.CurrentHeight
            End If

            ' A saved top of exactly 0 cannot be told apart from unset and is replaced by 10% of
            ' the working-area height. Left is set to 0 rather than to WorkingArea.Left, unlike
            ' the maximized branch.
            If CurrentTop = 0 Then CurrentTop = CInt(0.1 * System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height)
            Top = CurrentTop
            Left = 0
        End If
    End Function

    Private Function SetStatusBarItems() As Boolean


    End Function

    Private Function SetLanguageItems() As Boolean


    End Function

    ''' <summary>
    ''' DoNotChangeLanguageTag is passed only to LoadMenuItems. ProgramName_SAP2000 loads plug-ins,
    ''' the menu and every toolstrip. ProgramName_ZENLELIXBridge loads only plug-ins into the
    ''' ribbon, and any other ProgramName does nothing.
    ''' </summary>
    Public Function LoadMenuAndToolStrips( _
                    Optional ByVal DoNotChangeLanguageTag As Boolean = False) As Boolean

        Dim ret As Integer
        Dim fileName() As String


        If ProgramName = ProgramName_SAP2000 Then


            ' A one-element array, not an empty one, which the plug-in callback fills along with
            ' the count in ret.
            fileName = New String(0) {}

            Try
                CallBackObjectRibbon.RibbonCallBackStringArray("PlugIn", ret, fileName)
            Catch ex As Exception
                ' When the plug-in query fails, loading goes on with a count of zero and a fresh
                ' one-element array, so LoadRibbon always gets usable arguments.
                ret = 0
                fileName = New String(0) {}
                If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
            End Try

            ' The ribbon is disabled before LoadRibbon runs and then hidden, leaving msMain as the
            ' visible menu in this mode.
            Me.Ribbon1.Enabled = False


            xMDIBridge.LoadRibbon(Me, Me.msMain, ret, fileName)

            Me.Ribbon1.Visible = False
            Me.msMain.Visible = True


            Me.tsMain.Visible = True
            xMdi.LoadMenuItems(Me, msMain, DoNotChangeLanguageTag)

            ' Steps run in a fixed order: items are loaded into each strip, tags are filled, the
            ' dropdown buttons are added, and then the toolbar is initialized. tsBridge is loaded
            ' but gets neither tags nor a dropdown button.
            xMdi.LoadToolStripEdit(Me.tsEdit)
            xMdi.LoadToolStripBridge(Me.tsBridge)
            xMdi.LoadToolStripDefine(Me.tsDefine)
            xMdi.LoadToolStripSnap(Me.tsSnap)
            xMdi.LoadToolStripView(Me.tsView)
            xMdi.LoadToolStripDesign(Me.tsDesign)
            xMdi.LoadToolStripDraw(Me.tsDraw)
            xMdi.LoadToolStripAssignPoint(Me.tsAssignPoint)
            xMdi.LoadToolStripAssignLine(Me.tsAssignLine)
            xMdi.LoadToolStripAssignArea(Me.tsAssignArea)
            xMdi.LoadToolStripMain(Me.tsMain)
            xMdi.LoadToolStripDisplay(Me.tsDisplay)
            xMdi.LoadToolStripSelect(Me.tsSelect)

            xMdi.FillTagForToolStrip(Me.tsAssignPoint)
            xMdi.FillTagForToolStrip(Me.tsAssignLine)
            xMdi.FillTagForToolStrip(Me.tsAssignArea)
            xMdi.FillTagForToolStrip(Me.tsMain)
            xMdi.FillTagForToolStrip(Me.tsDisplay)
            xMdi.FillTagForToolStrip(Me.tsSelect)
            xMdi.FillTagForToolStrip(Me.tsEdit)
            xMdi.FillTagForToolStrip(Me.tsDraw)
            xMdi.FillTagForToolStrip(Me.tsView)
            xMdi.FillTagForToolStrip(Me.tsDesign)
            xMdi.FillTagForToolStrip(Me.tsSnap)
            xMdi.FillTagForToolStrip(Me.tsDefine)

            ' MenuItemOnClick_ts later looks up an item named "ddb" on the strip that owns the
            ' clicked dropdown.
            xMdi.LoadToolStripAddDropDownButton(Me, Me.tsAssignPoint)
            xMdi.LoadToolStripAddDropDownButton(Me, Me.tsAssignLine)
            xMdi.LoadToolStripAddDropDownButton(Me, Me.tsAssignArea)

            xMdi.LoadToolStripAddDropDownButton(Me, Me.tsMain)
            xMdi.LoadToolStripAddDropDownButton(Me, Me.tsDisplay)
            xMdi.LoadToolStripAddDropDownButton(Me, Me.tsEdit)
            xMdi.LoadToolStripAddDropDownButton(Me, Me.tsView)
            xMdi.LoadToolStripAddDropDownButton(Me, Me.tsDesign)
            xMdi.LoadToolStripAddDropDownButton(Me, Me.tsDefine)
            xMdi.LoadToolStripAddDropDownButton(Me, Me.tsDraw)
            xMdi.LoadToolStripAddDropDownButton(Me, Me.tsSnap)
            xMdi.LoadToolStripAddDropDownButton(Me, Me.tsSelect)


            xMdi.InitializeToolBar()

            ' The manager exists only if AddToolbar has already run its ProgramName_SAP2000
            ' branch.
            If Not Me.m_ToolBarManager Is Nothing Then
                Me.m_ToolBarManager.FitDockAreas()
            End If

            AddHandlersForMenuDropDowns()

        ElseIf ProgramName = ProgramName_ZENLELIXBridge Then
            fileName = New String(0) {}

            Try
                CallBackObjectRibbon.RibbonCallBackStringArray("PlugIn", ret, fileName)
            Catch ex As Exception
                ret = 0
                fileName = New String(0) {}
                If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
            End Try


            xMDIBridge.LoadRibbon(Me, Me.msMain, ret, fileName)


        End If

    End Function

    ''' <summary>
    ''' Handles a click in a strip's customization dropdown. sender.owner is resolved late-bound
    ''' under Option Strict Off, and the dropdown's OwnerItem.Owner is the toolstrip itself. Show
    ''' keeps the menu open so several items can be toggled in a row, and any exception is
    ''' swallowed.
    ''' </summary>
    Private Sub MenuItemOnClick_ts(ByVal sender As Object, e As EventArgs)
        Dim parentDropDownMenu As System.Windows.Forms.ToolStripDropDownMenu
        Dim parentDropDownButton As System.Windows.Forms.ToolStripDropDownButton
        Dim tsi As System.Windows.Forms.ToolStripItem

        Dim ib As Int32
        Dim i As Int32
        Dim IsLocked As Boolean
        Dim iLockModel As Int32 = -1
        Dim iUnLockModel As Int32 = -1

        parentDropDownMenu = sender.owner
        parentDropDownMenu.SuspendLayout()
        parentDropDownMenu.Show()

        parentDropDownButton = parentDropDownMenu.OwnerItem.Owner.Items("ddb")
        Try
            Dim holder As ToolBarDockHolder
            ' The holder keeps one Boolean per strip item, indexed by the item's position in
            ' Items, separators included; without a holder nothing is changed.
            holder = m_ToolBarManager.GetHolder(parentDropDownMenu.OwnerItem.Owner)
            If holder Is Nothing Then Exit Sub


            i = 0
            For Each tsi In parentDropDownMenu.OwnerItem.Owner.Items
                If tsi.Name = "miLockModel" Then iLockModel = i
                If tsi.Name = "miUnLockModel" Then iUnLockModel = i
                i = i + 1
            Next

            ' The lock/unlock pair gets special handling only when both items exist and the strip
            ' is tsMain.
            If iLockModel > -1 And iUnLockModel > -1 Then
                If parentDropDownMenu.OwnerItem.Owner.Name = "tsMain" Then
                    Dim tsmiLock As ToolStripMenuItem
                    Dim tsmiUnLock As ToolStripMenuItem

                    tsmiLock = parentDropDownButton.DropDownItems.Item("miLockModel")
                    tsmiUnLock = parentDropDownButton.DropDownItems.Item("miUnLockModel")

                    ' The flag returned for GetModelIsUnlocked decides which item of the pair
                    ' takes the opposite of the other's check.
                    Call CallBackObjectRibbon.RibbonCallBackBoolean("GetModelIsUnlocked", IsLocked)


                    If IsLocked Then
                        tsmiLock.Checked = Not tsmiUnLock.Checked
                    Else
                        tsmiUnLock.Checked = Not tsmiLock.Checked
                    End If

                    ' The clicked item of the pair presets the holder flags at the two found
                    ' positions, and the sync loop below then compares those flags against the
                    ' check marks.
                    If sender.name = "miLockModel" Then
                        If tsmiLock.Checked = True Then
                            holder(iLockModel) = False
                            holder(iUnLockModel) = True
                        Else
                            holder(iLockModel) = True
                            holder(iUnLockModel) = False

                        End If
                    ElseIf sender.name = "miUnLockModel" Then

                        If tsmiUnLock.Checked = True Then
                            holder(iLockModel) = True
                            holder(iUnLockModel) = False
                        Else
                            holder(iLockModel) = False
                            holder(iUnLockModel) = True
                        End If

                    End If
                End If
            End If


            ib = 0
            ' Each strip item is matched by name to a dropdown entry. A checked entry sets the
            ' flag to True and shows the item, and an unchecked one sets it to False and hides the
            ' item. When the flag already matches, the inner Exit For leaves the item alone, and
            ' ib still advances so it tracks the item's position.
            For Each tsi In parentDropDownMenu.OwnerItem.Owner.Items
                For Each tsmi As ToolStripMenuItem In parentDropDownButton.DropDownItems
                    If tsmi.Name = tsi.Name Then
                        If tsmi.Checked Then

                            If holder.Item(ib) = True Then

                                Exit For
                            Else

                                holder.Item(ib) = True
                                If tsi.Visible Then

                                Else

                                    tsi.Visible = True

                                End If


                            End If

                        ElseIf Not tsmi.Checked Then

                            If holder.Item(ib) = False Then

                                Exit For
                            Else

                                holder.Item(ib) = False
                                If tsi.Visible Then

                                    tsi.Visible = False

                                End If


                            End If

                        End If
                        Exit For
                    End If

                Next

                ib = ib + 1
            Next

            Try

            Catch
            End Try

            With parentDropDownMenu.OwnerItem.Owner
                ' The "ddb" button itself is forced visible and enabled so the customization menu
                ' can always be reopened.
                .Items.Item("ddb").Visible = True
                .Items.Item("ddb").Enabled = True
            End With

            i = 0
            ' i counts visible items since the last separator, and a separator shows only when
            ' that count is above zero. For example, items [A hidden, Sep1, B, Sep2] hide Sep1 and
            ' show Sep2, and the count resets at every separator.
            For Each tsi In parentDropDownMenu.OwnerItem.Owner.Items
                If TypeOf tsi Is ToolStripSeparator Then
                    If i = 0 Then
                        tsi.Visible = False
                    Else
                        tsi.Visible = True
                    End If
                    i = 0
                Else
                    If tsi.Visible Then i = i + 1
                End If
            Next

            ' Dock areas are refitted because shown or hidden buttons change each strip's length.
            m_ToolBarManager.FitDockAreas()
            parentDropDownMenu.ResumeLayout()

        Catch
        End Try

    End Sub


    ''' <summary>
    ''' Unloads through the same helper family that loaded the current mode; any other ProgramName
    ''' does nothing, and the result stays False.
    ''' </summary>
    Public Function UnloadMenuAndToolStrips() As Boolean

        If ProgramName = ProgramName_SAP2000 Then
            xMdi.UnloadMenuAndToolStrips(Me)
        ElseIf ProgramName = ProgramName_ZENLELIXBridge Then
            xMDIBridge.UnloadRibbon(Me, Me.msMain)
        End If


    End Function

End Class
