' Builds pieces of the ribbon into panels and buttons that the caller supplies. The pieces are a
' drop-down list of plug-ins, an editing group of four buttons followed by a combo box, general
' drop-down buttons with their sub-items, and nested sub-menus under an existing drop-down entry.
' Every caller-supplied array is read from index 1 up to the given count, so index 0 is never
' used, and parallel arrays must each reach that count. AddSubMenu can only run after the panel
' already holds the named top button and the named entry in that button's drop-down. Text
' translation and image merging come from xForm.
Option Strict Off
Option Explicit On

Imports ZENLELIXRibbon

Partial Public Class xMDIBridge

    'constants
    'constants

    'quick access tool bar drop down button options
    'quick access tool bar drop down button options

    Public Shared Function LoadTabAdvancedPlugIns(ByRef btn As RibbonButton, ByRef NumberPlugIns As Integer, ByRef PlugInText() As String) As Boolean

        Dim bRetCode As Boolean
        Dim iButton As RibbonButton
        Dim i As Integer
        Dim AnyPlugInsShown As Boolean
        Dim Separator As ZENLELIXRibbon.RibbonSeparator
        ' One blank 16x16 bitmap is created once and assigned as SmallImage to every entry this
        ' function adds.
        Dim qImage As Bitmap
        'NOTE11 - Need to make 16x16 bitmap to be consistent with latest ribbon code
        qImage = New Bitmap(16, 16)

        LoadTabAdvancedPlugIns = False
        bRetCode = False

        ' Scans for any slot that is not blank after trimming and stops at the first one. For
        ' example, with NumberPlugIns = 3 and texts "", " ", "Tool", the scan stops at i = 3. A
        ' count of zero or less skips the loop, so no plug-ins are shown.
        AnyPlugInsShown = False
        For i = 1 To NumberPlugIns
            If Trim(PlugInText(i)) = "" Then
            Else
                AnyPlugInsShown = True
                Exit For
            End If
        Next i

        ' The drop-down is emptied first, so calling this again rebuilds the list instead of
        ' adding duplicate entries.
        btn.DropDownItems.Clear()

        ' The "Add/Show Plug Ins" entry is always added first, even when there are no plug-ins.
        iButton = New RibbonButton
        iButton.Text = xForm.GetTranslation("Add/Show Plug Ins", "Ribbon")
        iButton.Name = "AddShowPlugIns"
        iButton.AltKey = "P"
        iButton.ShortCutKey = " "
        iButton.ToolTipTitle = iButton.Text
        iButton.ToolTip = xForm.GetTranslation("Add or show current plug ins.", "Ribbon")
        'NOTE11 - Need to make 16x16 bitmap to be consistent with latest ribbon code
        iButton.SmallImage = qImage
        btn.DropDownItems.Add(iButton)

        ' The separator is added only when at least one plug-in entry will follow it, so an empty
        ' list never ends in a separator.
        If AnyPlugInsShown Then
            Separator = New RibbonSeparator
            btn.DropDownItems.Add(Separator)
        End If

        ' Blank slots are skipped, but each entry's name and alt key come from its array index,
        ' not its position in the list. If only slot 3 is filled, the single entry is named
        ' "PlugIn3" with alt key "3". Slot 12 would get the two-character alt key "12".
        For i = 1 To NumberPlugIns
            If Trim(PlugInText(i)) = "" Then
            Else
                iButton = New RibbonButton
                ' The displayed text is the untrimmed array value; trimming is used only to test
                ' for blanks.
                iButton.Text = PlugInText(i)
                iButton.Name = "PlugIn" & CStr(i)
                iButton.AltKey = CStr(i)
                iButton.ShortCutKey = " "
                iButton.ToolTipTitle = iButton.Text
                iButton.ToolTip = xForm.GetTranslation("Externally created plug in.", "Ribbon")
                'NOTE11 - Need to make 16x16 bitmap to be consistent with latest ribbon code
                iButton.SmallImage = qImage
                btn.DropDownItems.Add(iButton)
            End If
        Next i

    End Function

    ''-----------------------------------------------------------------
    ''subroutine to add the "Editing" group to the specified panel
    ''-----------------------------------------------------------------
    Private Shared Sub AddEditingDataToPanel(ByRef pan As RibbonPanel, _
            ByRef TextData() As String, _
            ByRef GrpAltKey As String, _
            ByRef CboAltKey As String, _
            ByRef PrimaryImage As Image)

        'variables
        Dim ButtonNew As RibbonButton
        ' TextData is read at indexes 1 to 6. Indexes 1 to 4 are the tooltips for New, Copy,
        ' Modify and Delete, and indexes 5 and 6 are the combo box's tooltip title and tooltip.
        Dim ButtonCopy As RibbonButton
        Dim ButtonModify As RibbonButton
        Dim ButtonDelete As RibbonButton
        Dim Group As RibbonItemGroup
        Dim CBO As RibbonComboBox
        'variables

        Group = New RibbonItemGroup
        ' The group and the combo box get the fixed names "Group" and "ComboBox", so each panel
        ' filled by this routine holds items with those names. Only the alt keys differ between
        ' panels, and the caller supplies them.
        Group.Name = "Group"
        Group.AltKey = GrpAltKey

        ButtonNew = New RibbonButton
        ButtonNew.Name = "New"
        ButtonNew.MinSizeMode = RibbonElementSizeMode.Medium
        ButtonNew.AltKey = "N"
        ' All four button images come from xForm.CombineTwoImages with the same PrimaryImage and
        ' the same size and offset arguments. Only the second resource image changes from button
        ' to button.
        ButtonNew.Image = xForm.CombineTwoImages(PrimaryImage, My.Resources.miItemNew, 32, 32, 0, 0)
        ButtonNew.ToolTipTitle = xForm.GetTranslation("New", "Ribbon")
        ButtonNew.ToolTip = TextData(1)
        Group.Items.Add(ButtonNew)

        ButtonCopy = New RibbonButton
        ButtonCopy.Name = "Copy"
        ButtonCopy.AltKey = "C"
        ButtonCopy.MinSizeMode = RibbonElementSizeMode.Medium
        ButtonCopy.Image = xForm.CombineTwoImages(PrimaryImage, My.Resources.miItemCopy, 32, 32, 0, 0)
        ButtonCopy.ToolTipTitle = xForm.GetTranslation("Copy", "Ribbon")
        ButtonCopy.ToolTip = TextData(2)
        Group.Items.Add(ButtonCopy)

        ButtonModify = New RibbonButton
        ButtonModify.Name = "Modify"
        ButtonModify.AltKey = "M"
        ButtonModify.MinSizeMode = RibbonElementSizeMode.Medium
        ButtonModify.Image = xForm.CombineTwoImages(PrimaryImage, My.Resources.miItemModify, 32, 32, 0, 0)
        ButtonModify.ToolTipTitle = xForm.GetTranslation("Modify", "Ribbon")
        ButtonModify.ToolTip = TextData(3)
        Group.Items.Add(ButtonModify)

        ButtonDelete = New RibbonButton
        ButtonDelete.Name = "Delete"
        ButtonDelete.AltKey = "D"
        ButtonDelete.MinSizeMode = RibbonElementSizeMode.Medium
        ButtonDelete.Image = xForm.CombineTwoImages(PrimaryImage, My.Resources.miItemDelete, 32, 32, 0, 0)
        ButtonDelete.ToolTipTitle = xForm.GetTranslation("Delete", "Ribbon")
        ButtonDelete.ToolTip = TextData(4)
        Group.Items.Add(ButtonDelete)

        ' The group is added to the panel before the combo box, so the combo box follows the four
        ' buttons in the panel's item order.
        pan.Items.Add(Group)

        CBO = New RibbonComboBox
        ' The combo box is added empty and does not accept typed text, so a value can only be
        ' picked from items placed in its drop-down.
        CBO.AllowTextEdit = False
        CBO.DropDownResizable = False
        CBO.Name = "ComboBox"
        CBO.AltKey = CboAltKey
        ' The width comes from the class-level ComboBoxWidthFor4Buttons value, so every combo box
        ' built here has the same width.
        CBO.TextBoxWidth = ComboBoxWidthFor4Buttons
        CBO.ToolTipTitle = TextData(5)
        CBO.ToolTip = TextData(6)
        pan.Items.Add(CBO)

    End Sub
    ''-----------------------------------------------------------------
    ''-----------------------------------------------------------------


    ''-----------------------------------------------------------------
    'subroutine to add a drop down button with subbuttons to specified panel
    ''-----------------------------------------------------------------
    Private Shared Sub AddGeneralDropDownButton(ByRef pan As RibbonPanel, _
                                    ByRef ButtonText As String, ByRef ButtonName As String, ByRef ButtonAltKey As String, ByRef ButtonToolTipTitle As String, _
                                    ByRef ButtonToolTip As String, ByRef ButtonImage As Image, ByRef NumberSubButtons As Integer, ByRef SubButtonIsSeparator() As Boolean, _
                                    ByRef SubButtonText() As String, ByRef SubButtonName() As String, ByRef SubButtonAltKey() As String, ByVal SubButtonCtrlKey() As String, _
                                    ByRef SubButtonToolTip() As String, ByRef SubButtonSmallImage() As Image, ByRef AddSeparatorAfterButton As Boolean)

        Dim TopButton As RibbonButton, SubButton As RibbonButton, sepBegin As RibbonSeparator, i As Integer

        TopButton = New RibbonButton
        TopButton.MinSizeMode = RibbonElementSizeMode.Medium
        TopButton.Text = ButtonText
        TopButton.Name = ButtonName
        TopButton.AltKey = ButtonAltKey
        TopButton.Image = ButtonImage
        TopButton.ToolTipTitle = ButtonToolTipTitle
        TopButton.ToolTip = ButtonToolTip
        ' Setting the DropDown style is what makes the DropDownItems added below open from this
        ' button.
        TopButton.Style = RibbonButtonStyle.DropDown

        ' The sub-item arrays run in parallel from index 1. At an index marked as a separator,
        ' only the separator flag is read; the text, name, key, tooltip and image arrays are
        ' ignored there.
        For i = 1 To NumberSubButtons
            If SubButtonIsSeparator(i) = True Then
                sepBegin = New RibbonSeparator
                TopButton.DropDownItems.Add(sepBegin)
            Else
                SubButton = New RibbonButton
                SubButton.Text = SubButtonText(i)
                SubButton.Name = SubButtonName(i)
                SubButton.AltKey = SubButtonAltKey(i)
                ' In VB, comparing a string to Nothing with "=" is true for both Nothing and "".
                ' So either value becomes a single space as the shortcut text.
                If SubButtonCtrlKey(i) = Nothing Then
                    SubButton.ShortCutKey = " "
                Else
                    SubButton.ShortCutKey = SubButtonCtrlKey(i)
                End If
                ' The sub-item's tooltip title repeats its text.
                SubButton.ToolTipTitle = SubButtonText(i)
                SubButton.ToolTip = SubButtonToolTip(i)
                SubButton.SmallImage = SubButtonSmallImage(i)
                TopButton.DropDownItems.Add(SubButton)
            End If
        Next i

        pan.Items.Add(TopButton)
        ' The optional separator goes into the panel after the top button, not into its drop-down.
        If AddSeparatorAfterButton Then
            sepBegin = New RibbonSeparator
            pan.Items.Add(sepBegin)
        End If

    End Sub


    ''-----------------------------------------------------------------
    'subroutine to add subbutton to DropButton already defined
    ''-----------------------------------------------------------------
    Private Shared Sub AddSubMenu(ByRef pan As RibbonPanel, _
            ByRef TopButtonName As String, ByRef ButtonName As String, _
            ByRef NumberSubButtons As Integer, ByRef SubButtonIsSeparator() As Boolean, ByRef SubButtonText() As String, ByRef SubButtonName() As String, ByRef SubButtonAltKey() As String, _
            ByVal SubButtonCtrlKey() As String, ByRef SubButtonToolTip() As String, ByRef SubButtonSmallImage() As Image)

        Dim TopButton As RibbonButton, SubButton As RibbonButton, sepBegin As RibbonSeparator, i As Integer
        Dim btn As RibbonButton

        ' Both lookups are by name. TopButtonName must be an item of pan and ButtonName an entry
        ' in that item's drop-down. With Option Strict Off, the results are converted to
        ' RibbonButton at run time, so an item of another type raises a cast error.
        btn = pan.Items(TopButtonName)
        TopButton = btn.DropDownItems(ButtonName)

        ' The existing drop-down entry is restyled as a drop-down itself, so the sub-items added
        ' below open as a nested menu.
        TopButton.Style = RibbonButtonStyle.DropDown

        For i = 1 To NumberSubButtons
            If SubButtonIsSeparator(i) = True Then
                sepBegin = New RibbonSeparator
                TopButton.DropDownItems.Add(sepBegin)
            Else
                SubButton = New RibbonButton
                SubButton.Text = SubButtonText(i)
                SubButton.Name = SubButtonName(i)
                SubButton.AltKey = SubButtonAltKey(i)
                ' Unlike AddGeneralDropDownButton, this assigns the shortcut text exactly as
                ' passed, with no space substituted for Nothing or "", and it sets no tooltip
                ' title.
                SubButton.ShortCutKey = SubButtonCtrlKey(i)
                SubButton.ToolTip = SubButtonToolTip(i)
                SubButton.SmallImage = SubButtonSmallImage(i)
                TopButton.DropDownItems.Add(SubButton)
            End If
        Next i

    End Sub

    'initialize flags to display stuff in dropdown buttons
    Private Shared Sub InitializeQuickAccessToolbarFlags()

        'Quick access toolbar options
        ShowQuickAccessDropDownSave = True
        ' By default Save (set just above), Undo, Redo and Model Lock are shown, and every other
        ' option listed here starts hidden. These shared flags hold class-wide state that stays in
        ' place until they are set again.
        ShowQuickAccessDropDownPrintGraphics = False
        ShowQuickAccessDropDownUndo = True
        ShowQuickAccessDropDownRedo = True
        ShowQuickAccessDropDownModelLock = True
        ShowQuickAccessDropDownRubberbandZoom = False
        ShowQuickAccessDropDownRestoreFullView = False
        ShowQuickAccessDropDownSetDefault3DView = False
        ShowQuickAccessDropDownRotate3DView = False
        ShowQuickAccessDropDownRefreshWindow = False
        ShowQuickAccessDropDownSetDisplayOptions = False
        ShowQuickAccessDropDownSelectPointer = False
        ShowQuickAccessDropDownSelectAll = False
        ShowQuickAccessDropDownGetPreviousSelection = False
        ShowQuickAccessDropDownClearSelection = False
        ShowQuickAccessDropDownShowUndeformedShape = False
        ShowQuickAccessDropDownShowBridgeSuperstructureForcesStresses = False
        ShowQuickAccessDropDownShowTables = False
        ShowQuickAccessDropDownInteractiveDatabaseEditing = False
        ShowQuickAccessDropDownRunAnalysis = False
        'Quick access toolbar options

    End Sub

End Class
