' Handles clicks on the main ribbon and toggles the main window between its full view and a
' compact strip. A ribbon click is hit-tested against each enabled panel of the active tab. A hit
' on a panel's more-button goes to the application callback. Otherwise the hit item is raised as a
' menu command or, for the bridge program, the dropdown entry named by one of the Current fields
' is checked. The compact toggle saves the full-view bounds into the More fields before shrinking
' and restores them on the way back, and m_IsLess makes the two branches alternate.
Imports ZENLELIXRibbon
Imports ZENLELIXForm

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "MainForm Ribbon"
    ' rows to show on Ribbon form
    ''' <summary>
    ''' These fields hold the full-view bounds and state. They are only meaningful after the window
    ''' has first switched to the compact view.
    ''' </summary>
    Public MoreHeight As Integer
    Public MoreWidth As Integer
    Public MoreTop As Integer
    Public MoreLeft As Integer
    ''' <summary>
    ''' Holds the FormWindowState as an Integer so that the restore branch can assign it back to
    ''' WindowState.
    ''' </summary>
    Public MoreWindowState As Integer
    ''' <summary>
    ''' Set True at the start of cmdRunMoreLess_Click and False just before DXFrameRenderAll, so it
    ''' reads True only while the window is being resized and its child forms shown or hidden.
    ''' </summary>
    Public FromMoreLess As Boolean
    ''' <summary>
    ''' Compact-view height in pixels at a display scale of 1; at other scales it is multiplied by
    ''' dpi_ScaleY.
    ''' </summary>
    Public Const MinHeight As Integer = 60



    ''' <summary>
    ''' Finds which ribbon element lies under the click position and dispatches it, with the ribbon
    ''' locked, unhooked and disabled until the Finally block restores it.
    ''' </summary>
    Private Sub Ribbon1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Ribbon1.Click
        Dim Args As MouseEventArgs = TryCast(e, MouseEventArgs)
        ' Locks on the form, so a second click handled on another thread cannot interleave with
        ' the dispatch below.
        SyncLock Me

            ' The global hook stays off while the click is processed, and the Finally block always
            ' switches it back on.
            Ribbon1.SetGlobalHookInActive()

            Try

                Ribbon1.CloseToolTipPopUp()
                ' Disabled so the ribbon takes no further input during dispatch; re-enabled in
                ' Finally, including after the Exit Sub below.
                Ribbon1.Enabled = False

                For Each Panel As RibbonPanel In Ribbon1.ActiveTab.Panels
                    If Panel.Enabled Then
                        ' The more-button is tested before the panel's items, so a position inside
                        ' both bounds counts only as the more-button.
                        If Panel.ButtonMoreBounds.Contains(Args.X, Args.Y) Then
                            xApplication.CallBackObjectRibbon.RibbonButtonClicked(Panel.OwnerTab.Name, Panel.Name, "ButtonMore")
                            ' The callback may change the present window's state, so the bridge
                            ' ribbon items are reset from it and the ribbon is repainted before
                            ' leaving.
                            SetBridgeRibbonItems(xApplication.PresentWindow)
                            Ribbon1.Refresh()
                            Exit Sub
                        Else
                            If ProgramName = MainForm.ProgramName_SAP2000 Then
                                ' The loop does not stop at the first hit, so every item whose
                                ' bounds contain the point is dispatched.
                                For Each ribitem As RibbonItem In Panel.Items

                                    If ribitem.Bounds.Contains(Args.X, Args.Y) Then
                                        ' Each tab listed raises MainMenuClicked with the item's
                                        ' Tag, and Tools first passes the Tag to xMdi.MenuTools. A
                                        ' tab whose text is not listed raises nothing.
                                        Select Case Ribbon1.ActiveTab.Text
                                            Case "File"
                                                RaiseEvent MainMenuClicked(ribitem.Tag)
                                            Case "Options"
                                                RaiseEvent MainMenuClicked(ribitem.Tag)
                                            Case "Tools"
                                                xMdi.MenuTools(Me, ribitem.Tag)
                                                RaiseEvent MainMenuClicked(ribitem.Tag)
                                            Case "View"
                                                RaiseEvent MainMenuClicked(ribitem.Tag)
                                            Case "Define"
                                                RaiseEvent MainMenuClicked(ribitem.Tag)
                                            Case "Bridge"
                                                RaiseEvent MainMenuClicked(ribitem.Tag)
                                            Case "Analyze"
                                                RaiseEvent MainMenuClicked(ribitem.Tag)
                                            Case "Help"
                                                RaiseEvent MainMenuClicked(ribitem.Tag)
                                                'added 07/22/08
                                            Case "Display"
                                                RaiseEvent MainMenuClicked(ribitem.Tag)
                                            Case "Design"
                                                RaiseEvent MainMenuClicked(ribitem.Tag)
                                                'added 06/12/09
                                            Case "Select"
                                                RaiseEvent MainMenuClicked(ribitem.Tag)
                                            Case "Draw"
                                                RaiseEvent MainMenuClicked(ribitem.Tag)
                                            Case "Assign"
                                                RaiseEvent MainMenuClicked(ribitem.Tag)
                                            Case "Edit"
                                                RaiseEvent MainMenuClicked(ribitem.Tag)
                                        End Select
                                    End If
                                Next
                            ElseIf ProgramName = MainForm.ProgramName_ZENLELIXBridge Then
                                ' CompareMethod.Text makes the tab and panel name matches
                                ' case-insensitive.
                                If StrComp(Panel.OwnerTab.Name, "Components", CompareMethod.Text) = 0 Then
                                    If StrComp(Panel.Name, "Properties", CompareMethod.Text) = 0 Then
                                        Dim RItem As RibbonItem
                                        ' Only the Type button is hit-tested here. The dropdown
                                        ' entry keyed by CurrentPropertyType is checked so that
                                        ' the open list shows the current choice, and a click
                                        ' elsewhere in the panel does nothing.
                                        If Panel.Items.Item("Type").Bounds.Contains(Args.X, Args.Y) Then
                                            RItem = Panel.Items.Item("Type")
                                            ' Implicit narrowing from RibbonItem to RibbonButton;
                                            ' if the item is not a button, the cast throws and the
                                            ' Catch below handles it.
                                            Dim Itm As RibbonButton = RItem
                                            Itm.DropDownItems.Item(CurrentPropertyType).Checked = True
                                        End If
                                    ElseIf StrComp(Panel.Name, "Superstructure", CompareMethod.Text) = 0 Then
                                        Dim RItem As RibbonItem
                                        ' The Superstructure and Substructure panels use an item
                                        ' keyed "Item" rather than "Type".
                                        If Panel.Items.Item("Item").Bounds.Contains(Args.X, Args.Y) Then
                                            RItem = Panel.Items.Item("Item")
                                            Dim Itm As RibbonButton = RItem
                                            Itm.DropDownItems.Item(CurrentSuperstructureType).Checked = True
                                        End If
                                    ElseIf StrComp(Panel.Name, "Substructure", CompareMethod.Text) = 0 Then
                                        Dim RItem As RibbonItem
                                        If Panel.Items.Item("Item").Bounds.Contains(Args.X, Args.Y) Then
                                            RItem = Panel.Items.Item("Item")
                                            Dim Itm As RibbonButton = RItem
                                            Itm.DropDownItems.Item(CurrentSubstructureType).Checked = True
                                        End If
                                    End If
                                ElseIf StrComp(Panel.OwnerTab.Name, "Loads", CompareMethod.Text) = 0 Then
                                    If StrComp(Panel.Name, "Vehicles", CompareMethod.Text) = 0 Then
                                        Dim RItem As RibbonItem
                                        If Panel.Items.Item("Type").Bounds.Contains(Args.X, Args.Y) Then
                                            RItem = Panel.Items.Item("Type")
                                            Dim Itm As RibbonButton = RItem
                                            Itm.DropDownItems.Item(CurrentVehicleType).Checked = True
                                        End If
                                    ElseIf StrComp(Panel.Name, "Functions", CompareMethod.Text) = 0 Then
                                        Dim RItem As RibbonItem
                                        If Panel.Items.Item("Type").Bounds.Contains(Args.X, Args.Y) Then
                                            RItem = Panel.Items.Item("Type")
                                            Dim Itm As RibbonButton = RItem
                                            Itm.DropDownItems.Item(CurrentFunctionType).Checked = True
                                        End If
                                    ElseIf StrComp(Panel.Name, "Loads", CompareMethod.Text) = 0 Then
                                        Dim RItem As RibbonItem
                                        If Panel.Items.Item("Type").Bounds.Contains(Args.X, Args.Y) Then
                                            RItem = Panel.Items.Item("Type")
                                            Dim Itm As RibbonButton = RItem
                                            Itm.DropDownItems.Item(CurrentLoadDefinitionType).Checked = True
                                        End If
                                    End If
                                ElseIf StrComp(Panel.OwnerTab.Name, "Analysis", CompareMethod.Text) = 0 Then
                                    If StrComp(Panel.Name, "LoadCases", CompareMethod.Text) = 0 Then
                                        Dim RItem As RibbonItem
                                        If Panel.Items.Item("Type").Bounds.Contains(Args.X, Args.Y) Then
                                            RItem = Panel.Items.Item("Type")
                                            Dim Itm As RibbonButton = RItem
                                            Itm.DropDownItems.Item(CurrentAnalysisCaseType).Checked = True
                                        End If

                                    End If
                                End If
                            End If
                        End If
                    End If
                Next


            Catch ex As Exception
                ' Exceptions are shown only when ProgramForRelease is False; otherwise they are
                ' swallowed and the Finally block still runs.
                If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
            Finally
                Cursor = Cursors.Default
                Ribbon1.SetGlobalHookActive()
                Ribbon1.Enabled = True
                ' Runs on every exit path, so a floating child form of the present window gets
                ' focus back after any ribbon click.
                HighLightFloatingForm()
            End Try

        End SyncLock

    End Sub
    ''' <summary>
    ''' Case-insensitive match; returns False only for the LastRun button on the Analyze panel of
    ''' the Analysis tab, and True for every other combination.
    ''' </summary>
    Private Function OKToActivatePresentWindow(ByVal TabName As String, ByVal PanelName As String, ByVal ButtonName As String) As Boolean
        'this procedure decides if a window should be activated based on some
        'characteristics of the command button
        'if analyze group analysis button - return false

        If StrComp(TabName, "Analysis", CompareMethod.Text) = 0 AndAlso _
        StrComp(PanelName, "Analyze", CompareMethod.Text) = 0 AndAlso _
        StrComp(ButtonName, "LastRun", CompareMethod.Text) = 0 Then
            Return False
        End If
        Return True
    End Function
    Public Sub HighLightFloatingForm()
        ' Nothing is activated when the present window has no child form or that form is docked
        ' rather than floating.
        Dim ChildForm As ChildForm = xMdi.GetChildForm(xApplication.PresentWindow)
        If Not ChildForm Is Nothing Then
            If ChildForm.DockState = DockState.Floater Then
                ChildForm.Activate()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Toggles between the full window and an 800-wide compact strip, saving the full bounds on the
    ''' way in and restoring them on the way out.
    ''' </summary>
    Public Sub cmdRunMoreLess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRunMoreLess.Click
        Dim New_Width As Long
        New_Width = 800
        ' m_IsLess flips first, so True below means the window is entering the compact view.
        m_IsLess = Not m_IsLess ' toggle state
        FromMoreLess = True
        If m_IsLess Then
            ' change state to less
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Fixed3D
            ' The window state is saved and reset to Normal before the bounds are read, so the
            ' saved Height, Width, Top and Left are the normal-window bounds.
            MoreWindowState = Me.WindowState
            Me.WindowState = FormWindowState.Normal
            ' save old values before Running
            MoreHeight = Me.Height
            MoreWidth = Me.Width
            MoreTop = Me.Top
            MoreLeft = Me.Left
            ' Uses a tolerance rather than an exact float compare; for example, a scale of 1.5
            ' gives CInt(60 * 1.5) = 90.
            If Math.Abs(xForm.dpi_ScaleY - 1) < 0.000001 Then
                Me.Height = MinHeight
            Else
                Me.Height = CInt(MinHeight * xForm.dpi_ScaleY)
            End If
            Me.Width = New_Width
            ' Keeps the strip's bottom edge near the old bottom edge; for example, top 100 and
            ' height 700 give 100 + 700 - 60 = 740.
            Me.Top = MoreTop + MoreHeight - MinHeight
            ' Centres the strip horizontally on the primary screen; for example, a working width
            ' of 1366 gives (1366 - 800) / 2 = 283.
            Me.Left = (Screen.PrimaryScreen.WorkingArea.Width - New_Width) / 2
            Me.MaximizeBox = False 'added 6/18/12
            ' The button caption names the other view, so the compact view offers "More" and the
            ' full view offers "Less".
            cmdRunMoreLess.Text = GetTranslation("More", "MainForm")
        Else
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
            ' Reapplies the saved window state and bounds, discarding any move or resize made
            ' while compact.
            Me.WindowState = MoreWindowState
            ' restore old values; in case user moved or changed size
            ' while in less state
            Me.Height = MoreHeight
            Me.Width = MoreWidth
            Me.Top = MoreTop
            Me.Left = MoreLeft
            Me.MaximizeBox = True 'added 6/18/12
            cmdRunMoreLess.Text = GetTranslation("Less", "MainForm")
            ' The xMdi animation controls are reset for the present window once the full view is
            ' restored.
            xMdi.SetAniControls(xApplication.PresentWindow)
            'Show Ribbon
        End If
        ' The ribbon and the child forms are shown only in the full view.
        Ribbon1.Visible = Not m_IsLess
        ToggleChildFormVisibility(Not m_IsLess)
        ' Cleared before DXFrameRenderAll, so the final render runs with FromMoreLess False.
        FromMoreLess = False
        DXFrameRenderAll()

    End Sub

    ''' <summary>
    ''' Shows or hides every ChildForm in the MDI dock panel's contents; entries of other types are
    ''' skipped by the TryCast.
    ''' </summary>
    Private Sub ToggleChildFormVisibility(ByVal IsVisible As Boolean)
        Dim ctl As Control
        Dim ChildForm As ChildForm
        For Each ctl In xApplication.MDIMe.dockPanel.Contents
            ChildForm = TryCast(ctl, ChildForm)
            If Not ChildForm Is Nothing Then
                If IsVisible Then
                    ChildForm.Show()
                Else
                    ChildForm.Hide()

                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Keys into the matching button's DropDownItems, used by Ribbon1_Click to check the entry for
    ''' the current choice of each type.
    ''' </summary>
    Private CurrentPropertyType As String
    Private CurrentSuperstructureType As String
    Private CurrentSubstructureType As String
    Private CurrentVehicleType As String
    Private CurrentFunctionType As String
    Private CurrentLoadDefinitionType As String
    Private CurrentAnalysisCaseType As String

#End Region

End Class
