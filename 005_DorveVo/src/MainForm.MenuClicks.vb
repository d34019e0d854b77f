' Routes clicks from the main menu drop-downs, the tool strips and the ribbon into the form's
' command handling. Most menu and tool-strip handlers only record the clicked item's name in
' m_ClickedItemName and start tmrToolbarClick, which defers the work to the timer instead of doing
' it inside the click event. The Analyze, Tools and Help menus instead raise MainMenuClicked
' straight away, and m_ItemClickRaised stops the same name from being raised twice. Ribbon clicks
' work out the owning tab and panel names and pass them with the button name to
' CallBackObjectRibbon, then refresh the ribbon state and may reactivate the present window. The
' state these handlers share is the pending item name, the timer and m_ItemClickRaised.
Imports DorveVo.xMain
Imports ZENLELIXForm

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Name of the last clicked menu or tool-strip item waiting for tmrToolbarClick; each click
    ''' overwrites it, so if two clicks land before the timer fires, only the second name remains.
    ''' </summary>
    Private m_ClickedItemName As String

    ''' <summary>
    ''' WithEvents lets a Handles clause attach to this timer's events; every deferring handler here
    ''' starts it after storing the item name.
    ''' </summary>
    Friend WithEvents tmrToolbarClick As System.Windows.Forms.Timer

    Private Sub mnuView_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnuView.DropDownItemClicked
        'skip if disabled
        Try
            ' sender is late-bound as Object; if it has no enabled member, the Try swallows the
            ' error and the handler carries on as though the menu were enabled.
            If Not sender.enabled Then Exit Sub
        Catch ex As Exception
        End Try

        ' Among the menu handlers that simply defer, only this View handler closes its drop-down
        ' itself before handing off to the timer.
        mnuView.HideDropDown()
        'get clicked item
        m_ClickedItemName = e.ClickedItem.Name
        ' Handing off to the timer lets the click event return at once, so the stored name is
        ' acted on from the message loop after this menu event has finished.
        tmrToolbarClick.Enabled = True
        tmrToolbarClick.Start()

    End Sub

    Private Sub mnuDefine_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnuDefine.DropDownItemClicked
        'skip if disabled
        Try
            If Not sender.enabled Then Exit Sub
        Catch ex As Exception
        End Try
        'get clicked item
        m_ClickedItemName = e.ClickedItem.Name
        tmrToolbarClick.Enabled = True
        tmrToolbarClick.Start()

    End Sub

    Private Sub mnuBridge_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnuBridge.DropDownItemClicked
        'skip if disabled
        Try
            If Not sender.enabled Then Exit Sub
        Catch ex As Exception
        End Try
        'get clicked item
        m_ClickedItemName = e.ClickedItem.Name
        tmrToolbarClick.Enabled = True
        tmrToolbarClick.Start()

    End Sub


    Private Sub mnuDraw_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnuDraw.DropDownItemClicked
        'skip if disabled
        Try
            If Not sender.enabled Then Exit Sub
        Catch ex As Exception
        End Try
        'get clicked item
        m_ClickedItemName = e.ClickedItem.Name
        tmrToolbarClick.Enabled = True
        tmrToolbarClick.Start()

    End Sub


    Private Sub mnuSelect_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnuSelect.DropDownItemClicked
        'skip if disabled
        Try
            If Not sender.enabled Then Exit Sub
        Catch ex As Exception
        End Try
        'get clicked item
        m_ClickedItemName = e.ClickedItem.Name
        tmrToolbarClick.Enabled = True
        tmrToolbarClick.Start()

    End Sub


    Private Sub mnuAssign_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnuAssign.DropDownItemClicked
        'skip if disabled
        Try
            If Not sender.enabled Then Exit Sub
        Catch ex As Exception
        End Try
        'get clicked item
        m_ClickedItemName = e.ClickedItem.Name
        tmrToolbarClick.Enabled = True
        tmrToolbarClick.Start()

    End Sub

    ''' <summary>
    ''' Handles mnuAnalyze despite its name; unlike the deferring menus, it raises MainMenuClicked
    ''' directly within the click.
    ''' </summary>
    Private Sub mnuRun_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnuAnalyze.DropDownItemClicked
        'skip if disabled
        Try
            If Not sender.enabled Then Exit Sub
        Catch ex As Exception
        End Try
        'get clicked item
        Select Case e.ClickedItem.Name
            Case "miAutoRunAnalysis"
                ' Only the auto-run item closes the Analyze drop-down, and it does so before the
                ' event is raised.
                mnuAnalyze.HideDropDown()
        End Select
        ' A name already raised for this click is held in m_ItemClickRaised; a match suppresses a
        ' second event, e.g. if it holds miRunAnalysis and that item is clicked, nothing is raised
        ' here.
        If e.ClickedItem.Name <> m_ItemClickRaised Then RaiseEvent MainMenuClicked(String.Format(e.ClickedItem.Name))
        ' Cleared on every path, so the suppression covers a single click only.
        m_ItemClickRaised = ""
        Select Case e.ClickedItem.Name
            Case "miRunAnalysis", "miAutoRunAnalysis"
                ' Runs after the event has been raised, and only for the two run items.
                cSapDataStructures.BringAnalysisFormToFrontIfNeeded()
        End Select
    End Sub

    Private Sub mnuDisplay_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnuDisplay.DropDownItemClicked
        'skip if disabled
        Try
            If Not sender.enabled Then Exit Sub
        Catch ex As Exception
        End Try

        'get clicked item
        m_ClickedItemName = e.ClickedItem.Name
        ' This item keeps the drop-down open and starts no timer, yet its name has already been
        ' written to m_ClickedItemName above, replacing any pending name.
        If m_ClickedItemName = "miShowElementForces/Stresses" Then
            'do not exit drop down menu
            Exit Sub
        Else
            tmrToolbarClick.Enabled = True
            tmrToolbarClick.Start()
        End If

    End Sub

    Private Sub mnuDesign_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnuDesign.DropDownItemClicked
        'skip if disabled
        Try
            If Not sender.enabled Then Exit Sub
        Catch ex As Exception
        End Try

        'get clicked item
        m_ClickedItemName = e.ClickedItem.Name
        tmrToolbarClick.Enabled = True
        tmrToolbarClick.Start()

    End Sub

    Private Sub mnuTools_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnuTools.DropDownItemClicked
        Dim ok As Boolean
        'skip if disabled
        Try
            If Not sender.enabled Then Exit Sub
        Catch ex As Exception
        End Try
        'do work for tsTools
        ok = xMdi.MenuTools(Me, e.ClickedItem.Name)

        ' Raised after xMdi.MenuTools has already run synchronously, with the same one-click
        ' suppression as the Analyze menu.
        If e.ClickedItem.Name <> m_ItemClickRaised Then RaiseEvent MainMenuClicked(String.Format(e.ClickedItem.Name))
        m_ItemClickRaised = ""
    End Sub

    Private Sub mnuOptions_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnuOptions.DropDownItemClicked
        'skip if disabled
        Try
            If Not sender.enabled Then Exit Sub
        Catch ex As Exception
        End Try
        'get clicked item
        Select Case e.ClickedItem.Name
            ' The toolbar reset runs at once rather than through the timer: toolbars are rebuilt
            ' with layout suspended so the form lays out only once at ResumeLayout, then menu
            ' items are set for PresentWindow and the dock areas are refitted around the rebuilt
            ' toolbars.
            Case "miResetToolbars"
                mnuOptions.HideDropDown()
                Me.SuspendLayout()
                SetToolBarFirstTime(0)
                Me.ResumeLayout()
                Setmenuitems(PresentWindow)
                Me.m_ToolBarManager.FitDockAreas()
            Case Else
                ' Every other Options item is deferred to the timer like the other menus.
                m_ClickedItemName = e.ClickedItem.Name
                tmrToolbarClick.Enabled = True
                tmrToolbarClick.Start()
        End Select

    End Sub

    Private Sub mnuHelp_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnuHelp.DropDownItemClicked
        'skip if disabled
        Try
            If Not sender.enabled Then Exit Sub
        Catch ex As Exception
        End Try

        Static InCheckingForUpdate As Boolean
        If InCheckingForUpdate Then Exit Sub
        InCheckingForUpdate = True

        InCheckingForUpdate = False

        ' Help items are raised straight away, with the same one-click suppression through
        ' m_ItemClickRaised.
        If e.ClickedItem.Name <> m_ItemClickRaised Then RaiseEvent MainMenuClicked(String.Format(e.ClickedItem.Name))
        m_ItemClickRaised = ""
    End Sub

    ''' <summary>
    ''' Tool-strip handlers make no enabled check, unlike the menus, and go straight to deferring
    ''' through the timer.
    ''' </summary>
    Private Sub tsMain_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsMain.ItemClicked
        'get clicked item
        m_ClickedItemName = e.ClickedItem.Name
        tmrToolbarClick.Enabled = True
        tmrToolbarClick.Start()
        Dim m As Boolean = True
    End Sub

    Private Sub tsDraw_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsDraw.ItemClicked
        Dim statectl As Boolean
        Dim flag As Short
        statectl = False
        ' Keys modifier flags sit at bit 16 and above, so integer division by 65536 gives 1 for
        ' Shift alone (65536), 2 for Control (131072), 3 for Shift+Control and 4 for Alt; flag is
        ' 1 only when Shift is the sole modifier.
        flag = System.Windows.Forms.Control.ModifierKeys \ 65536
        'Locked state (anything other than CTRL) is applicable for the Draw functionality.
        If (flag = 1) Then statectl = True

        'get clicked item
        m_ClickedItemName = e.ClickedItem.Name
        tmrToolbarClick.Enabled = True
        tmrToolbarClick.Start()
        Dim m As Boolean = True
    End Sub

    ''' <summary>
    ''' Unlike the other tool-strip handlers, this one reads the modifier keys but neither records
    ''' the item name nor starts the timer.
    ''' </summary>
    Private Sub tsDesign_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsDesign.ItemClicked
        Dim statectl As Boolean
        Dim flag As Short
        statectl = False
        flag = System.Windows.Forms.Control.ModifierKeys \ 65536
        'Locked state (anything other than CTRL) is applicable for the Design functionality.
        If (flag = 1) Then statectl = True
        Dim m As Boolean = True
    End Sub

    Private Sub tsAssignPoint_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsAssignPoint.ItemClicked
        Dim statectl As Boolean
        Dim flag As Short
        statectl = False
        flag = System.Windows.Forms.Control.ModifierKeys \ 65536
        'Locked state (anything other than CTRL) is applicable for the Assign functionality.
        If (flag = 1) Then statectl = True

        'get clicked item
        m_ClickedItemName = e.ClickedItem.Name
        tmrToolbarClick.Enabled = True
        tmrToolbarClick.Start()
        Dim m As Boolean = True
    End Sub

    Private Sub tsAssignLine_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsAssignLine.ItemClicked
        Dim statectl As Boolean
        Dim flag As Short
        statectl = False
        flag = System.Windows.Forms.Control.ModifierKeys \ 65536
        'Locked state (anything other than CTRL) is applicable for the Assign functionality.
        If (flag = 1) Then statectl = True

        'get clicked item
        m_ClickedItemName = e.ClickedItem.Name
        tmrToolbarClick.Enabled = True
        tmrToolbarClick.Start()
        Dim m As Boolean = True
    End Sub

    Private Sub tsAssignArea_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsAssignArea.ItemClicked
        Dim statectl As Boolean
        Dim flag As Short
        statectl = False
        flag = System.Windows.Forms.Control.ModifierKeys \ 65536
        'Locked state (anything other than CTRL) is applicable for the Assign functionality.
        If (flag = 1) Then statectl = True
        'get clicked item
        m_ClickedItemName = e.ClickedItem.Name
        tmrToolbarClick.Enabled = True
        tmrToolbarClick.Start()
        Dim m As Boolean = True
    End Sub

    Private Sub tsSelect_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsSelect.ItemClicked
        'get clicked item
        m_ClickedItemName = e.ClickedItem.Name
        tmrToolbarClick.Enabled = True
        tmrToolbarClick.Start()
        Dim m As Boolean = True
    End Sub

    Private Sub tsBridge_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsBridge.ItemClicked
        m_ClickedItemName = e.ClickedItem.Name
        tmrToolbarClick.Enabled = True
        tmrToolbarClick.Start()
        Dim m As Boolean = True
    End Sub

    Private Sub tsView_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsView.ItemClicked
        'get clicked item
        m_ClickedItemName = e.ClickedItem.Name
        tmrToolbarClick.Enabled = True
        tmrToolbarClick.Start()
        Dim m As Boolean = True
    End Sub

    Private Sub tsSnap_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsSnap.ItemClicked
        'get clicked item
        m_ClickedItemName = e.ClickedItem.Name
        tmrToolbarClick.Enabled = True
        tmrToolbarClick.Start()
        Dim m As Boolean = True
    End Sub

    Private Sub tsDisplay_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsDisplay.ItemClicked
        ' Same exception as in the Display menu, except that here m_ClickedItemName is left
        ' untouched for this item.
        If e.ClickedItem.Name = "miShowElementForces/Stresses" Then
            'do not exit drop down menu
        Else
            'get clicked item
            m_ClickedItemName = e.ClickedItem.Name
            tmrToolbarClick.Enabled = True
            tmrToolbarClick.Start()
        End If
        Dim m As Boolean = True
    End Sub

    Private Sub tsDefine_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsDefine.ItemClicked
        'get clicked item
        m_ClickedItemName = e.ClickedItem.Name
        tmrToolbarClick.Enabled = True
        tmrToolbarClick.Start()
        Dim m As Boolean = True
    End Sub

    Private Sub tsEdit_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsEdit.ItemClicked
        'get clicked item
        m_ClickedItemName = e.ClickedItem.Name
        tmrToolbarClick.Enabled = True
        tmrToolbarClick.Start()
        Dim m As Boolean = True
    End Sub

    ''' <summary>
    ''' DoEvents first processes pending window messages; then each docked ChildForm that is not
    ''' drawing with GDI and has a dx object renders one frame, while GDI forms and other dock
    ''' contents are skipped.
    ''' </summary>
    Private Sub Ribbon1_OnButtonDropDownOpen(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ribbon1.ButtonDropDownOpen
        System.Windows.Forms.Application.DoEvents()
        For i As Integer = 0 To dockPanel.Contents.Count - 1
            Dim cf As ChildForm = TryCast(dockPanel.Contents(i), ChildForm)
            If cf IsNot Nothing AndAlso cf.CurrentGraphics <> GraphicType.GDI Then
                If cf.dx IsNot Nothing Then
                    cf.dx.oneFrameRender()
                End If
            End If
        Next
    End Sub

    Private Sub Ribbon1_ButtonClicked(ByVal sender As Object, ByVal e As EventArgs) Handles Ribbon1.ButtonClicked
        Dim ms = TryCast(e, MouseEventArgs)
        Dim ctl = CType(sender, ZENLELIXRibbon.RibbonButton)
        Dim mItemName As String
        Dim mCallerPanel, mCallerTab As String
        Dim mRibbonPanel As ZENLELIXRibbon.RibbonPanel
        Dim mRibbonTab As ZENLELIXRibbon.RibbonTab
        ' SyncLock Me serialises ribbon clicks on this form; popups and the tooltip are closed and
        ' the global hook is switched off for the duration, and the Finally block switches the
        ' hook back on whatever happens.
        SyncLock Me
            Ribbon1.HidePopUps()
            Ribbon1.CloseToolTipPopUp()
            Ribbon1.SetGlobalHookInActive()
            Try

                If ctl IsNot Nothing AndAlso ctl.Name IsNot Nothing Then
                    mRibbonPanel = ctl.OwnerPanel

                    ' The owning panel is searched up to two OwnerItem levels: a button inside a
                    ' drop-down item within a panel has no OwnerPanel of its own, so the item's
                    ' panel, or its parent's, is used.
                    If mRibbonPanel Is Nothing AndAlso ctl.OwnerItem IsNot Nothing Then
                        mRibbonPanel = ctl.OwnerItem.OwnerPanel

                        If mRibbonPanel Is Nothing AndAlso ctl.OwnerItem.OwnerItem IsNot Nothing Then
                            mRibbonPanel = ctl.OwnerItem.OwnerItem.OwnerPanel
                        End If
                    End If

                    mCallerPanel = ""
                    If mRibbonPanel IsNot Nothing Then
                        mCallerPanel = mRibbonPanel.Name
                    End If

                    mRibbonTab = ctl.OwnerTab

                    ' The tab is searched only one OwnerItem level up; if none is found, the tab
                    ' name stays empty.
                    If mRibbonTab Is Nothing AndAlso ctl.OwnerItem IsNot Nothing Then
                        mRibbonTab = ctl.OwnerItem.OwnerTab
                    End If

                    mCallerTab = ""
                    If mRibbonTab IsNot Nothing Then
                        mCallerTab = mRibbonTab.Name
                    End If

                    '' handled the orb and quickaccess toolbar items
                    mItemName = ctl.Name
                    ' These case-insensitive prefix tests override the tab name; e.g.
                    ' OrbOptionExit (13 characters, prefix Orb) gets tab Orb, while a name that is
                    ' exactly Orb does not match because the length must exceed 3.
                    If mItemName.Length > 3 AndAlso StrComp(mItemName.Substring(0, 3), "Orb", CompareMethod.Text) = 0 Then
                        mCallerTab = "Orb"
                    End If
                    If mItemName.Length > 19 AndAlso StrComp(mItemName.Substring(0, 19), "QuickAccessDropDown", CompareMethod.Text) = 0 Then
                        mCallerTab = "QuickAccessDropDown"
                    End If

                    ' Exit Sub here still runs the Finally block below, so after Close the hook is
                    ' reactivated and the window and analysis checks still run.
                    If StrComp(mItemName, "OrbOptionExit", CompareMethod.Text) = 0 Then
                        Me.Close()
                        Exit Sub
                    End If

                    ' The callback handles the command first; ribbon items are then reset for
                    ' PresentWindow and repainted before CheckDoSomethingInForm receives the same
                    ' three names.
                    CallBackObjectRibbon.RibbonButtonClicked(mCallerTab, mCallerPanel, mItemName)
                    SetBridgeRibbonItems(PresentWindow)
                    Ribbon1.Refresh()
                    CheckDoSomethingInForm(mCallerTab, mCallerPanel, mItemName)
                End If

            Catch ex As Exception
                ' Errors are shown only when ProgramForRelease is False; otherwise they are
                ' swallowed, and Finally still restores the cursor and the hook.
                If xApplication.ProgramForRelease = False Then PgmMsgBox(ex)
            Finally
                Me.Cursor = Cursors.Default
                Ribbon1.SetGlobalHookActive()
                HighLightFloatingForm()
                ' If ctl was Nothing, the three names are still Nothing when they are passed here.
                If OKToActivatePresentWindow(mCallerTab, mCallerPanel, mItemName) Then
                    ActivatePresentWindow()
                End If
                ' StrComp treats Nothing as an empty string, so a Nothing name matches none of the
                ' three analysis commands.
                If StrComp(mItemName, "OrbQuickRunAnalysis", CompareMethod.Text) = 0 Or StrComp(mItemName, "RunAnalysis", CompareMethod.Text) = 0 Or StrComp(mItemName, "ModelAlive", CompareMethod.Text) = 0 Then
                    cSapDataStructures.BringAnalysisFormToFrontIfNeeded()
                End If
            End Try
        End SyncLock
    End Sub
End Class
