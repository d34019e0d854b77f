' Routes ribbon clicks that need work on the form side, and keeps ribbon state in step with them.
' CheckDoSomethingInForm passes the tab, panel and button names to BridgeCheckDoSomethingInForm,
' which matches the tab name without regard to case and forwards the click to a per-tab handler.
' The quick access handler toggles the form's Show flags and then re-applies toolbar visibility;
' it also minimizes the ribbon and swaps color schemes. The layout handler copies the picked combo
' box entry into CurrentLayoutLine or CurrentLane. Model state comes from
' xApplication.CallBackObjectRibbon, and each of those callbacks sits in a Try whose error box
' appears only when ProgramForRelease is False.
Option Strict Off
Option Explicit On

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Public Const ProgramName_CSIBridge As String = "CSiBridge"

#Region "Ribbon Helper Routines"

#Region "SetPanelButtonEnabled"

    ''' <summary>
    ''' Enables the drop-down button when at least one of its named items is enabled. Items whose
    ''' Name is blank or only spaces are skipped, and an empty DropDownItems leaves the button
    ''' disabled. Example: items named "", "A" (disabled) and "B" (enabled) give True, and the loop
    ''' stops at "B".
    ''' </summary>
    Private Sub SetPanelButtonEnabled(ByRef btn As CSIRibbon.RibbonButton)

        Dim Enabled As Boolean = False
        Dim j As Integer

        For j = 0 To btn.DropDownItems.Count - 1
            If Trim(btn.DropDownItems(j).Name) <> "" Then
                If btn.DropDownItems(j).Enabled = True Then
                    Enabled = True
                    Exit For
                End If
            End If
        Next j

        ' The result is assigned even when it is False, so a button enabled earlier is switched
        ' off once none of its named items is enabled.
        btn.Enabled = Enabled

    End Sub

#End Region '"SetPanelButtonEnabled"

