' Handles ribbon, toolbar, menu and dock-panel events for the main window, whose child views sit
' in a dock panel and are matched to a window number by each child form's Tag. Ribbon clicks
' update the current analysis case type, analysis case or load combination, and
' SetEditingPanelForCurrentItemType rebuilds an item panel's combo box and New/Copy/Modify/Delete
' buttons from a 1-based name array. Toolbar and combo events are re-raised to the host, and focus
' then returns to the child form for xApplication.PresentWindow. A one-shot toolbar-click timer
' raises the deferred menu click, suspends the dock panel hook around it for one program name, and
' then syncs the active pane with the present window. Menu enabling is pushed down menu trees, and
' drop-downs of disabled items are cancelled as they open.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports ZENLELIXForm
Imports ZENLELIXRibbon
Imports System.ComponentModel

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Enums & events "

#Region " Events "
    ''' <summary>
    ''' Delegate signatures whose first argument is the integer window number that matches a child
    ''' form's Tag.
    ''' </summary>
    Public Delegate Sub ChildForm_Clicked(ByVal ipw As Integer)
    Public Delegate Sub ChildForm_MouseDblClick(ByVal ipw As Integer, ByVal Button As Integer, ByVal Shift As Integer, ByVal Xsingle As Single, ByVal ysingle As Single)
    Public Delegate Sub ChildForm_KeyDown(ByVal Ipw As Integer, ByVal KeyCode As Short, ByVal Shift As Short)
    Public Delegate Sub ChildForm_KeyPress(ByVal Ipw As Integer, ByVal KeyCode As Short, ByVal Shift As Short)
    Public Delegate Sub ChildForm_KeyUp(ByVal Ipw As Integer, ByVal KeyCode As Short, ByVal Shift As Short)
    ''' <summary>
    ''' All four arguments are ByRef, so a handler receives the window count and tag array from
    ''' before and after the close and can alter them.
    ''' </summary>
    Public Delegate Sub ChildForm_Closed(ByRef PreviousNumberWindows As Integer, ByRef PreviousWindowsTags() As String, ByRef NumberWindows As Integer, ByRef WindowsTags() As String)
    Public Delegate Sub CboUnits_SelectedIndexChanged(ByVal index As Integer)
    Public Delegate Sub CboCsys_SelectedIndexChanged(ByVal index As Integer)
#End Region 'Region " Events "


#End Region '#Region " Enums & events "

