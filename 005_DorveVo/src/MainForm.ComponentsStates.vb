' Rebuilds the Properties, Superstructure and Substructure panels of the ribbon's Components tab,
' in that order, from name lists the application returns through a ribbon callback. For each panel
' the code picks the active item kind, using a default when it is blank, and fetches that kind's
' names. It sets the panel label, the "more" button tooltip and the New/Copy/Modify/Delete
' tooltips, then passes the list and the remembered selection to SetEditingPanelForCurrentItemType
' and the icon to SetEditingPanelImagesForCurrentItemType. Afterwards it stores the selection back
' in the per-kind field, and the three passes share one set of locals.
#Region "Imports"
Imports System.Drawing
Imports System.Convert
Imports System.Math

Imports System.Drawing.Drawing2D
Imports DorveVo.xRibbonGroupHelper

#End Region

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Component Variables "

    ''' <summary>
    ''' Each Current* field holds the selected item name for one item kind, so switching a panel to
    ''' another kind and back shows the earlier selection again instead of resetting it.
    ''' </summary>
    Private CurrentMaterialProperty As String
    Private CurrentFrameProperty As String
    Private CurrentCableProperty As String
    Private CurrentTendonProperty As String
    Private CurrentNLLinkProperty As String

    ''' <summary>
    ''' Selections for the three Superstructure kinds, read and written only when
    ''' CurrentSuperstructureType matches that kind.
    ''' </summary>
    Private CurrentBridgeSection As String
    Private CurrentBridgeDiaphragm As String
    Private CurrentBridgeVariation As String

    ''' <summary>
    ''' Selections for the five Substructure kinds, handled the same way through
    ''' CurrentSubstructureType.
    ''' </summary>
    Private CurrentBridgeBearing As String
    Private CurrentBridgeRestrainer As String
    Private CurrentBridgeFoundationSpring As String
    Private CurrentBridgeAbutment As String
    Private CurrentBridgeBent As String

#End Region