#Region "SetModelLockImage"

    ''' <summary>
    ''' Returns an icon rather than setting one: the 32-pixel resource for large buttons, otherwise
    ''' the 16-pixel one. Example: large button, model open, callback reports unlocked, so the
    ''' result is miModelUnlocked32.
    ''' </summary>
    Private Function SetModelLockImage(ByVal IsLargeButton As Boolean) As System.Drawing.Image

        Dim ModelOpen As Boolean
        Dim ModelUnlocked As Boolean

        ModelOpen = False

        Try
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetModelOpen", ModelOpen)
        Catch ex As Exception
            ' In a release build the exception is swallowed silently and the default value of the
            ' flag is kept.
            If xApplication.ProgramForRelease = False Then PgmMsgBox(ex)
        End Try

        ' A failed call leaves ModelOpen False, so the model counts as closed and the unlocked
        ' image is chosen.
        If ModelOpen = True Then  'if the model is open, then use 'GetModelIsUnlocked'

            ' If this second callback fails, ModelUnlocked stays False, so an open model whose
            ' state could not be read gets the locked image.
            ModelUnlocked = False

            Try
                xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetModelIsUnlocked", ModelUnlocked)
            Catch ex As Exception
                If xApplication.ProgramForRelease = False Then PgmMsgBox(ex)
            End Try

        Else

            ModelUnlocked = True    'model is closed so return 'unlocked'

        End If

        If IsLargeButton Then

            If ModelUnlocked = True Then Return My.Resources.miModelUnlocked32
            Return My.Resources.miModelLocked32

        End If

        If ModelUnlocked = True Then Return My.Resources.miModelUnlocked16
        Return My.Resources.miModelLocked16

    End Function

#End Region '"SetModelLockImage"

#End Region '"Ribbon Helper Routines"

    ''' <summary>
    ''' Only ZenleLixBridge dispatches. SAP2000 and any other ProgramName do nothing here.
    ''' </summary>
    Private Sub CheckDoSomethingInForm(ByVal TabName As String, ByVal PanelName As String, ByVal ButtonName As String)

        ' The ProgramName_SAP2000 branch is empty, so clicks from that program do nothing here.
        If (ProgramName = ProgramName_SAP2000) Then

        ElseIf (ProgramName = ProgramName_ZENLELIXBridge) Then
            BridgeCheckDoSomethingInForm(TabName, PanelName, ButtonName)

        End If

    End Sub

    ''' <summary>
    ''' Tab names are compared with CompareMethod.Text, so "layout" and "Layout" both reach the
    ''' layout handler. Tabs with no matching branch, and the Home tab, fall through without action.
    ''' </summary>
    Private Sub BridgeCheckDoSomethingInForm(ByVal TabName As String, ByVal PanelName As String, ByVal ButtonName As String)

        If (StrComp(TabName, "Orb", CompareMethod.Text) = 0) Then

            ' Any button name that contains "OrbQuick", at any position and in any case, is
            ' treated as a quick access entry shown from the orb.
            If (InStr(ButtonName, "OrbQuick", CompareMethod.Text) > 0) Then
                BridgeCheckDoSomethingQuickAccessDropDown(TabName, PanelName, ButtonName)
            End If

        ElseIf (StrComp(TabName, "QuickAccessDropDown", CompareMethod.Text) = 0) Then

            BridgeCheckDoSomethingQuickAccessDropDown(TabName, PanelName, ButtonName)

        Else

            If (StrComp(TabName, "Home", CompareMethod.Text) = 0) Then

            ElseIf (StrComp(TabName, "Layout", CompareMethod.Text) = 0) Then
                BridgeCheckDoSomethingLayout(TabName, PanelName, ButtonName)

            ElseIf (StrComp(TabName, "Components", CompareMethod.Text) = 0) Then
                BridgeCheckDoSomethingComponents(TabName, PanelName, ButtonName)

            ElseIf (StrComp(TabName, "Loads", CompareMethod.Text) = 0) Then
                BridgeCheckDoSomethingLoads(TabName, PanelName, ButtonName)

            ElseIf (StrComp(TabName, "Bridge", CompareMethod.Text) = 0) Then
                BridgeCheckDoSomethingBridge(TabName, PanelName, ButtonName)

            ElseIf (StrComp(TabName, "Analysis", CompareMethod.Text) = 0) Then
                BridgeCheckDoSomethingAnalysis(TabName, PanelName, ButtonName)

            ElseIf (StrComp(TabName, "DesignRating", CompareMethod.Text) = 0) Then
                BridgeCheckDoSomethingDesignRating(TabName, PanelName, ButtonName)

            ElseIf (StrComp(TabName, "Advanced", CompareMethod.Text) = 0) Then

                ' Only AddShowPlugIns does anything on the Advanced tab; the rest of its buttons
                ' are ignored.
                If (StrComp(ButtonName, "AddShowPlugIns", CompareMethod.Text) = 0) Then

                    Dim button As CSIRibbon.RibbonButton
                    Dim numberPlugIns As Integer = 0
                    ' With numberPlugIns at 0 this declares a one-element array (index 0 only),
                    ' which is passed to the callback along with the count.
                    Dim filepath(numberPlugIns) As String

                    Try
                        xApplication.CallBackObjectRibbon.RibbonCallBackStringArray("PlugIn", numberPlugIns, filepath)
                    Catch ex As Exception
                        If xApplication.ProgramForRelease = False Then PgmMsgBox(ex)
                    End Try

                    ' The lookup runs even after a failed callback, so LoadTabAdvancedPlugIns then
                    ' receives whatever count and array the call left, starting from 0 and the
                    ' one-element array. The Tools item is looked up by name in the Tools panel of
                    ' the Advanced tab.
                    button = Ribbon1.Tabs.Item("Advanced").Panels.Item("Tools").Items.Item("Tools")
                    xMDIBridge.LoadTabAdvancedPlugIns(button, numberPlugIns, filepath)

                End If

            End If

        End If

    End Sub
    ''' <summary>
    ''' The model lock state is read once, before the Select Case, because most branches pass it to
    ''' SetQuickAccessToolbarButtonsVisibility. If the callback fails, False is passed.
    ''' </summary>
    Private Sub BridgeCheckDoSomethingQuickAccessDropDown(ByVal TabName As String, ByVal PanelName As String, ByVal ButtonName As String)

        Dim ModelUnlocked As Boolean = False

        Try
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetModelIsUnlocked", ModelUnlocked)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then PgmMsgBox(ex)
        End Try

        ' Each visibility case flips its own Show flag and then re-applies visibility for the
        ' whole toolbar, so the flag must change before the call. Unknown names skip the flip and
        ' only re-apply visibility in Case Else.
        Select Case ButtonName

            Case "QuickAccessDropDownSave"

                ShowQuickAccessDropDownSave = Not ShowQuickAccessDropDownSave

                Call xMDIBridge.SetQuickAccessToolbarButtonsVisibility(Me, ModelUnlocked)

            Case "QuickAccessDropDownPrintGraphics"

                ShowQuickAccessDropDownPrintGraphics = Not ShowQuickAccessDropDownPrintGraphics

                Call xMDIBridge.SetQuickAccessToolbarButtonsVisibility(Me, ModelUnlocked)

            Case "QuickAccessDropDownUndo"

                ShowQuickAccessDropDownUndo = Not ShowQuickAccessDropDownUndo

                Call xMDIBridge.SetQuickAccessToolbarButtonsVisibility(Me, ModelUnlocked)

            Case "QuickAccessDropDownRedo"

                ShowQuickAccessDropDownRedo = Not ShowQuickAccessDropDownRedo

                Call xMDIBridge.SetQuickAccessToolbarButtonsVisibility(Me, ModelUnlocked)

            Case "QuickAccessDropDownModelLock"

                ShowQuickAccessDropDownModelLock = Not ShowQuickAccessDropDownModelLock

                Call xMDIBridge.SetQuickAccessToolbarButtonsVisibility(Me, ModelUnlocked)

            Case "QuickAccessDropDownRubberbandZoom"

                ShowQuickAccessDropDownRubberbandZoom = Not ShowQuickAccessDropDownRubberbandZoom

                Call xMDIBridge.SetQuickAccessToolbarButtonsVisibility(Me, ModelUnlocked)

            Case "QuickAccessDropDownRestoreFullView"

                ShowQuickAccessDropDownRestoreFullView = Not ShowQuickAccessDropDownRestoreFullView

                Call xMDIBridge.SetQuickAccessToolbarButtonsVisibility(Me, ModelUnlocked)

            Case "QuickAccessDropDownSetDefault3DView"

                ShowQuickAccessDropDownSetDefault3DView = Not ShowQuickAccessDropDownSetDefault3DView

                Call xMDIBridge.SetQuickAccessToolbarButtonsVisibility(Me, ModelUnlocked)

            Case "QuickAccessDropDownRotate3DView"

                ShowQuickAccessDropDownRotate3DView = Not ShowQuickAccessDropDownRotate3DView

                Call xMDIBridge.SetQuickAccessToolbarButtonsVisibility(Me, ModelUnlocked)

            Case "QuickAccessDropDownRefreshWindow"

                ShowQuickAccessDropDownRefreshWindow = Not ShowQuickAccessDropDownRefreshWindow

                Call xMDIBridge.SetQuickAccessToolbarButtonsVisibility(Me, ModelUnlocked)

            Case "QuickAccessDropDownSetDisplayOptions"

                ShowQuickAccessDropDownSetDisplayOptions = Not ShowQuickAccessDropDownSetDisplayOptions

                Call xMDIBridge.SetQuickAccessToolbarButtonsVisibility(Me, ModelUnlocked)

            Case "QuickAccessDropDownSelectPointer"

                ShowQuickAccessDropDownSelectPointer = Not ShowQuickAccessDropDownSelectPointer

                Call xMDIBridge.SetQuickAccessToolbarButtonsVisibility(Me, ModelUnlocked)

            Case "QuickAccessDropDownSelectAll"

                ShowQuickAccessDropDownSelectAll = Not ShowQuickAccessDropDownSelectAll

                Call xMDIBridge.SetQuickAccessToolbarButtonsVisibility(Me, ModelUnlocked)

            Case "QuickAccessDropDownGetPreviousSelection"

                ShowQuickAccessDropDownGetPreviousSelection = Not ShowQuickAccessDropDownGetPreviousSelection

                Call xMDIBridge.SetQuickAccessToolbarButtonsVisibility(Me, ModelUnlocked)

            Case "QuickAccessDropDownClearSelection"

                ShowQuickAccessDropDownClearSelection = Not ShowQuickAccessDropDownClearSelection

                Call xMDIBridge.SetQuickAccessToolbarButtonsVisibility(Me, ModelUnlocked)

            Case "QuickAccessDropDownShowUndeformedShape"

                ShowQuickAccessDropDownShowUndeformedShape = Not ShowQuickAccessDropDownShowUndeformedShape

                Call xMDIBridge.SetQuickAccessToolbarButtonsVisibility(Me, ModelUnlocked)

            Case "QuickAccessDropDownShowBridgeSuperstructureForcesStresses"

                ShowQuickAccessDropDownShowBridgeSuperstructureForcesStresses = Not ShowQuickAccessDropDownShowBridgeSuperstructureForcesStresses

                Call xMDIBridge.SetQuickAccessToolbarButtonsVisibility(Me, ModelUnlocked)

            Case "QuickAccessDropDownShowTables"

                ShowQuickAccessDropDownShowTables = Not ShowQuickAccessDropDownShowTables

                Call xMDIBridge.SetQuickAccessToolbarButtonsVisibility(Me, ModelUnlocked)

            Case "QuickAccessDropDownInteractiveDatabaseEditing"

                ShowQuickAccessDropDownInteractiveDatabaseEditing = Not ShowQuickAccessDropDownInteractiveDatabaseEditing

                Call xMDIBridge.SetQuickAccessToolbarButtonsVisibility(Me, ModelUnlocked)

            Case "QuickAccessDropDownRunAnalysis"

                ShowQuickAccessDropDownRunAnalysis = Not ShowQuickAccessDropDownRunAnalysis

                Call xMDIBridge.SetQuickAccessToolbarButtonsVisibility(Me, ModelUnlocked)

            ' The form flag RibbonIsMinimized and Ribbon1.Minimized are toggled separately, so
            ' they agree only as long as they started with the same value.
            Case "QuickAccessDropDownMinimizeRibbon"

                Dim rbCheckBoxImage As System.Drawing.Image = My.Resources.miCheckBox16
                ' A new 16 by 16 Bitmap is fully transparent, so assigning it as SmallImage clears
                ' the check mark.
                Dim rbGrayImage As New Bitmap(16, 16)

                RibbonIsMinimized = Not RibbonIsMinimized

                Dim RibbonMinimizeButton As CSIRibbon.RibbonButton = Ribbon1.QuickAccessToolbar.DropDownButton
                Dim RibbonMinimizeButtonMinimize As CSIRibbon.RibbonButton = RibbonMinimizeButton.DropDownItems.Item("QuickAccessDropDownMinimizeRibbon")

                ' The check mark follows the flag after the toggle: minimized shows the check box
                ' image, restored shows the blank bitmap.
                If (RibbonIsMinimized = True) Then

                    RibbonMinimizeButtonMinimize.SmallImage = rbCheckBoxImage

                Else

                    RibbonMinimizeButtonMinimize.SmallImage = rbGrayImage

                End If

                Ribbon1.Minimized = Not Ribbon1.Minimized

            ' All three scheme buttons share one branch that fetches the three drop-down items by
            ' name. The inner Select Case then gives the check image to exactly one of them and
            ' the blank bitmap to the other two, so the items act like radio buttons.
            Case "QuickAccessDropDownRibbonColorSchemeBlue", "QuickAccessDropDownRibbonColorSchemeSilver", "QuickAccessDropDownRibbonColorSchemeBlack"

                Dim rbCheckBoxImage As System.Drawing.Image = My.Resources.miCheckBox16
                Dim rbGrayImage As New Bitmap(16, 16)

                Dim RibbonColoButton As CSIRibbon.RibbonButton = Ribbon1.QuickAccessToolbar.DropDownButton
                ' This looks up the ColorScheme submenu inside the quick access drop-down. Each of
                ' these Item lookups needs its name to exist in that collection.
                Dim RibbonColorScheme As CSIRibbon.RibbonButton = RibbonColoButton.DropDownItems.Item("QuickAccessDropDownRibbonColorScheme")

                Dim RibbonColorSchemeBlue As CSIRibbon.RibbonButton = RibbonColorScheme.DropDownItems.Item("QuickAccessDropDownRibbonColorSchemeBlue")
                Dim RibbonColorSchemeSilver As CSIRibbon.RibbonButton = RibbonColorScheme.DropDownItems.Item("QuickAccessDropDownRibbonColorSchemeSilver")
                Dim RibbonColorSchemeBlack As CSIRibbon.RibbonButton = RibbonColorScheme.DropDownItems.Item("QuickAccessDropDownRibbonColorSchemeBlack")

                Select Case ButtonName

                    Case "QuickAccessDropDownRibbonColorSchemeBlue"

                        CurrentRibbonColor = xMDIBridge.RibbonColorEx.rcBlue
                        ' Assigning Ribbon1.Renderer to this typed variable is an implicit
                        ' narrowing conversion allowed by Option Strict Off. It works at run time
                        ' only if the renderer really is a RibbonProfessionalRenderer.
                        Dim ribbonProfessionalRenderer As CSIRibbon.RibbonProfessionalRenderer = Ribbon1.Renderer
                        ribbonProfessionalRenderer.ColorTable = New CSIRibbon.RibbonProfesionalRendererColorTable()

                        ' xMdi.RibbonColor holds a hex text form of the ribbon color that is read
                        ' back through xMdi.FromHex after the Select Case.
                        xMdi.RibbonColor = "#BFDBFF"

                        RibbonColorSchemeBlue.SmallImage = rbCheckBoxImage
                        RibbonColorSchemeSilver.SmallImage = rbGrayImage
                        RibbonColorSchemeBlack.SmallImage = rbGrayImage

                        Ribbon1.Refresh()

                    Case "QuickAccessDropDownRibbonColorSchemeSilver"

                        CurrentRibbonColor = xMDIBridge.RibbonColorEx.rcSilver
                        Dim ribbonProfessionalRenderer As CSIRibbon.RibbonProfessionalRenderer = Ribbon1.Renderer
                        ribbonProfessionalRenderer.ColorTable = New CSIRibbon.RibbonProfesionalRendererColorTableSilver()

                        ' Alpha 0 with RGB 224, 228, 245 gives ToArgb = &H00E0E4F5, and Hex drops
                        ' leading zeros, so the stored text is "E0E4F5". Unlike the blue and black
                        ' cases, it has no "#" prefix.
                        xMdi.RibbonColor = Hex(Color.FromArgb(0, 224, 228, 245).ToArgb)

                        RibbonColorSchemeBlue.SmallImage = rbGrayImage
                        RibbonColorSchemeSilver.SmallImage = rbCheckBoxImage
                        RibbonColorSchemeBlack.SmallImage = rbGrayImage

                        Ribbon1.Refresh()

                    Case "QuickAccessDropDownRibbonColorSchemeBlack"

                        ' The black scheme is stored as RibbonColorEx.rcDoronBlack together with
                        ' the black color table.
                        CurrentRibbonColor = xMDIBridge.RibbonColorEx.rcDoronBlack
                        Dim ribbonProfessionalRenderer As CSIRibbon.RibbonProfessionalRenderer = Ribbon1.Renderer
                        ribbonProfessionalRenderer.ColorTable = New CSIRibbon.RibbonProfesionalRendererColorTableBlack()

                        xMdi.RibbonColor = "#535353"

                        RibbonColorSchemeBlue.SmallImage = rbGrayImage
                        RibbonColorSchemeSilver.SmallImage = rbGrayImage
                        RibbonColorSchemeBlack.SmallImage = rbCheckBoxImage

                        Ribbon1.Refresh()

                End Select

                ' The ribbon's BackColor is set from the stored text after whichever case ran, so
                ' the string assigned in each case decides the background. SetControlsColors then
                ' runs on the application's MDI form object.
                Me.Ribbon1.BackColor = xMdi.FromHex(xMdi.RibbonColor)

                xApplication.MDIMe.SetControlsColors()

                Ribbon1.Refresh()

            Case Else

                Call xMDIBridge.SetQuickAccessToolbarButtonsVisibility(Me, ModelUnlocked)

        End Select

    End Sub

    ''' <summary>
    ''' Clicks on the LayoutLine and Lanes panels update the form's current selection. Other panels,
    ''' and buttons whose names do not begin with the combo box button prefix, are ignored.
    ''' </summary>
    Private Sub BridgeCheckDoSomethingLayout(ByVal TabName As String, ByVal PanelName As String, ByVal ButtonName As String)

        If (StrComp(PanelName, "LayoutLine", CompareMethod.Text) = 0) Then

            ' InStr = 1 means the name must begin with the prefix, ignoring case. For example,
            ' "LayoutLineComboBoxButton3" matches, while a name that only contains the prefix
            ' further in does not.
            If (InStr(ButtonName, "LayoutLineComboBoxButton", CompareMethod.Text) = 1) Then

                Dim RibbonPanel_LayoutLine As CSIRibbon.RibbonPanel = Ribbon1.Tabs.Item(TabName).Panels.Item(PanelName)
                Dim rblComboBox_LayoutLine As CSIRibbon.RibbonComboBox = RibbonPanel_LayoutLine.Items.Item("ComboBox")
                ' The item buttons are read from the first drop-down entry of the combo box, which
                ' is expected to be a RibbonButtonList. The clicked button is then found by its
                ' own name.
                Dim rblButtonList As CSIRibbon.RibbonButtonList = rblComboBox_LayoutLine.DropDownItems(0)
                Dim rblButton As CSIRibbon.RibbonButton = rblButtonList.Buttons.Item(ButtonName)

                ' The button's caption, not its name, becomes the current layout line and is shown
                ' in the combo box text.
                CurrentLayoutLine = rblButton.Text
                rblComboBox_LayoutLine.TextBoxText = CurrentLayoutLine

                RibbonPanel_LayoutLine = Nothing

            End If

        ElseIf (StrComp(PanelName, "Lanes", CompareMethod.Text) = 0) Then

            If (InStr(ButtonName, "LanesComboBoxButton", CompareMethod.Text) = 1) Then

                Dim RibbonPanel_Lanes As CSIRibbon.RibbonPanel = Ribbon1.Tabs.Item(TabName).Panels.Item(PanelName)
                Dim rblComboBox_Lanes As CSIRibbon.RibbonComboBox = RibbonPanel_Lanes.Items.Item("ComboBox")
                Dim rblButtonList As CSIRibbon.RibbonButtonList = rblComboBox_Lanes.DropDownItems(0)
                Dim rblButton As CSIRibbon.RibbonButton = rblButtonList.Buttons.Item(ButtonName)

                ' Same steps as the LayoutLine branch: the caption of the picked lane button
                ' becomes CurrentLane and the combo box text.
                CurrentLane = rblButton.Text
                rblComboBox_Lanes.TextBoxText = CurrentLane

                RibbonPanel_Lanes = Nothing

            End If

        End If

    End Sub

End Class