#Region " Subs and functions "

    ''' <summary>
    ''' Routes a bridge ribbon click by panel and button name. Every comparison uses vbTextCompare,
    ''' so names match without regard to case.
    ''' </summary>
    Private Sub BridgeCheckDoSomethingAnalysis(ByVal TabName As String, ByVal PanelName As String, ByVal ButtonName As String)

        Dim RbBlObj As RibbonButtonList
        Dim dropdownbutton As RibbonButton
        Dim cboComboBox As RibbonComboBox

        Dim CheckAllLoadFilesHaveSolutions As Boolean = False
        Try
            ' A failure in the host callback is shown only in non-release builds and leaves the
            ' flag at False.
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetModelIsUnlocked", CheckAllLoadFilesHaveSolutions)

        Catch ex As Exception
            If Not xApplication.ProgramForRelease Then
                Call PgmMsgBox(ex)
            End If
        End Try

        ' StrComp returns 0 for equal strings; with vbTextCompare, "loadcases" also matches
        ' "LoadCases".
        If StrComp(PanelName, "LoadCases", vbTextCompare) = 0 Then
            If StrComp(ButtonName, "All", vbTextCompare) = 0 Or _
                StrComp(ButtonName, "Static", vbTextCompare) = 0 Or _
                StrComp(ButtonName, "NonlinearStagedConstruction", vbTextCompare) = 0 Or _
                StrComp(ButtonName, "MultistepStatic", vbTextCompare) = 0 Or _
                StrComp(ButtonName, "Modal", vbTextCompare) = 0 Or _
                StrComp(ButtonName, "ResponseSpectrum", vbTextCompare) = 0 Or _
                StrComp(ButtonName, "TimeHistory", vbTextCompare) = 0 Or _
                StrComp(ButtonName, "MovingLoad", vbTextCompare) = 0 Or _
                StrComp(ButtonName, "Buckling", vbTextCompare) = 0 Or _
                StrComp(ButtonName, "SteadyState", vbTextCompare) = 0 Or _
                StrComp(ButtonName, "PowerSpectralDensity", vbTextCompare) = 0 Or _
                StrComp(ButtonName, "Hyperstatic", vbTextCompare) = 0 Then

                ' The button name itself is stored as the case type, so the drop-down entries must
                ' be named after the type strings listed above.
                CurrentAnalysisCaseType = ButtonName

                ' The ribbon is refreshed for the present window before the check marks below are
                ' updated.
                SetBridgeRibbonAnalysis(xApplication.PresentWindow)

                ' TryCast yields Nothing when the "Type" item is not a RibbonButton, and the
                ' check-mark update is then skipped.
                dropdownbutton = TryCast(Ribbon1.Tabs.Item(TabName).Panels.Item(PanelName).Items.Item("Type"), RibbonButton)

                If dropdownbutton Is Nothing = False Then

                    Dim i As Integer

                    ' Clearing every entry and then checking the one named ButtonName leaves
                    ' exactly one type checked.
                    For i = 0 To dropdownbutton.DropDownItems.Count - 1
                        dropdownbutton.DropDownItems(i).Checked = False
                    Next

                    dropdownbutton.DropDownItems.Item(ButtonName).Checked = True
                End If
            ElseIf InStr(ButtonName, "AnalysisCasesComboBoxButton", vbTextCompare) = 1 Then
                With Ribbon1.Tabs.Item(TabName).Panels.Item(PanelName)
                    cboComboBox = CType(.Items.Item("ComboBox"), RibbonComboBox)
                    ' Element 0 of the combo's drop-down is the single RibbonButtonList that
                    ' SetEditingPanelForCurrentItemType adds after clearing the combo.
                    RbBlObj = CType(cboComboBox.DropDownItems(0), RibbonButtonList)
                    dropdownbutton = CType(RbBlObj.Buttons.Item(ButtonName), RibbonButton)

                    ' The button's Text is stored rather than its Name, because the name only
                    ' carries the button's position in the list.
                    CurrentAnalysisCase = dropdownbutton.Text

                    cboComboBox.TextBoxText = CurrentAnalysisCase
                End With
            End If
        ElseIf StrComp(PanelName, "Analyze", vbTextCompare) = 0 Then
            ' Only RunAnalysis triggers a full ribbon refresh; other Analyze buttons change
            ' nothing here.
            If StrComp(ButtonName, "RunAnalysis", vbTextCompare) = 0 Then
                SetBridgeRibbonItems(xApplication.PresentWindow)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Uses the same prefix test and button lookup as the analysis-case branch, but for the
    ''' load-combination panel, and stores the picked text in CurrentCombo.
    ''' </summary>
    Private Sub BridgeCheckDoSomethingDesignRating(ByVal TabName As String, ByVal PanelName As String, ByVal ButtonName As String)
        Dim RbBlObj As RibbonButtonList
        Dim dropdownbutton As RibbonButton
        Dim cboComboBox As RibbonComboBox

        If StrComp(PanelName, "LoadCombinations", vbTextCompare) = 0 Then

            ' For example, with a prefix of "LoadCombinationsComboBoxButton", the third button is
            ' named "LoadCombinationsComboBoxButton3", which passes this test.
            If InStr(ButtonName, "LoadCombinationsComboBoxButton", vbTextCompare) = 1 Then
                With Ribbon1.Tabs.Item(TabName).Panels.Item(PanelName)
                    cboComboBox = CType(.Items.Item("ComboBox"), RibbonComboBox)
                    RbBlObj = CType(cboComboBox.DropDownItems(0), RibbonButtonList)
                    dropdownbutton = CType(RbBlObj.Buttons.Item(ButtonName), RibbonButton)

                    CurrentCombo = dropdownbutton.Text

                    cboComboBox.TextBoxText = CurrentCombo
                End With
            End If
        End If

    End Sub

    ''' <summary>
    ''' Item holds names at indices 1 to NumberItems. CurrentItem is rewritten to the stored
    ''' spelling of the match, or to the first item when nothing matches. With Item = {_, "A", "B",
    ''' "C"} and CurrentItem "b", index 2 matches case-insensitively and CurrentItem becomes "B".
    ''' With "Z", it falls back to index 1 and becomes "A".
    ''' </summary>
    Public Sub SetEditingPanelForCurrentItemType(ByRef TabName As String, ByRef PanelName As String, ByRef NumberItems As Integer, ByRef Item() As String, ByRef DropDownButtonNamePrefix As String, ByRef CurrentItem As String, ByRef ModelIsUnlocked As Boolean, ByVal sortType As eMenuDropDownSortType, Optional ByVal AdditionalCheckForNewButtonEnabled As Boolean = True)

        ' A fresh list is built on every call. The combo's old drop-down items are cleared below,
        ' so the combo always holds exactly this one list.
        Dim RbBlObj As New ZENLELIXRibbon.RibbonButtonList
        RbBlObj.Name = "ButtonList"
        RbBlObj.FlowToBottom = False
        RbBlObj.ItemsSizeInDropwDownMode = New System.Drawing.Size(1, 10)
        Dim rbobj As RibbonButton
        Dim comboxcms As RibbonComboBox
        Dim rbitmgrp As RibbonItemGroup
        Dim CurrentItemIndex As Integer      '0 if not found

        With Ribbon1.Tabs.Item(TabName).Panels.Item(PanelName)


            rbitmgrp = CType(.Items.Item("Group"), RibbonItemGroup)
            ' New depends only on the lock state and the extra flag, not on how many items exist.
            rbitmgrp.Items.Item("New").Enabled = ModelIsUnlocked And AdditionalCheckForNewButtonEnabled

            comboxcms = CType(.Items.Item("ComboBox"), RibbonComboBox)
            comboxcms.DropDownItems.Clear()

            ' With no items, CurrentItem is left as passed in, and the combo shows "None" while
            ' disabled.
            If NumberItems = 0 Then
                'No items are defined yet.
                rbitmgrp.Items.Item("Copy").Enabled = False
                rbitmgrp.Items.Item("Modify").Enabled = False
                rbitmgrp.Items.Item("Delete").Enabled = False
                comboxcms.Enabled = False

                comboxcms.TextBoxText = "None"
            Else
                'One or more items are defined

                rbitmgrp.Items.Item("Copy").Enabled = ModelIsUnlocked
                ' Modify stays enabled whatever the lock state; Copy and Delete follow
                ' ModelIsUnlocked.
                rbitmgrp.Items.Item("Modify").Enabled = True
                rbitmgrp.Items.Item("Delete").Enabled = ModelIsUnlocked
                comboxcms.Enabled = True

                '*** Fill comboxcms

                Select Case sortType
                    Case MainForm.eMenuDropDownSortType.None
                        'do nothing

                    Case MainForm.eMenuDropDownSortType.Alphabetical
                        'occasionally need this capability because
                        'objects store their names alphabetically with 
                        'arbitrary indices
                        Array.Sort(Item)

                    ' Names 1 to N are loaded into a hidden ComboBox, handed to
                    ' xFormStuff.SortComboBoxLabels together with a Sorted combo, and then read
                    ' back from cboOriginal. The order cboOriginal holds after that call becomes
                    ' the new order of Item.
                    Case MainForm.eMenuDropDownSortType.Special

                        Dim cboOriginal As New ComboBox
                        Dim cboSorted As New ComboBox
                        Dim i As Integer

                        cboSorted.Sorted = True

                        For i = 1 To NumberItems
                            cboOriginal.Items.Add(Item(i))
                        Next i

                        xFormStuff.SortComboBoxLabels(cboOriginal, cboSorted)

                        For i = 1 To NumberItems
                            ' The ComboBox list is 0-based, so entry i-1 maps back to array slot
                            ' i.
                            Item(i) = VB6.GetItemString(cboOriginal, i - 1)
                        Next i

                End Select 'Select Case sortType

                CurrentItemIndex = 0
                Dim i2 As Integer


                For i2 = 1 To NumberItems

                    rbobj = New RibbonButton
                    rbobj.SmallImage = Nothing
                    rbobj.Text = Item(i2)
                    rbobj.ToolTip = Item(i2)
                    rbobj.ToolTipTitle = Nothing
                    ' The name is the prefix plus the 1-based position, so the Bridge click
                    ' handlers identify a button by its prefix and read the chosen value from its
                    ' Text.
                    rbobj.Name = DropDownButtonNamePrefix & i2
                    rbobj.MaxSizeMode = RibbonElementSizeMode.Large
                    rbobj.MinSizeMode = RibbonElementSizeMode.Large

                    RbBlObj.Buttons.Add(rbobj)

                    ' If several names match CurrentItem case-insensitively, the last one wins.
                    If StrComp(CurrentItem, Item(i2), vbTextCompare) = 0 Then
                        'This is the current item
                        CurrentItemIndex = i2
                    End If
                Next

                'Set the current item.
                If CurrentItemIndex = 0 Then CurrentItemIndex = 1
                ' This assignment goes back to the caller through the ByRef CurrentItem.
                CurrentItem = Item(CurrentItemIndex)

                comboxcms.TextBoxText = CurrentItem


                comboxcms.DropDownItems.Add(RbBlObj)
                comboxcms.DropDownResizable = False
            End If


        End With

    End Sub

    ''' <summary>
    ''' Each of the four action buttons in the panel's Group gets an image from
    ''' xForm.CombineTwoImages, built from the shared PrimaryImage and that action's own resource,
    ''' at 32 by 32 with zero offsets.
    ''' </summary>
    Public Sub SetEditingPanelImagesForCurrentItemType(ByRef TabName As String, ByRef PanelName As String, ByRef PrimaryImage As System.Drawing.Image)

        Dim ItmGrp As RibbonItemGroup
        Dim rb As Ribbon
        rb = Ribbon1

        ItmGrp = CType(rb.Tabs.Item(TabName).Panels.Item(PanelName).Items.Item("Group"), RibbonItemGroup)
        ItmGrp.Items.Item("New").Image = xForm.CombineTwoImages(PrimaryImage, My.Resources.miItemNew, 32, 32, 0, 0)
        ItmGrp.Items.Item("Copy").Image = xForm.CombineTwoImages(PrimaryImage, My.Resources.miItemCopy, 32, 32, 0, 0)
        ItmGrp.Items.Item("Modify").Image = xForm.CombineTwoImages(PrimaryImage, My.Resources.miItemModify, 32, 32, 0, 0)
        ItmGrp.Items.Item("Delete").Image = xForm.CombineTwoImages(PrimaryImage, My.Resources.miItemDelete, 32, 32, 0, 0)
    End Sub

    ''' <summary>
    ''' Forwards the help context id of the item under F1 to the host. If that call throws, the
    ''' tooltip close is skipped, and the error is shown only in non-release builds.
    ''' </summary>
    Private Sub Ribbon1_HelpF1(ByVal ObjectLinked As Object, ByVal ObjectName As String, ByVal ObjectHelpContext As Integer) Handles Ribbon1.HelpF1
        Try
            xApplication.CallBackObjectRibbon.HelpRequestedClicked(ObjectHelpContext)
            Ribbon1.CloseToolTipPopUp()
        Catch ex As Exception
            If Not xApplication.ProgramForRelease Then
                Call PgmMsgBox(ex)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Activates the present window and selects the child form that xMdi returns for it. Any
    ''' exception, for example when no child exists for that number, is swallowed, and the
    ''' function's value is never assigned.
    ''' </summary>
    Public Function FocuspresentChildForm() As Boolean
        Try
            Dim CurrentIpw As Integer
            Dim HldChlMDI As ChildForm

            'using the tag property to locate the child form.
            CurrentIpw = xApplication.PresentWindow
            Call ActivatePresentWindow()
            HldChlMDI = xMdi.GetChildForm(CurrentIpw)

            HldChlMDI.Select()
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Focus is handed straight back to the present child view whenever the units combo gains focus
    ''' or the mouse leaves it.
    ''' </summary>
    Private Sub cboUnits_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboUnits.GotFocus
        FocuspresentChildForm()
    End Sub

    Private Sub cboUnits_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboUnits.MouseLeave
        FocuspresentChildForm()
    End Sub


    Private Sub cboCSys_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCSys.MouseLeave
        FocuspresentChildForm()
    End Sub

    Private Sub cboUnits_SelectedIndexChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboUnits.SelectedIndexChanged
        ' Host handlers receive the new index before focus moves away; SelectedIndex is -1 when no
        ' entry is selected.
        RaiseEvent CboUnitsSelectedIndexChanged(cboUnits.SelectedIndex)
        FocuspresentChildForm()
    End Sub

    Private Sub cboCSys_SelectedIndexChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCSys.SelectedIndexChanged
        RaiseEvent CboCSysSelectedIndexChanged(cboCSys.SelectedIndex)
        FocuspresentChildForm()
    End Sub

    ''' <summary>
    ''' Recurses through the whole control tree. Only controls whose immediate base type is
    ''' ButtonBase get FlatStyle.System; classes that derive from ButtonBase further down do not.
    ''' </summary>
    Private Sub RecursivelyFormatForWinXP(ByVal control As Control)

        'don't need this anymore
        'only use it for sub controls that are buttons
        'buttons and button icons will take on
        'themed rendering of XP windowsform
        'buttons - removes some of the themed
        'ness of the windowsform button for consistency.
        Dim i As Integer
        For i = 0 To control.Controls.Count - 1
            If control.Controls(i).GetType.BaseType Is GetType(ButtonBase) Then
                CType(control.Controls(i), ButtonBase).FlatStyle = FlatStyle.System
            End If
            If control.Controls.Count > 0 Then Call RecursivelyFormatForWinXP(control.Controls(i))
        Next i
    End Sub

    Private Sub SetControlVisualStyles()
        'PERFORMANCE
        'Dont need this right now
    End Sub

    ''' <summary>
    ''' The host event is raised first. For ProgramName_ZENLELIXBridge, focus then moves to the main
    ''' form and any text highlight in cboUnits is cleared.
    ''' </summary>
    Private Sub cmdAnimation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnimation.Click
        RaiseEvent cmdAnimationClicked()

        If ProgramName = ProgramName_ZENLELIXBridge Then
            Me.Select()

            If cboUnits.SelectionLength > 0 Then cboUnits.SelectionLength = 0
        End If
    End Sub

    Private Sub cmdVectorDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVectorDown.Click
        RaiseEvent cmdVectorDownClicked()

        If ProgramName = ProgramName_ZENLELIXBridge Then
            Me.Select()
            'VECTOR CHANGE 2
            If cboUnits.SelectionLength <> 0 Then cboUnits.SelectionLength = 0
        End If
    End Sub

    Private Sub cmdVectorUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVectorUp.Click
        RaiseEvent cmdVectorUpClicked()

        If ProgramName = ProgramName_ZENLELIXBridge Then
            ' Unlike the neighbouring handlers, this one selects xApplication.MDIMe rather than
            ' Me.
            xApplication.MDIMe.Select()
            'VECTOR CHANGE 2
            If cboUnits.SelectionLength <> 0 Then cboUnits.SelectionLength = 0
        End If
    End Sub

    Private Sub cmdRunCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRunCancel.Click
        RaiseEvent cmdRunCancelClicked()

        If ProgramName = ProgramName_ZENLELIXBridge Then
            Me.Select()
            If cboUnits.SelectionLength > 0 Then cboUnits.SelectionLength = 0
        End If
    End Sub

    ''' <summary>
    ''' Maps the scroll value to the present window's animation timer interval: a value of 60 gives
    ''' 110 - 60 = 50 ms.
    ''' </summary>
    Private Sub hsbSpeed_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles hsbSpeed.Scroll
        Dim Ipw As Integer
        Dim OneWs As SAP2000Form.WINDOWSTATEARRAY
        Dim HldChlMDI As ChildForm

        Ipw = xApplication.PresentWindow

        ' Window number 0 means no present window, so nothing changes.
        If Ipw = 0 Then Exit Sub

        HldChlMDI = xMdi.GetChildForm(Ipw)

        ' The window state is read here, changed in the Else branch, and stored back at the end
        ' through the same indexer.
        OneWs = cSapDataStructures.OneWs(Ipw)
        ' While the wave animation runs, neither the timer nor the stored speed changes, but the
        ' state is still written back.
        If cSapDataStructures.WaveAnimationOn(Ipw) Then
            'speed is left unchanged while the wave animation runs
        Else
            If OneWs.NumberOfAnimationFrames = 9 Then
                HldChlMDI.AnimationTimer.Interval = 110 - hsbSpeed.Value
            Else
                HldChlMDI.AnimationTimer.Interval = 110 - hsbSpeed.Value
            End If

            OneWs.speed = hsbSpeed.Value
        End If

        cSapDataStructures.OneWs(Ipw) = OneWs
    End Sub

    Private Sub panStatus_Resize(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Records the target pane before CallArrangeWindows is asked for one more window.
    ''' NumberWindows is read again afterwards, so the child that renders a frame is the one
    ''' numbered by the count left after the arrange call.
    ''' </summary>
    Public Function AddNewChildForm(ByVal dockPane As DockPane) As Boolean

        CurrentDockPane = dockPane
        cSapDataStructures.CallArrangeWindows(NumberWindows + 1)

        Dim HldChlMDI As ChildForm

        HldChlMDI = xMdi.GetChildForm(NumberWindows)
        If HldChlMDI Is Nothing = False Then
            If HldChlMDI.dx Is Nothing = False Then
                HldChlMDI.dx.oneFrameRender()
            End If
        End If

    End Function

    ''' <summary>
    ''' A new window is allowed only with a model open and fewer than four windows: 3 gives True and
    ''' 4 gives False. The dockPane argument is not consulted.
    ''' </summary>
    Public Function SetNewWindowButton(ByVal dockPane As DockPane) As Boolean
        If cSapDataStructures.ModelOpen = False Then
            Return False
        End If

        If NumberWindows >= 4 Then
            'only 4 allowed.
            Return False
        End If

        Return True

    End Function

    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The Static flag survives across calls, so for that program name the toolbar setup and
        ' the lock-button visibility run only on the first Shown.
        Static FirstTimeOnly As Boolean

        If FirstTimeOnly Then
            'toolbars were already set up
        ElseIf ProgramName = ProgramName_SAP2000 Then
            FirstTimeOnly = True
            Call xMdi.SetToolBarFirstTimeForFloatingToolbars()
            With tsMain
                .Items("miUnLockModel").Visible = False
                .Items("miLockModel").Visible = True
            End With
        End If
        If ProgramName = ProgramName_SAP2000 Then
            ' FitDockAreas runs on every Shown for that program name, not only the first.
            Call m_ToolBarManager.FitDockAreas()
        End If

    End Sub

    Private Sub MainForm_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

    End Sub

    ''' <summary>
    ''' Each click flips the host's analysis-form visibility.
    ''' </summary>
    Private Sub cmdRunDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRunDetails.Click
        'toggles
        xApplication.CallBackObject.AnalysisFormVisible = Not xApplication.CallBackObject.AnalysisFormVisible
    End Sub

    ''' <summary>
    ''' Finds the child form whose Tag equals ipw, then numbers the panes in dockPanel.Panes order
    ''' and their tabs, both from 1. A child on the third tab of the second pane gives PaneNumber 2
    ''' and TabNumber 3. The outputs stay untouched when nothing matches, a later match overwrites
    ''' an earlier one, and the returned value is False on every path.
    ''' </summary>
    Public Function GetChildFormPanelNumberAndTabNumber(ByVal ipw As Integer, ByRef PaneNumber As Integer, ByRef TabNumber As Integer) As Boolean
        Dim HldCldFrm As ChildForm
        Dim TabCldFrm As ChildForm
        Dim iCnt As Integer
        Try

            For iCnt = 0 To dockPanel.Contents.Count - 1
                HldCldFrm = TryCast(dockPanel.Contents.Item(iCnt), ChildForm)
                If Not HldCldFrm Is Nothing Then
                    ' With Option Strict Off, Tag is converted to Integer at run time; a Tag that
                    ' cannot convert throws, and the outer Catch swallows it.
                    If CType(HldCldFrm.Tag, Integer) = ipw Then
                        'this child form is sitting on top of this pane.
                        Dim iDck, iTbs As Integer
                        Dim OneTab As ZENLELIXForm.DockPaneStripBase.Tab
                        iDck = 0
                        For Each myDockPane As DockPane In dockPanel.Panes
                            iDck += 1
                            For iTbs = 1 To myDockPane.TabStripControl.TabsCount
                                OneTab = myDockPane.TabStripControl.GetTab(iTbs - 1)
                                TabCldFrm = TryCast(OneTab.Content, ChildForm)
                                If Not TabCldFrm Is Nothing Then
                                    If TabCldFrm.Tag = HldCldFrm.Tag Then
                                        PaneNumber = iDck
                                        TabNumber = iTbs
                                    End If
                                End If
                            Next iTbs
                        Next
                    End If
                End If
            Next iCnt
        Catch ex As Exception
        End Try

        Return False
    End Function
    ''' <summary>
    ''' Renders one frame on each docked child form that has a dx renderer.
    ''' </summary>
    Public Sub DXFrameRenderAll()
        Dim HldCldFrm As ChildForm
        Dim i As Integer

        For i = 0 To dockPanel.Contents.Count - 1
            HldCldFrm = TryCast(dockPanel.Contents.Item(i), ChildForm)
            If Not HldCldFrm Is Nothing Then
                If Not HldCldFrm.dx Is Nothing Then
                    HldCldFrm.dx.oneFrameRender()
                End If
            End If
        Next i
    End Sub

    Private Sub DXProcessResizeAll()
        Dim HldCldFrm As ChildForm
        Dim i As Integer

        For i = 0 To dockPanel.Contents.Count - 1
            HldCldFrm = TryCast(dockPanel.Contents.Item(i), ChildForm)
            If Not HldCldFrm Is Nothing Then
                If Not HldCldFrm.dx Is Nothing Then
                    ' dx is disabled only for the duration of ProcessDXResize. Nothing restores it
                    ' if that call throws.
                    HldCldFrm.dx.Enabled = False
                    HldCldFrm.ProcessDXResize()
                    HldCldFrm.dx.Enabled = True
                End If
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Applies DisableOneToolStripItem to each top-level item of msMain.
    ''' </summary>
    Public Function DisableLowerLevelMenus() As Boolean
        'this is specifically called when user clicks near any lowerlevel dd menu
        Dim ddb As System.Windows.Forms.ToolStripItem

        'VB6 goes through the main menus step by step by doing this.
        'The way I do this VB.Net is cut down on graphics changes and look (artifacts) in the user interface
        'The main drawback to my approach is it is responsible for the need to click twice for some menu
        'items to show their submenu the second time they are clicked.
        For Each ddb In msMain.Items
            DisableOneToolStripItem(ddb)
        Next

    End Function
    ''' <summary>
    ''' A disabled menu item disables every descendant. An enabled item recurses only into its
    ''' disabled children, whose subtrees are then disabled, and enabled children are left as they
    ''' are. No branch here sets Enabled to True. Example: File is enabled, its child Export is
    ''' disabled and Export's child PDF is enabled, so PDF becomes disabled.
    ''' </summary>
    Public Function DisableOneToolStripItem(ByRef ddb As System.Windows.Forms.ToolStripItem) As Boolean
        'This function is responsible for making recursive calls on ALL "children" and "grand-children". 
        'In that, what ever action that is taken on the node of top level item, is recursively broadcast to all children 
        '   and grand children nodes as well.

        'It is determined whether to broadcast "disabled" action, or undo it, by looking at the top level node.
        '   if the top level node is disabled, all children down any path will be disabled.
        '   if the top level node is "Enabled", this function sets all childeren as "Enabled" 
        '       that were initiallly disabled in representing the original state before the "Disabled" command.
        '   It if wasnt disabled completely, then what ever state the child was originally in believing the state
        '   of the parent, pertains to all children

        Dim DdbChild As System.Windows.Forms.ToolStripItem
        Dim DdbMenuItem As System.Windows.Forms.ToolStripMenuItem

        Try
            ' Items that are not menu items, such as separators, fail the cast, become Nothing and
            ' are skipped.
            DdbMenuItem = CType(ddb, System.Windows.Forms.ToolStripMenuItem)
        Catch exc As Exception
            DdbMenuItem = Nothing
        End Try


        If Not DdbMenuItem Is Nothing Then

            '***********************************************************
            'This is the embodyment of the most major paradigm shift
            'taken when AutoHiding a toolstripmenu. 
            '***********************************************************

            If Not ddb.Enabled Then
                'parent is disabled, disable all children
                For Each DdbChild In DdbMenuItem.DropDownItems
                    DdbChild.Enabled = False
                    DisableOneToolStripItem(DdbChild)
                Next DdbChild

            Else
                For Each DdbChild In DdbMenuItem.DropDownItems
                    If Not DdbChild.Enabled Then
                        DisableOneToolStripItem(DdbChild)
                    End If
                Next DdbChild
            End If

            '***********************************************************
        End If 'if you are not looking at a MenuItem in the 1st place, then there is nothing to do

    End Function

    ''' <summary>
    ''' Scans the form's direct controls that are ToolStrips, which includes MenuStrip. Opening
    ''' handlers go only on nested drop-downs, not on top-level items. AddHandler does not check for
    ''' duplicates, so calling this twice attaches each handler twice.
    ''' </summary>
    Private Sub AddHandlersForMenuDropDowns()
        Dim ctlitm As System.Windows.Forms.Control
        Dim ctlMS As System.Windows.Forms.ToolStrip
        Dim ddb As System.Windows.Forms.ToolStripMenuItem
        Dim DdbChild As System.Windows.Forms.ToolStripItem
        For Each ctlitm In Me.Controls
            ctlMS = TryCast(ctlitm, System.Windows.Forms.ToolStrip)
            If Not ctlMS Is Nothing Then
                For Each DdbChild In ctlMS.Items
                    ddb = TryCast(DdbChild, System.Windows.Forms.ToolStripMenuItem)
                    If ddb IsNot Nothing AndAlso ddb.DropDownItems IsNot Nothing Then
                        If ddb.DropDownItems.Count > 0 Then
                            AddHandlersForMenuDropDowns(ddb)
                        End If
                    End If
                Next
            End If
        Next
    End Sub

    Private Sub AddHandlersForMenuDropDowns(ByVal myToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem)
        Dim DdbChild As System.Windows.Forms.ToolStripItem
        Dim ddbChildConverted As System.Windows.Forms.ToolStripMenuItem
        For Each DdbChild In myToolStripMenuItem.DropDownItems
            ddbChildConverted = TryCast(DdbChild, System.Windows.Forms.ToolStripMenuItem)
            If ddbChildConverted IsNot Nothing AndAlso ddbChildConverted.DropDownItems IsNot Nothing Then
                If ddbChildConverted.DropDownItems.Count > 0 Then
                    ' The handler is attached before recursing, so every depth that has sub-items
                    ' gets one.
                    AddHandler ddbChildConverted.DropDown.Opening, AddressOf DropDownOpening
                    AddHandlersForMenuDropDowns(ddbChildConverted)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Cancels a drop-down whose owner item is disabled, so the submenus that
    ''' DisableOneToolStripItem disabled never open. The sender is always a drop-down because the
    ''' handler is attached only to DropDown.Opening.
    ''' </summary>
    Private Sub DropDownOpening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim dd As System.Windows.Forms.ToolStripDropDown = CType(sender, System.Windows.Forms.ToolStripDropDown)
        If dd IsNot Nothing AndAlso dd.OwnerItem IsNot Nothing Then
            e.Cancel = Not (dd.OwnerItem.Enabled)
        End If
    End Sub

    ''' <summary>
    ''' Acts as a one-shot deferral: the timer is stopped on entry, and the remembered menu click is
    ''' handled outside the click itself.
    ''' </summary>
    Private Sub tmrToolbarClick_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrToolbarClick.Tick
        If xApplication.ApplicationClosing Then Exit Sub
        Try
            Me.tmrToolbarClick.Enabled = False
            Me.tmrToolbarClick.Stop()

            ' For the other program name checked here, the dock panel hook is removed and its core
            ' hook processing is stopped while the click is raised.
            If ProgramName = ProgramName_ZENLELIXBridge Then
                'do nothing
            ElseIf ProgramName = ProgramName_SAP2000 Then
                'Here we check to see if main toolbar clicking has an impact for the top form.
                dockPanel.UnInstallHook()

                Call dockPanel.SetStopProcessingCoreHookproc(True)

            End If

            ' An item whose own Click handler (MenuItemOnClick_General) already told the host is
            ' not raised again.
            If m_ClickedItemName <> "" AndAlso m_ClickedItemName <> m_ItemClickRaised Then
                ' Example: m_ClickedItemName "miRunAnalysis" with m_ItemClickRaised "" raises the
                ' event and then brings the analysis form forward; if both hold the same name,
                ' nothing is raised.
                RaiseEvent_MainMenuClicked(m_ClickedItemName)
            End If
            ' The raised marker is cleared on every tick, whether or not an event was raised.
            m_ItemClickRaised = ""


            ' Checked again because the raised click may have started closing the application.
            If xApplication.ApplicationClosing Then Exit Sub
            xApplication.MDIMe.Select()


            Select Case m_ClickedItemName
                Case "miRunAnalysis", "miAutoRunAnalysis"
                    cSapDataStructures.BringAnalysisFormToFrontIfNeeded()
                Case Else

            End Select

            m_ClickedItemName = ""
        Catch ex As Exception
        End Try
        ' The hook is reinstalled in its own Try, so it is restored even if the first block threw
        ' and swallowed an error.
        Try

            If ProgramName = ProgramName_ZENLELIXBridge Then
                'do nothing

            ElseIf ProgramName = ProgramName_SAP2000 Then


                'Here we check to see if main toolbar clicking has an impact for the top form.
                dockPanel.InstallHook()

                Call dockPanel.SetStopProcessingCoreHookproc(False)

            End If

        Catch ex As Exception
        End Try

        ' The active pane is synced only after the hook is back in place.
        Call Me.SyncActivePaneAndActiveForm()

    End Sub

    ''' <summary>
    ''' Takes the first child form whose pane is activated and uses its Tag as ipw. If that differs
    ''' from PresentWindow, a focused child whose pane is not activated gets its pane activated, and
    ''' MouseClicked is raised for ipw and then for the focused window. Example: pane 2 active,
    ''' PresentWindow 1, child 1 focused, so clicks are raised for 2 and then 1, and window 1 is
    ''' notified last.
    ''' </summary>
    Public Function SyncActivePaneAndActiveForm() As Boolean
        Dim ipw As Integer = 0
        Dim ActiveChild As ChildForm = Nothing
        Dim iCntr As Integer
        Dim HldCldFrm As ChildForm
        For iCntr = 0 To xApplication.MDIMe.dockPanel.Contents.Count - 1
            HldCldFrm = TryCast(xApplication.MDIMe.dockPanel.Contents.Item(iCntr), ChildForm)

            If Not HldCldFrm Is Nothing Then
                If HldCldFrm.PanelPane.IsActivated Then
                    ActiveChild = HldCldFrm
                    ipw = HldCldFrm.Tag
                    Exit For
                End If
            End If

        Next
        Dim iNewIpw As Integer

        If ipw > 0 Then
            'Someone clicked on a pane.  make sure that this is the change in active window.
            'We have to check the "present window" first to avoid dialog thrust to the back.
            If xApplication.PresentWindow <> ipw Then
                Dim oldactiveChild As ChildForm
                For iCntr = 0 To xApplication.MDIMe.dockPanel.Contents.Count - 1
                    oldactiveChild = TryCast(xApplication.MDIMe.dockPanel.Contents.Item(iCntr), ChildForm)

                    If Not oldactiveChild Is Nothing Then
                        If oldactiveChild.Focused Then
                            'get oldactivechild tag

                            iNewIpw = oldactiveChild.Tag

                            If Not oldactiveChild.PanelPane.IsActivated Then
                                oldactiveChild.PanelPane.Activate()
                                xApplication.MDIMe.RaiseEvent_MouseClicked(ipw)
                                xApplication.MDIMe.RaiseEvent_MouseClicked(iNewIpw)
                                Refresh()
                            End If
                        End If
                    End If


                Next

            End If
        End If

    End Function

    ''' <summary>
    ''' Disables the recent-file entry at each index from 1 to NumberPreviousFiles whose path no
    ''' longer exists. FileNames has one spare slot because element 0 is never used. Entries
    ''' disabled here are not re-enabled when their file reappears.
    ''' </summary>
    Private Sub Ribbon1_OrbClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ribbon1.OrbClicked
        Dim i As Integer
        Dim NumberFiles As Integer = NumberPreviousFiles
        Dim FileNames(NumberFiles) As String
        For i = 1 To NumberFiles
            FileNames(i) = PreviousFile(i)

            If Not System.IO.File.Exists(FileNames(i)) Then
                Ribbon1.OrbDropDown.RecentItems(i).Enabled = False
            End If

        Next
    End Sub

#End Region '#Region " Subs and functions " 

End Class 'MainForm