#Region " Bridge Component Methods "

    ''' <summary>
    ''' Refreshes all three component panels in one call; each pass reads the shared locals that the
    ''' one before it left behind, so their order matters if code is inserted between them.
    ''' </summary>
    Private Sub SetBridgeRibbonComponents(ByVal pw As Integer)
        ' These locals are reused by all three panel passes rather than reset between them, so a
        ' pass whose type matches no branch, or whose callback throws, hands the previous pass's
        ' list, names, label and icon on to its panel.
        Dim TooltipTextForSpecalButton As String
        Dim SelectedItems As String = ""
        Dim SpecialComboBoxButtonName As String = ""
        Dim ItemGroup As CSIRibbon.RibbonItemGroup
        Dim SortedItems() As String
        Dim ModelIsLocked As Boolean
        Dim ItemsCount As Integer
        Dim ButtonLabelForSpecalButton As String
        ' Starts with the material icon, so the Properties panel gets an image even when no type
        ' branch runs.
        Dim ItemTypeImage As Image = My.Resources.Resources.miItemMaterial

        TooltipTextForSpecalButton = ""
        ButtonLabelForSpecalButton = ""
        ItemsCount = 0
        ' Starts with a one-element array and a count of zero, so the first panel call has a valid
        ' array even if the first callback fails or no branch matches.
        ReDim SortedItems(ItemsCount)
        ' Stays False if the callback below throws; the value is only forwarded to the three
        ' SetEditingPanelForCurrentItemType calls.
        ModelIsLocked = False
        Try
            ' The flag is filled through the "GetModelIsUnlocked" callback request and passed to
            ' every panel unchanged.
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetModelIsUnlocked", ModelIsLocked)
        Catch ex As Exception
            ' Every Catch in this method follows the same pattern: the error appears in a message
            ' box only when ProgramForRelease is False, otherwise it is dropped and the method
            ' goes on with whatever values the locals already held.
            If Not xApplication.ProgramForRelease Then xGlobal.PgmMsgBox(ex)
        End Try
        ' Only the Properties panel has its "Type" item re-enabled here; the other two panels are
        ' not touched in this way.
        Ribbon1.Tabs.Item("Components").Panels.Item("Properties").Items.Item("Type").Enabled = True
        ' ItemGroup points at the panel's New/Copy/Modify/Delete group, so the branch below can
        ' set their tooltips for the chosen kind.
        ItemGroup = Ribbon1.Tabs.Item("Components").Panels.Item("Properties").Items.Item("Group")
        ' Trim returns "" for Nothing as well as for blank text, so an unset type falls back to
        ' material properties.
        If Trim(CurrentPropertyType) = "" Then
            CurrentPropertyType = "MaterialProperties"
        End If

        ' StrComp with CompareMethod.Text ignores case, so "materialproperties" selects this
        ' branch too; a value matching none of the five names skips every branch.
        If StrComp(CurrentPropertyType, "MaterialProperties", CompareMethod.Text) = 0 Then
            Try
                ' The request key names the list to return; the count and array left after the
                ' call are what the panel shows.
                xApplication.CallBackObjectRibbon.RibbonCallBackStringArray("MaterialProperties", ItemsCount, SortedItems)

            Catch ex As Exception
                If Not xApplication.ProgramForRelease Then xGlobal.PgmMsgBox(ex)
            End Try
            ' In the Properties pass the button names are literals, unlike the other two passes,
            ' which build them from the stored type string.
            SpecialComboBoxButtonName = "MaterialPropertiesComboBoxButton"
            SelectedItems = CurrentMaterialProperty
            ItemTypeImage = My.Resources.Resources.miItemMaterial
            ' Every user-facing string goes through GetTranslation with the "Ribbon" context, so
            ' new strings added here should follow the same call.
            TooltipTextForSpecalButton = xForm.GetTranslation("Show the Define Materials form.", "Ribbon")
            ButtonLabelForSpecalButton = xForm.GetTranslation("Properties - Materials", "Ribbon")
            ItemGroup.Items.Item("New").ToolTip = xForm.GetTranslation("Add a new material property.", "Ribbon")
            ItemGroup.Items.Item("Copy").ToolTip = xForm.GetTranslation("Copy the specified material property.", "Ribbon")
            ItemGroup.Items.Item("Modify").ToolTip = xForm.GetTranslation("Modify/show the specified material property.", "Ribbon")
            ItemGroup.Items.Item("Delete").ToolTip = xForm.GetTranslation("Delete the specified material property.", "Ribbon")
        ElseIf StrComp(CurrentPropertyType, "FrameProperties", CompareMethod.Text) = 0 Then
            Try
                xApplication.CallBackObjectRibbon.RibbonCallBackStringArray("FrameProperties", ItemsCount, SortedItems)
            Catch ex As Exception
                If Not xApplication.ProgramForRelease Then xGlobal.PgmMsgBox(ex)
            End Try
            SpecialComboBoxButtonName = "FramePropertiesComboBoxButton"
            SelectedItems = CurrentFrameProperty
            ItemTypeImage = My.Resources.Resources.miItemFrameSection
            TooltipTextForSpecalButton = xForm.GetTranslation("Show the Frame Properties form.", "Ribbon")
            ButtonLabelForSpecalButton = xForm.GetTranslation("Properties - Frames", "Ribbon")
            ItemGroup.Items.Item("New").ToolTip = xForm.GetTranslation("Add a new frame section property.", "Ribbon")
            ItemGroup.Items.Item("Copy").ToolTip = xForm.GetTranslation("Copy the specified frame section property.", "Ribbon")
            ItemGroup.Items.Item("Modify").ToolTip = xForm.GetTranslation("Modify/show the specified frame section property.", "Ribbon")
            ItemGroup.Items.Item("Delete").ToolTip = xForm.GetTranslation("Delete the specified frame section property.", "Ribbon")
        ElseIf StrComp(CurrentPropertyType, "CableProperties", CompareMethod.Text) = 0 Then
            Try
                xApplication.CallBackObjectRibbon.RibbonCallBackStringArray("CableProperties", ItemsCount, SortedItems)
            Catch ex As Exception
                If Not xApplication.ProgramForRelease Then xGlobal.PgmMsgBox(ex)
            End Try
            SpecialComboBoxButtonName = "CablePropertiesComboBoxButton"
            SelectedItems = CurrentCableProperty
            ItemTypeImage = My.Resources.Resources.miItemCableProperty
            TooltipTextForSpecalButton = xForm.GetTranslation("Show the Cable Sections form.", "Ribbon")
            ButtonLabelForSpecalButton = xForm.GetTranslation("Properties - Cables", "Ribbon")
            ItemGroup.Items.Item("New").ToolTip = xForm.GetTranslation("Add a new cable property.", "Ribbon")
            ItemGroup.Items.Item("Copy").ToolTip = xForm.GetTranslation("Copy the specified cable property.", "Ribbon")
            ItemGroup.Items.Item("Modify").ToolTip = xForm.GetTranslation("Modify/show the specified cable property.", "Ribbon")
            ItemGroup.Items.Item("Delete").ToolTip = xForm.GetTranslation("Delete the specified cable property.", "Ribbon")
        ElseIf StrComp(CurrentPropertyType, "TendonProperties", CompareMethod.Text) = 0 Then
            Try
                xApplication.CallBackObjectRibbon.RibbonCallBackStringArray("TendonProperties", ItemsCount, SortedItems)
            Catch ex As Exception
                If Not xApplication.ProgramForRelease Then xGlobal.PgmMsgBox(ex)
            End Try
            SpecialComboBoxButtonName = "TendonPropertiesComboBoxButton"
            SelectedItems = CurrentTendonProperty
            ItemTypeImage = My.Resources.Resources.miItemTendonProperty
            TooltipTextForSpecalButton = xForm.GetTranslation("Show the Tendon Sections form.", "Ribbon")
            ButtonLabelForSpecalButton = xForm.GetTranslation("Properties - Tendons", "Ribbon")
            ItemGroup.Items.Item("New").ToolTip = xForm.GetTranslation("Add a new tendon property.", "Ribbon")
            ItemGroup.Items.Item("Copy").ToolTip = xForm.GetTranslation("Copy the specified tendon property.", "Ribbon")
            ItemGroup.Items.Item("Modify").ToolTip = xForm.GetTranslation("Modify/show the specified tendon property.", "Ribbon")
            ItemGroup.Items.Item("Delete").ToolTip = xForm.GetTranslation("Delete the specified tendon property.", "Ribbon")
        ElseIf StrComp(CurrentPropertyType, "NLLinkProperties", CompareMethod.Text) = 0 Then
            Try
                xApplication.CallBackObjectRibbon.RibbonCallBackStringArray("NLLinkProperties", ItemsCount, SortedItems)
            Catch ex As Exception
                If Not xApplication.ProgramForRelease Then xGlobal.PgmMsgBox(ex)
            End Try
            SpecialComboBoxButtonName = "NLLinkPropertiesComboBoxButton"
            SelectedItems = CurrentNLLinkProperty
            ItemTypeImage = My.Resources.Resources.miItemLinkProperty
            TooltipTextForSpecalButton = xForm.GetTranslation("Show the Link/Support Properties form.", "Ribbon")
            ButtonLabelForSpecalButton = xForm.GetTranslation("Properties - Links", "Ribbon")
            ItemGroup.Items.Item("New").ToolTip = xForm.GetTranslation("Add a new link property.", "Ribbon")
            ItemGroup.Items.Item("Copy").ToolTip = xForm.GetTranslation("Copy the specified link property.", "Ribbon")
            ItemGroup.Items.Item("Modify").ToolTip = xForm.GetTranslation("Modify/show the specified link property.", "Ribbon")
            ItemGroup.Items.Item("Delete").ToolTip = xForm.GetTranslation("Delete the specified link property.", "Ribbon")
        End If
        ' The panel's visible label and the "more" button tooltip both come from the branch chosen
        ' above; with no match they remain "" from initialization.
        Ribbon1.Tabs.Item("Components").Panels.Item("Properties").Text = ButtonLabelForSpecalButton
        Ribbon1.Tabs.Item("Components").Panels.Item("Properties").ButtonMoreToolTip = TooltipTextForSpecalButton
        ' Hands over the fetched list, the combo box button name and the remembered selection; the
        ' Special sort type and True are passed in the same way for all three panels.
        Me.SetEditingPanelForCurrentItemType("Components", "Properties", ItemsCount, SortedItems, SpecialComboBoxButtonName, SelectedItems, ModelIsLocked, eMenuDropDownSortType.Special, True)
        ' The icon must be set after the panel contents, and it uses the image chosen by the
        ' matching branch or the material default.
        Me.SetEditingPanelImagesForCurrentItemType("Components", "Properties", ItemTypeImage)
        ' Repeats the type test so SelectedItems is saved only into the field of the active kind;
        ' the other property selections are left as they were.
        If StrComp(CurrentPropertyType, "MaterialProperties", CompareMethod.Text) = 0 Then
            CurrentMaterialProperty = SelectedItems
        ElseIf StrComp(CurrentPropertyType, "FrameProperties", CompareMethod.Text) = 0 Then
            CurrentFrameProperty = SelectedItems
        ElseIf StrComp(CurrentPropertyType, "CableProperties", CompareMethod.Text) = 0 Then
            CurrentCableProperty = SelectedItems
        ElseIf StrComp(CurrentPropertyType, "TendonProperties", CompareMethod.Text) = 0 Then
            CurrentTendonProperty = SelectedItems
        ElseIf StrComp(CurrentPropertyType, "NLLinkProperties", CompareMethod.Text) = 0 Then
            CurrentNLLinkProperty = SelectedItems
        End If

        ' Second pass: ItemGroup now refers to the Superstructure group, while ItemsCount and
        ' SortedItems still hold the Properties list until a callback below overwrites them.
        ItemGroup = Ribbon1.Tabs.Item("Components").Panels.Item("Superstructure").Items.Item("Group")
        ' A blank superstructure type defaults to deck sections, matching the first branch below.
        If Trim(CurrentSuperstructureType) = "" Then
            CurrentSuperstructureType = "BridgeSections"
        End If

        If StrComp(CurrentSuperstructureType, "BridgeSections", CompareMethod.Text) = 0 Then
            Try
                ' Here the stored type string itself is the callback key, so its casing is passed
                ' on as stored; for example "bridgesections" matches the branch case-insensitively
                ' and is sent as "bridgesections".
                xApplication.CallBackObjectRibbon.RibbonCallBackStringArray(CurrentSuperstructureType, ItemsCount, SortedItems)

            Catch ex As Exception
                If Not xApplication.ProgramForRelease Then xGlobal.PgmMsgBox(ex)
            End Try
            ' Built from the stored type, so "BridgeSections" gives
            ' "BridgeSectionsComboBoxButton", and a lower-case stored value gives a lower-case
            ' prefix.
            SpecialComboBoxButtonName = CurrentSuperstructureType & "ComboBoxButton"
            SelectedItems = CurrentBridgeSection
            ItemTypeImage = My.Resources.Resources.miItemBridgeDeckSection
            TooltipTextForSpecalButton = xForm.GetTranslation("Show the Define Bridge Deck Sections form.", "Ribbon")
            ButtonLabelForSpecalButton = xForm.GetTranslation("Superstructure - Deck Sections", "Ribbon")
            ItemGroup.Items.Item("New").ToolTip = xForm.GetTranslation("Add a new bridge deck section.", "Ribbon")
            ItemGroup.Items.Item("Copy").ToolTip = xForm.GetTranslation("Copy the specified bridge deck section.", "Ribbon")
            ItemGroup.Items.Item("Modify").ToolTip = xForm.GetTranslation("Modify/show the specified bridge deck section.", "Ribbon")
            ItemGroup.Items.Item("Delete").ToolTip = xForm.GetTranslation("Delete the specified bridge deck section.", "Ribbon")
        ElseIf StrComp(CurrentSuperstructureType, "BridgeDiaphragms", CompareMethod.Text) = 0 Then
            Try
                xApplication.CallBackObjectRibbon.RibbonCallBackStringArray(CurrentSuperstructureType, ItemsCount, SortedItems)
            Catch ex As Exception
                If Not xApplication.ProgramForRelease Then xGlobal.PgmMsgBox(ex)
            End Try

            SpecialComboBoxButtonName = CurrentSuperstructureType & "ComboBoxButton"
            SelectedItems = CurrentBridgeDiaphragm
            ItemTypeImage = My.Resources.Resources.miItemBridgeDiaphragm
            TooltipTextForSpecalButton = xForm.GetTranslation("Show the Define Bridge Diaphragm Properties form.", "Ribbon")
            ButtonLabelForSpecalButton = xForm.GetTranslation("Superstructure - Diaphragms", "Ribbon")
            ItemGroup.Items.Item("New").ToolTip = xForm.GetTranslation("Add a new bridge diaphragm.", "Ribbon")
            ItemGroup.Items.Item("Copy").ToolTip = xForm.GetTranslation("Copy the specified bridge diaphragm.", "Ribbon")
            ItemGroup.Items.Item("Modify").ToolTip = xForm.GetTranslation("Modify/show the specified bridge diaphragm.", "Ribbon")
            ItemGroup.Items.Item("Delete").ToolTip = xForm.GetTranslation("Delete the specified bridge diaphragm.", "Ribbon")
        ElseIf StrComp(CurrentSuperstructureType, "BridgeVariations", CompareMethod.Text) = 0 Then
            Try
                xApplication.CallBackObjectRibbon.RibbonCallBackStringArray(CurrentSuperstructureType, ItemsCount, SortedItems)
            Catch ex As Exception
                If Not xApplication.ProgramForRelease Then xGlobal.PgmMsgBox(ex)
            End Try
            SpecialComboBoxButtonName = CurrentSuperstructureType & "ComboBoxButton"
            SelectedItems = CurrentBridgeVariation
            ItemTypeImage = My.Resources.Resources.miItemBridgeParametricVariation
            TooltipTextForSpecalButton = xForm.GetTranslation("Show the Define Parametric Variations form.", "Ribbon")
            ButtonLabelForSpecalButton = xForm.GetTranslation("Superstructure - Variations", "Ribbon")
            ItemGroup.Items.Item("New").ToolTip = xForm.GetTranslation("Add a new bridge parametric variation.", "Ribbon")
            ItemGroup.Items.Item("Copy").ToolTip = xForm.GetTranslation("Copy the specified bridge parametric variation.", "Ribbon")
            ItemGroup.Items.Item("Modify").ToolTip = xForm.GetTranslation("Modify/show the specified bridge parametric variation.", "Ribbon")
            ItemGroup.Items.Item("Delete").ToolTip = xForm.GetTranslation("Delete the specified bridge parametric variation.", "Ribbon")
        End If
        ' Label and tooltip for the Superstructure panel; with no matching branch they keep the
        ' Properties panel's text.
        Ribbon1.Tabs.Item("Components").Panels.Item("Superstructure").Text = ButtonLabelForSpecalButton
        Ribbon1.Tabs.Item("Components").Panels.Item("Superstructure").ButtonMoreToolTip = TooltipTextForSpecalButton
        ' Uses the same arguments as the Properties call, so all three panels are configured the
        ' same way apart from their list and names.
        Me.SetEditingPanelForCurrentItemType("Components", "Superstructure", ItemsCount, SortedItems, SpecialComboBoxButtonName, SelectedItems, ModelIsLocked, eMenuDropDownSortType.Special, True)
        Me.SetEditingPanelImagesForCurrentItemType("Components", "Superstructure", ItemTypeImage)

        ' Saves the selection into the field of the active superstructure kind only; with no match
        ' nothing is saved.
        If StrComp(CurrentSuperstructureType, "BridgeSections", CompareMethod.Text) = 0 Then
            CurrentBridgeSection = SelectedItems
        ElseIf StrComp(CurrentSuperstructureType, "BridgeDiaphragms", CompareMethod.Text) = 0 Then
            CurrentBridgeDiaphragm = SelectedItems
        ElseIf StrComp(CurrentSuperstructureType, "BridgeVariations", CompareMethod.Text) = 0 Then
            CurrentBridgeVariation = SelectedItems
        End If

        ' Third pass for the Substructure group; the same carry-over of locals from the
        ' Superstructure pass applies here.
        ItemGroup = Ribbon1.Tabs.Item("Components").Panels.Item("Substructure").Items.Item("Group")
        ' A blank substructure type defaults to bearings, matching the first branch below.
        If Trim(CurrentSubstructureType) = "" Then
            CurrentSubstructureType = "BridgeBearings"
        End If

        If StrComp(CurrentSubstructureType, "BridgeBearings", CompareMethod.Text) = 0 Then
            Try
                ' Fetches the list keyed by the stored substructure type; "BridgeBearings" gives
                ' the combo box button name "BridgeBearingsComboBoxButton" below.
                xApplication.CallBackObjectRibbon.RibbonCallBackStringArray(CurrentSubstructureType, ItemsCount, SortedItems)
            Catch ex As Exception
                If Not xApplication.ProgramForRelease Then xGlobal.PgmMsgBox(ex)
            End Try
            SpecialComboBoxButtonName = CurrentSubstructureType & "ComboBoxButton"
            SelectedItems = CurrentBridgeBearing
            ItemTypeImage = My.Resources.Resources.miItemBridgeBearing
            TooltipTextForSpecalButton = xForm.GetTranslation("Show the Define Bridge Bearings form.", "Ribbon")
            ButtonLabelForSpecalButton = xForm.GetTranslation("Substructure - Bearings", "Ribbon")
            ItemGroup.Items.Item("New").ToolTip = xForm.GetTranslation("Add a new bridge bearing.", "Ribbon")
            ItemGroup.Items.Item("Copy").ToolTip = xForm.GetTranslation("Copy the specified bridge bearing.", "Ribbon")
            ItemGroup.Items.Item("Modify").ToolTip = xForm.GetTranslation("Modify/show the specified bridge bearing.", "Ribbon")
            ItemGroup.Items.Item("Delete").ToolTip = xForm.GetTranslation("Delete the specified bridge bearing.", "Ribbon")
        ElseIf StrComp(CurrentSubstructureType, "BridgeRestrainers", CompareMethod.Text) = 0 Then
            Try
                xApplication.CallBackObjectRibbon.RibbonCallBackStringArray(CurrentSubstructureType, ItemsCount, SortedItems)
            Catch ex As Exception
                If Not xApplication.ProgramForRelease Then xGlobal.PgmMsgBox(ex)
            End Try
            SpecialComboBoxButtonName = CurrentSubstructureType & "ComboBoxButton"
            SelectedItems = CurrentBridgeRestrainer
            ItemTypeImage = My.Resources.Resources.miItemBridgeRestrainer
            TooltipTextForSpecalButton = xForm.GetTranslation("Show the Define Bridge Restrainers form.", "Ribbon")
            ButtonLabelForSpecalButton = xForm.GetTranslation("Substructure - Restrainers", "Ribbon")
            ItemGroup.Items.Item("New").ToolTip = xForm.GetTranslation("Add a new bridge restrainer.", "Ribbon")
            ItemGroup.Items.Item("Copy").ToolTip = xForm.GetTranslation("Copy the specified bridge restrainer.", "Ribbon")
            ItemGroup.Items.Item("Modify").ToolTip = xForm.GetTranslation("Modify/show the specified bridge restrainer.", "Ribbon")
            ItemGroup.Items.Item("Delete").ToolTip = xForm.GetTranslation("Delete the specified bridge restrainer.", "Ribbon")
        ElseIf StrComp(CurrentSubstructureType, "BridgeFoundationSprings", CompareMethod.Text) = 0 Then
            Try
                xApplication.CallBackObjectRibbon.RibbonCallBackStringArray(CurrentSubstructureType, ItemsCount, SortedItems)
            Catch ex As Exception
                If Not xApplication.ProgramForRelease Then xGlobal.PgmMsgBox(ex)
            End Try
            SpecialComboBoxButtonName = CurrentSubstructureType & "ComboBoxButton"
            SelectedItems = CurrentBridgeFoundationSpring
            ItemTypeImage = My.Resources.Resources.miItemBridgeFoundationSpring
            TooltipTextForSpecalButton = xForm.GetTranslation("Show the Define Bridge Foundation Springs form.", "Ribbon")
            ' The label uses the short form "Fnd. Springs", which differs from the wording of the
            ' tooltips.
            ButtonLabelForSpecalButton = xForm.GetTranslation("Substructure - Fnd. Springs", "Ribbon")
            ItemGroup.Items.Item("New").ToolTip = xForm.GetTranslation("Add a new bridge foundation spring.", "Ribbon")
            ItemGroup.Items.Item("Copy").ToolTip = xForm.GetTranslation("Copy the specified bridge foundation spring.", "Ribbon")
            ItemGroup.Items.Item("Modify").ToolTip = xForm.GetTranslation("Modify/show the specified bridge foundation spring.", "Ribbon")
            ItemGroup.Items.Item("Delete").ToolTip = xForm.GetTranslation("Delete the specified bridge foundation spring.", "Ribbon")
        ElseIf StrComp(CurrentSubstructureType, "BridgeAbutments", CompareMethod.Text) = 0 Then
            Try
                xApplication.CallBackObjectRibbon.RibbonCallBackStringArray(CurrentSubstructureType, ItemsCount, SortedItems)
            Catch ex As Exception
                If Not xApplication.ProgramForRelease Then xGlobal.PgmMsgBox(ex)
            End Try
            SpecialComboBoxButtonName = CurrentSubstructureType & "ComboBoxButton"
            SelectedItems = CurrentBridgeAbutment
            ItemTypeImage = My.Resources.Resources.miItemBridgeAbutment
            TooltipTextForSpecalButton = xForm.GetTranslation("Show the Define Bridge Abutments form.", "Ribbon")
            ButtonLabelForSpecalButton = xForm.GetTranslation("Substructure - Abutments", "Ribbon")
            ItemGroup.Items.Item("New").ToolTip = xForm.GetTranslation("Add a new bridge abutment.", "Ribbon")
            ItemGroup.Items.Item("Copy").ToolTip = xForm.GetTranslation("Copy the specified bridge abutment.", "Ribbon")
            ItemGroup.Items.Item("Modify").ToolTip = xForm.GetTranslation("Modify/show the specified bridge abutment.", "Ribbon")
            ItemGroup.Items.Item("Delete").ToolTip = xForm.GetTranslation("Delete the specified bridge abutment.", "Ribbon")
        ElseIf StrComp(CurrentSubstructureType, "BridgeBents", CompareMethod.Text) = 0 Then
            Try
                xApplication.CallBackObjectRibbon.RibbonCallBackStringArray(CurrentSubstructureType, ItemsCount, SortedItems)
            Catch ex As Exception
                If Not xApplication.ProgramForRelease Then xGlobal.PgmMsgBox(ex)
            End Try
            SpecialComboBoxButtonName = CurrentSubstructureType & "ComboBoxButton"
            SelectedItems = CurrentBridgeBent
            ItemTypeImage = My.Resources.Resources.miItemBridgeBent
            TooltipTextForSpecalButton = xForm.GetTranslation("Show the Define Bridge Bents form.", "Ribbon")
            ButtonLabelForSpecalButton = xForm.GetTranslation("Substructure - Bents", "Ribbon")
            ItemGroup.Items.Item("New").ToolTip = xForm.GetTranslation("Add a new bridge bent.", "Ribbon")
            ItemGroup.Items.Item("Copy").ToolTip = xForm.GetTranslation("Copy the specified bridge bent.", "Ribbon")
            ItemGroup.Items.Item("Modify").ToolTip = xForm.GetTranslation("Modify/show the specified bridge bent.", "Ribbon")
            ItemGroup.Items.Item("Delete").ToolTip = xForm.GetTranslation("Delete the specified bridge bent.", "Ribbon")
        End If
        ' Label and "more" tooltip for the Substructure panel, taken from the chosen branch or
        ' carried over from the Superstructure pass.
        Ribbon1.Tabs.Item("Components").Panels.Item("Substructure").Text = ButtonLabelForSpecalButton
        Ribbon1.Tabs.Item("Components").Panels.Item("Substructure").ButtonMoreToolTip = TooltipTextForSpecalButton
        ' Last panel refresh; the locked flag fetched at the start is still passed unchanged.
        Me.SetEditingPanelForCurrentItemType("Components", "Substructure", ItemsCount, SortedItems, SpecialComboBoxButtonName, SelectedItems, ModelIsLocked, eMenuDropDownSortType.Special, True)
        Me.SetEditingPanelImagesForCurrentItemType("Components", "Substructure", ItemTypeImage)

        ' Writes the selection back to the active substructure kind, so switching kinds later
        ' brings back each kind's own remembered item.
        If StrComp(CurrentSubstructureType, "BridgeBearings", CompareMethod.Text) = 0 Then
            CurrentBridgeBearing = SelectedItems
        ElseIf StrComp(CurrentSubstructureType, "BridgeRestrainers", CompareMethod.Text) = 0 Then
            CurrentBridgeRestrainer = SelectedItems
        ElseIf StrComp(CurrentSubstructureType, "BridgeFoundationSprings", CompareMethod.Text) = 0 Then
            CurrentBridgeFoundationSpring = SelectedItems
        ElseIf StrComp(CurrentSubstructureType, "BridgeAbutments", CompareMethod.Text) = 0 Then
            CurrentBridgeAbutment = SelectedItems
        ElseIf StrComp(CurrentSubstructureType, "BridgeBents", CompareMethod.Text) = 0 Then
            CurrentBridgeBent = SelectedItems
        End If

    End Sub
#End Region

End Class
