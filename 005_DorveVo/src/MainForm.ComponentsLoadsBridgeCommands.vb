' Routes bridge-related ribbon clicks on the main form, split into three handlers for component
' definitions, loads and bridge objects. Each handler takes the tab, panel and button names. It
' asks the application callback whether the model is unlocked, then picks a branch by panel name
' using case-insensitive comparison. A button named exactly after a type records that type as
' current, refreshes the ribbon for the present window and leaves only that type checked in the
' panel's dropdown. A button whose name starts with a combo-box prefix records the picked entry's
' text in a Current field and echoes it into the combo box.
Imports Microsoft.VisualBasic.FileIO
Imports System.Windows.Forms
Imports System.Drawing

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Form level variables"
#End Region

    ''' <summary>
    ''' Handles clicks in the Properties, Superstructure and Substructure panels. Every acting
    ''' branch writes exactly one form-level Current field. The combo-box branches look up the
    ''' ribbon through TabName and PanelName as collection keys, so both must name an existing tab
    ''' and panel. A panel or button name that matches no branch leaves all form state unchanged
    ''' apart from the unlock query.
    ''' </summary>
    Private Sub BridgeCheckDoSomethingComponents(ByVal TabName As String, ByVal PanelName As String, ByVal ButtonName As String)

        Dim RibbonPanel As ZENLELIXRibbon.RibbonPanel
        Dim RibbonButtonList As ZENLELIXRibbon.RibbonButtonList
        Dim RibbonComboBox As ZENLELIXRibbon.RibbonComboBox
        Dim RibbonButton As ZENLELIXRibbon.RibbonButton
        Dim i As Integer
        Dim j As Integer
        Dim ModelIsUnlocked As Boolean
        ' Starts False so that the flag still holds a defined value if the callback below throws.
        ModelIsUnlocked = False
        Try
            ' Queries the hosting application by command name. Any exception is caught here, so a
            ' failing query never stops the ribbon handling that follows.
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetModelIsUnlocked", ModelIsUnlocked)
        Catch ex As Exception
            ' In release builds the exception is swallowed silently. Only non-release builds show
            ' it to the user through PgmMsgBox.
            If Not xApplication.ProgramForRelease Then
                PgmMsgBox(ex)
            End If
        End Try

        ' StrComp with CompareMethod.Text returns 0 for a case-insensitive match, so "properties"
        ' also selects this branch.
        If StrComp(PanelName, "Properties", CompareMethod.Text) = 0 Then

            ' Exact type names select which property list is active. These tests run before the
            ' prefix tests. Each prefix is longer than every type name, so InStr returns 0 for an
            ' exact type name and it can never satisfy a prefix test. Or, unlike OrElse, evaluates
            ' all five comparisons, which have no side effects.
            If StrComp(ButtonName, "MaterialProperties", CompareMethod.Text) = 0 Or StrComp(ButtonName, "FrameProperties", CompareMethod.Text) = 0 Or StrComp(ButtonName, "CableProperties", CompareMethod.Text) = 0 Or StrComp(ButtonName, "TendonProperties", CompareMethod.Text) = 0 Or StrComp(ButtonName, "NLLinkProperties", CompareMethod.Text) = 0 Then

                ' The current type is stored before the ribbon refresh, so anything the refresh
                ' reads from CurrentPropertyType already sees the new choice.
                CurrentPropertyType = ButtonName
                'Set the top combo box button
                SetBridgeRibbonComponents(xApplication.PresentWindow)

                'Check or Uncheck button
                RibbonButton = TryCast(Ribbon1.Tabs(TabName).Panels(PanelName).Items("Type"), ZENLELIXRibbon.RibbonButton)

                ' TryCast yields Nothing when the Type item is not a RibbonButton. In that case
                ' the check marks are left as they were.
                If RibbonButton IsNot Nothing Then
                    ' Clears every dropdown entry first, so that after the next step only the
                    ' clicked type carries a check mark, giving radio-button behaviour.
                    For i = 0 To RibbonButton.DropDownItems.Count - 1
                        RibbonButton.DropDownItems(i).Checked = False
                    Next
                    ' Relies on the dropdown entry being keyed by the same name as the type
                    ' button. For example, clicking FrameProperties checks the entry keyed
                    ' FrameProperties.
                    RibbonButton.DropDownItems(ButtonName).Checked = True
                End If

            ElseIf InStr(ButtonName, "MaterialPropertiesComboBoxButton", CompareMethod.Text) = 1 Then
                ' Reached when ButtonName starts with the prefix. InStr returns 1, for example,
                ' for "MaterialPropertiesComboBoxButton3". A name containing the prefix further
                ' along would return a larger position and fall through.
                With Ribbon1.Tabs(TabName).Panels(PanelName)
                    RibbonComboBox = .Items("ComboBox")
                    ' This handler fetches the button list by its key "ButtonList", whereas the
                    ' loads and bridge handlers take the combo box's first dropdown item by index
                    ' 0.
                    RibbonButtonList = RibbonComboBox.DropDownItems("ButtonList")
                    RibbonButton = RibbonButtonList.Buttons(ButtonName)
                    ' The stored value is the button's display text, not its key ButtonName, so
                    ' code reading CurrentMaterialProperty gets the name shown to the user.
                    CurrentMaterialProperty = RibbonButton.Text
                    ' Writing the same text into the combo box keeps the visible selection in step
                    ' with the stored field.
                    RibbonComboBox.TextBoxText = CurrentMaterialProperty
                End With
            ElseIf InStr(ButtonName, "FramePropertiesComboBoxButton", CompareMethod.Text) = 1 Then
                ' Same lookup chain as the material branch, here storing the picked frame
                ' property.
                With Ribbon1.Tabs(TabName).Panels(PanelName)
                    RibbonComboBox = .Items("ComboBox")
                    RibbonButtonList = RibbonComboBox.DropDownItems("ButtonList")
                    RibbonButton = RibbonButtonList.Buttons(ButtonName)
                    CurrentFrameProperty = RibbonButton.Text
                    RibbonComboBox.TextBoxText = CurrentFrameProperty
                End With
            ElseIf InStr(ButtonName, "CablePropertiesComboBoxButton", CompareMethod.Text) = 1 Then
                ' Same pattern for cables: panel ComboBox, its keyed ButtonList, then the clicked
                ' button's text.
                With Ribbon1.Tabs(TabName).Panels(PanelName)
                    RibbonComboBox = .Items("ComboBox")
                    RibbonButtonList = RibbonComboBox.DropDownItems("ButtonList")
                    RibbonButton = RibbonButtonList.Buttons(ButtonName)
                    CurrentCableProperty = RibbonButton.Text
                    RibbonComboBox.TextBoxText = CurrentCableProperty
                End With
            ElseIf InStr(ButtonName, "TendonPropertiesComboBoxButton", CompareMethod.Text) = 1 Then
                ' Same pattern for tendons, storing the text in CurrentTendonProperty.
                With Ribbon1.Tabs(TabName).Panels(PanelName)
                    RibbonComboBox = .Items("ComboBox")
                    RibbonButtonList = RibbonComboBox.DropDownItems("ButtonList")
                    RibbonButton = RibbonButtonList.Buttons(ButtonName)
                    CurrentTendonProperty = RibbonButton.Text
                    RibbonComboBox.TextBoxText = CurrentTendonProperty
                End With
            ElseIf InStr(ButtonName, "NLLinkPropertiesComboBoxButton", CompareMethod.Text) = 1 Then
                ' Same pattern for nonlinear links. A Properties button matching none of these
                ' prefixes changes nothing.
                With Ribbon1.Tabs(TabName).Panels(PanelName)
                    RibbonComboBox = .Items("ComboBox")
                    RibbonButtonList = RibbonComboBox.DropDownItems("ButtonList")
                    RibbonButton = RibbonButtonList.Buttons(ButtonName)
                    CurrentNLLinkProperty = RibbonButton.Text
                    RibbonComboBox.TextBoxText = CurrentNLLinkProperty
                End With
            End If

            ElseIf StrComp(PanelName, "Superstructure", CompareMethod.Text) = 0 Then
                ' Superstructure types are sections, diaphragms and variations. Each pairs with a
                ' combo prefix made of the same stem plus ComboBoxButton.
                If StrComp(ButtonName, "BridgeSections", CompareMethod.Text) = 0 Or StrComp(ButtonName, "BridgeDiaphragms", CompareMethod.Text) = 0 Or StrComp(ButtonName, "BridgeVariations", CompareMethod.Text) = 0 Then

                    ' Stored before the refresh for the same reason as in the Properties branch.
                    CurrentSuperstructureType = ButtonName
                    'Set the top combo box button
                    SetBridgeRibbonComponents(xApplication.PresentWindow)
                    'Check or Uncheck button
                    RibbonButton = TryCast(Ribbon1.Tabs(TabName).Panels(PanelName).Items("Item"), ZENLELIXRibbon.RibbonButton)
                    ' Unlike the Properties panel, the checkable dropdown here is the item keyed
                    ' "Item". If that item is not a RibbonButton, the check marks are left
                    ' untouched.
                    If RibbonButton IsNot Nothing Then
                        For j = 0 To RibbonButton.DropDownItems.Count - 1
                            RibbonButton.DropDownItems(j).Checked = False
                        Next
                        ' After the clearing loop, only the entry keyed by the clicked type name
                        ' is checked.
                        RibbonButton.DropDownItems(ButtonName).Checked = True
                    End If

                ElseIf InStr(ButtonName, "BridgeSectionsComboBoxButton", CompareMethod.Text) = 1 Then
                    ' Each superstructure combo branch fetches the panel's ComboBox, its keyed
                    ' ButtonList and the clicked button, then copies the button's text to both the
                    ' Current field and the combo box.
                    With Ribbon1.Tabs(TabName).Panels(PanelName)
                        RibbonComboBox = .Items("ComboBox")
                        RibbonButtonList = RibbonComboBox.DropDownItems("ButtonList")
                        RibbonButton = RibbonButtonList.Buttons(ButtonName)
                        CurrentBridgeSection = RibbonButton.Text
                        RibbonComboBox.TextBoxText = CurrentBridgeSection
                    End With
                ElseIf InStr(ButtonName, "BridgeDiaphragmsComboBoxButton", CompareMethod.Text) = 1 Then
                    With Ribbon1.Tabs(TabName).Panels(PanelName)
                        RibbonComboBox = .Items("ComboBox")
                        RibbonButtonList = RibbonComboBox.DropDownItems("ButtonList")
                        RibbonButton = RibbonButtonList.Buttons(ButtonName)
                        CurrentBridgeDiaphragm = RibbonButton.Text
                        RibbonComboBox.TextBoxText = CurrentBridgeDiaphragm
                    End With
                ElseIf InStr(ButtonName, "BridgeVariationsComboBoxButton", CompareMethod.Text) = 1 Then
                    With Ribbon1.Tabs(TabName).Panels(PanelName)
                        RibbonComboBox = .Items("ComboBox")
                        RibbonButtonList = RibbonComboBox.DropDownItems("ButtonList")
                        RibbonButton = RibbonButtonList.Buttons(ButtonName)
                        CurrentBridgeVariation = RibbonButton.Text
                        RibbonComboBox.TextBoxText = CurrentBridgeVariation
                    End With
                End If

            ElseIf StrComp(PanelName, "Substructure", CompareMethod.Text) = 0 Then
                ' Substructure has five types, each paired with a combo prefix of the same stem
                ' plus ComboBoxButton, for example BridgeBents with BridgeBentsComboBoxButton.
                If StrComp(ButtonName, "BridgeBearings", CompareMethod.Text) = 0 Or StrComp(ButtonName, "BridgeRestrainers", CompareMethod.Text) = 0 Or StrComp(ButtonName, "BridgeFoundationSprings", CompareMethod.Text) = 0 Or StrComp(ButtonName, "BridgeAbutments", CompareMethod.Text) = 0 Or StrComp(ButtonName, "BridgeBents", CompareMethod.Text) = 0 Then

                    ' Stored before the refresh, matching the other type branches.
                    CurrentSubstructureType = ButtonName
                    'Set the top combo box button
                    SetBridgeRibbonComponents(xApplication.PresentWindow)
                    'Check or Uncheck button
                    RibbonButton = TryCast(Ribbon1.Tabs(TabName).Panels(PanelName).Items("Item"), ZENLELIXRibbon.RibbonButton)
                    ' Same clear-then-check pattern over the "Item" dropdown, so only the clicked
                    ' substructure type ends up checked.
                    If RibbonButton IsNot Nothing Then
                        For i = 0 To RibbonButton.DropDownItems.Count - 1
                            RibbonButton.DropDownItems(i).Checked = False
                        Next
                        RibbonButton.DropDownItems(ButtonName).Checked = True
                    End If

                ElseIf InStr(ButtonName, "BridgeBearingsComboBoxButton", CompareMethod.Text) = 1 Then
                    ' Picked bearing: its text goes into CurrentBridgeBearing and the combo box.
                    With Ribbon1.Tabs(TabName).Panels(PanelName)
                        RibbonComboBox = .Items("ComboBox")
                        RibbonButtonList = RibbonComboBox.DropDownItems("ButtonList")
                        RibbonButton = RibbonButtonList.Buttons(ButtonName)
                        CurrentBridgeBearing = RibbonButton.Text
                        RibbonComboBox.TextBoxText = CurrentBridgeBearing
                    End With
                ElseIf InStr(ButtonName, "BridgeRestrainersComboBoxButton", CompareMethod.Text) = 1 Then
                    With Ribbon1.Tabs(TabName).Panels(PanelName)
                        RibbonComboBox = .Items("ComboBox")
                        RibbonButtonList = RibbonComboBox.DropDownItems("ButtonList")
                        RibbonButton = RibbonButtonList.Buttons(ButtonName)
                        CurrentBridgeRestrainer = RibbonButton.Text
                        RibbonComboBox.TextBoxText = CurrentBridgeRestrainer
                    End With
                ElseIf InStr(ButtonName, "BridgeFoundationSpringsComboBoxButton", CompareMethod.Text) = 1 Then
                    With Ribbon1.Tabs(TabName).Panels(PanelName)
                        RibbonComboBox = .Items("ComboBox")
                        RibbonButtonList = RibbonComboBox.DropDownItems("ButtonList")
                        RibbonButton = RibbonButtonList.Buttons(ButtonName)
                        CurrentBridgeFoundationSpring = RibbonButton.Text
                        RibbonComboBox.TextBoxText = CurrentBridgeFoundationSpring
                    End With
                ElseIf InStr(ButtonName, "BridgeAbutmentsComboBoxButton", CompareMethod.Text) = 1 Then
                    With Ribbon1.Tabs(TabName).Panels(PanelName)
                        RibbonComboBox = .Items("ComboBox")
                        RibbonButtonList = RibbonComboBox.DropDownItems("ButtonList")
                        RibbonButton = RibbonButtonList.Buttons(ButtonName)
                        CurrentBridgeAbutment = RibbonButton.Text
                        RibbonComboBox.TextBoxText = CurrentBridgeAbutment
                    End With
                ElseIf InStr(ButtonName, "BridgeBentsComboBoxButton", CompareMethod.Text) = 1 Then
                    ' Last substructure branch. A substructure button matching none of the five
                    ' prefixes leaves every field unchanged.
                    With Ribbon1.Tabs(TabName).Panels(PanelName)
                        RibbonComboBox = .Items("ComboBox")
                        RibbonButtonList = RibbonComboBox.DropDownItems("ButtonList")
                        RibbonButton = RibbonButtonList.Buttons(ButtonName)
                        CurrentBridgeBent = RibbonButton.Text
                        RibbonComboBox.TextBoxText = CurrentBridgeBent
                    End With
                End If
            End If
    End Sub
    ''' <summary>
    ''' Handles clicks in the Vehicles, Functions and Loads panels with the same two-kind scheme as
    ''' the components handler. It differs in two ways: it refreshes through SetBridgeRibbonLoads,
    ''' and it reads each combo box's button list by position 0 instead of by key.
    ''' </summary>
    Private Sub BridgeCheckDoSomethingLoads(ByVal TabName As String, ByVal PanelName As String, ByVal ButtonName As String)

        Dim RibbonPanel As ZENLELIXRibbon.RibbonPanel
        Dim RibbonButtonList As ZENLELIXRibbon.RibbonButtonList
        Dim RibbonComboBox As ZENLELIXRibbon.RibbonComboBox
        Dim RibbonButton As ZENLELIXRibbon.RibbonButton
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim ModelIsUnlocked As Boolean
        ModelIsUnlocked = False
        Try
            ' Same guarded unlock query as the components handler. A failure leaves
            ' ModelIsUnlocked False.
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetModelIsUnlocked", ModelIsUnlocked)
        Catch ex As Exception
            If Not xApplication.ProgramForRelease Then
                PgmMsgBox(ex)
            End If
        End Try

        ' The panel and one of its type buttons share the name "Vehicles". PanelName and
        ' ButtonName are tested separately, so this causes no ambiguity.
        If StrComp(PanelName, "Vehicles", CompareMethod.Text) = 0 Then

            ' Two vehicle types. A combo button such as "VehiclesComboBoxButton2" never equals
            ' "Vehicles", so it skips this test and reaches the prefix branches.
            If StrComp(ButtonName, "Vehicles", CompareMethod.Text) = 0 Or StrComp(ButtonName, "VehicleClasses", CompareMethod.Text) = 0 Then

                ' Recorded before SetBridgeRibbonLoads runs, so anything the refresh reads from
                ' CurrentVehicleType already sees the new choice.
                CurrentVehicleType = ButtonName
                'Set the top combo box button
                SetBridgeRibbonLoads(xApplication.PresentWindow)

                'Check or Uncheck button
                RibbonButton = TryCast(Ribbon1.Tabs(TabName).Panels(PanelName).Items("Type"), ZENLELIXRibbon.RibbonButton)

                ' Clears all entries of the Type dropdown, then checks only the clicked one. This
                ' step is skipped when the Type item is not a RibbonButton.
                If RibbonButton IsNot Nothing Then
                    For i = 0 To RibbonButton.DropDownItems.Count - 1
                        RibbonButton.DropDownItems(i).Checked = False
                    Next
                    RibbonButton.DropDownItems(ButtonName).Checked = True
                End If

            ElseIf InStr(ButtonName, "VehiclesComboBoxButton", CompareMethod.Text) = 1 Then
                With Ribbon1.Tabs(TabName).Panels(PanelName)
                    RibbonComboBox = .Items("ComboBox")
                    ' Index 0 takes the combo box's first dropdown item as its button list. The
                    ' implicit conversion to RibbonButtonList needs that item to be of that type.
                    RibbonButtonList = RibbonComboBox.DropDownItems(0)
                    RibbonButton = RibbonButtonList.Buttons(ButtonName)
                    ' Keeps the display text of the picked vehicle, which is mirrored into the
                    ' combo box on the next line.
                    CurrentVehicle = RibbonButton.Text
                    RibbonComboBox.TextBoxText = CurrentVehicle
                End With
            ElseIf InStr(ButtonName, "VehicleClassesComboBoxButton", CompareMethod.Text) = 1 Then
                With Ribbon1.Tabs(TabName).Panels(PanelName)
                    RibbonComboBox = .Items("ComboBox")
                    RibbonButtonList = RibbonComboBox.DropDownItems(0)
                    RibbonButton = RibbonButtonList.Buttons(ButtonName)
                    CurrentVehicleClass = RibbonButton.Text
                    RibbonComboBox.TextBoxText = CurrentVehicleClass
                End With
            End If

        ElseIf StrComp(PanelName, "Functions", CompareMethod.Text) = 0 Then
            ' Function types are response spectrum and time history. Each keeps its own selection
            ' field (CurrentFunctionRS, CurrentFunctionTH), so switching type does not overwrite
            ' the other type's pick.
            If StrComp(ButtonName, "ResponseSpectrum", CompareMethod.Text) = 0 Or StrComp(ButtonName, "TimeHistory", CompareMethod.Text) = 0 Then

                ' Stored before the loads ribbon refresh, as in the Vehicles branch.
                CurrentFunctionType = ButtonName
                'Set the top combo box button
                SetBridgeRibbonLoads(xApplication.PresentWindow)

                'Check or Uncheck button
                RibbonButton = TryCast(Ribbon1.Tabs(TabName).Panels(PanelName).Items("Type"), ZENLELIXRibbon.RibbonButton)

                ' Clear-then-check over the Type dropdown, here counted with j.
                If RibbonButton IsNot Nothing Then
                    For j = 0 To RibbonButton.DropDownItems.Count - 1
                        RibbonButton.DropDownItems(j).Checked = False
                    Next
                    RibbonButton.DropDownItems(ButtonName).Checked = True
                End If

            ElseIf InStr(ButtonName, "ResponseSpectrumComboBoxButton", CompareMethod.Text) = 1 Then
                ' Picked response spectrum function: its text goes into CurrentFunctionRS and the
                ' combo box.
                With Ribbon1.Tabs(TabName).Panels(PanelName)
                    RibbonComboBox = .Items("ComboBox")
                    RibbonButtonList = RibbonComboBox.DropDownItems(0)
                    RibbonButton = RibbonButtonList.Buttons(ButtonName)
                    CurrentFunctionRS = RibbonButton.Text
                    RibbonComboBox.TextBoxText = CurrentFunctionRS
                End With
            ElseIf InStr(ButtonName, "TimeHistoryComboBoxButton", CompareMethod.Text) = 1 Then
                ' Picked time history function, handled like the response spectrum branch.
                With Ribbon1.Tabs(TabName).Panels(PanelName)
                    RibbonComboBox = .Items("ComboBox")
                    RibbonButtonList = RibbonComboBox.DropDownItems(0)
                    RibbonButton = RibbonButtonList.Buttons(ButtonName)
                    CurrentFunctionTH = RibbonButton.Text
                    RibbonComboBox.TextBoxText = CurrentFunctionTH
                End With
            End If

        ElseIf StrComp(PanelName, "Loads", CompareMethod.Text) = 0 Then

            ' Four load definition types. Their combo prefixes do not simply append
            ' ComboBoxButton: PointLoad pairs with BridgePointLoadComboBoxButton, and
            ' TemperatureGradient with BridgeTempGradLoadComboBoxButton.
            If StrComp(ButtonName, "PointLoad", CompareMethod.Text) = 0 Or StrComp(ButtonName, "LineLoad", CompareMethod.Text) = 0 Or StrComp(ButtonName, "AreaLoad", CompareMethod.Text) = 0 Or StrComp(ButtonName, "TemperatureGradient", CompareMethod.Text) = 0 Then

                ' Stored before the loads ribbon refresh, as in the other panels.
                CurrentLoadDefinitionType = ButtonName
                'Set the top combo box button
                SetBridgeRibbonLoads(xApplication.PresentWindow)

                'Check or Uncheck button
                RibbonButton = TryCast(Ribbon1.Tabs(TabName).Panels(PanelName).Items("Type"), ZENLELIXRibbon.RibbonButton)

                If RibbonButton IsNot Nothing Then
                    For k = 0 To RibbonButton.DropDownItems.Count - 1
                        RibbonButton.DropDownItems(k).Checked = False
                    Next
                    ' Checks only the entry keyed by the clicked type name.
                    RibbonButton.DropDownItems(ButtonName).Checked = True
                End If

            ElseIf InStr(ButtonName, "BridgePointLoadComboBoxButton", CompareMethod.Text) = 1 Then
                ' Picked point-load definition: its text goes into both
                ' CurrentBridgePointLoadDefinition and the combo box.
                With Ribbon1.Tabs(TabName).Panels(PanelName)
                    RibbonComboBox = .Items("ComboBox")
                    RibbonButtonList = RibbonComboBox.DropDownItems(0)
                    RibbonButton = RibbonButtonList.Buttons(ButtonName)
                    CurrentBridgePointLoadDefinition = RibbonButton.Text
                    RibbonComboBox.TextBoxText = CurrentBridgePointLoadDefinition
                End With
            ElseIf InStr(ButtonName, "BridgeLineLoadComboBoxButton", CompareMethod.Text) = 1 Then
                ' Same pattern for line-load definitions, using the first dropdown item as the
                ' button list.
                With Ribbon1.Tabs(TabName).Panels(PanelName)
                    RibbonComboBox = .Items("ComboBox")
                    RibbonButtonList = RibbonComboBox.DropDownItems(0)
                    RibbonButton = RibbonButtonList.Buttons(ButtonName)
                    CurrentBridgeLineLoadDefinition = RibbonButton.Text
                    RibbonComboBox.TextBoxText = CurrentBridgeLineLoadDefinition
                End With
            ElseIf InStr(ButtonName, "BridgeAreaLoadComboBoxButton", CompareMethod.Text) = 1 Then
                ' Same pattern for area-load definitions.
                With Ribbon1.Tabs(TabName).Panels(PanelName)
                    RibbonComboBox = .Items("ComboBox")
                    RibbonButtonList = RibbonComboBox.DropDownItems(0)
                    RibbonButton = RibbonButtonList.Buttons(ButtonName)
                    CurrentBridgeAreaLoadDefinition = RibbonButton.Text
                    RibbonComboBox.TextBoxText = CurrentBridgeAreaLoadDefinition
                End With
            ElseIf InStr(ButtonName, "BridgeTempGradLoadComboBoxButton", CompareMethod.Text) = 1 Then
                ' Temperature-gradient branch. A Loads button with none of these prefixes leaves
                ' every field unchanged.
                With Ribbon1.Tabs(TabName).Panels(PanelName)
                    RibbonComboBox = .Items("ComboBox")
                    RibbonButtonList = RibbonComboBox.DropDownItems(0)
                    RibbonButton = RibbonButtonList.Buttons(ButtonName)
                    CurrentBridgeTempGradLoadDefinition = RibbonButton.Text
                    RibbonComboBox.TextBoxText = CurrentBridgeTempGradLoadDefinition
                End With
            End If
        End If
    End Sub
    ''' <summary>
    ''' Handles the BridgeObjects panel, which has no type switch. Only combo-box picks are acted
    ''' on, and any other button or panel falls through with no change after the unlock query.
    ''' </summary>
    Private Sub BridgeCheckDoSomethingBridge(ByVal TabName As String, ByVal PanelName As String, ByVal ButtonName As String)

        Dim RibbonPanel As ZENLELIXRibbon.RibbonPanel
        Dim RibbonButtonList As ZENLELIXRibbon.RibbonButtonList
        Dim RibbonComboBox As ZENLELIXRibbon.RibbonComboBox
        Dim RibbonButton As ZENLELIXRibbon.RibbonButton

        Dim ModelIsUnlocked As Boolean
        ModelIsUnlocked = False
        Try
            ' Guarded unlock query, the same as in the two handlers above.
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetModelIsUnlocked", ModelIsUnlocked)
        Catch ex As Exception
            If Not xApplication.ProgramForRelease Then
                PgmMsgBox(ex)
            End If
        End Try

        If StrComp(PanelName, "BridgeObjects", CompareMethod.Text) = 0 Then
            ' Prefix test: "BridgeObjectsComboBoxButton1" returns 1 and proceeds, while a name
            ' containing the prefix further along returns a larger value and is ignored.
            If InStr(ButtonName, "BridgeObjectsComboBoxButton", CompareMethod.Text) = 1 Then
                With Ribbon1.Tabs(TabName).Panels(PanelName)
                    RibbonComboBox = .Items("ComboBox")
                    ' Takes the combo box's first dropdown item as its button list, as in the
                    ' loads handler.
                    RibbonButtonList = RibbonComboBox.DropDownItems(0)
                    RibbonButton = RibbonButtonList.Buttons(ButtonName)
                    ' Stores the display text of the chosen bridge object and echoes it into the
                    ' combo box, so both stay equal.
                    CurrentBridgeObject = RibbonButton.Text
                    RibbonComboBox.TextBoxText = CurrentBridgeObject
                End With
            End If
        End If

    End Sub

End Class
