' Builds the contents of three bridge ribbon tabs (layout, components and loads) by filling a
' caller-supplied RibbonTab with panels. Each shared function follows one recipe for every panel:
' create the panel; give it a translated caption, tooltips, a literal Name and AltKey, and an
' image; optionally add a type drop-down through AddGeneralDropDownButton, fed by parallel 1-based
' arrays; add the add/copy/modify/delete controls through AddEditingDataToPanel; then append the
' panel to the tab. Panels appear in the tab in the order they are appended. The functions share
' no state, working only on their own locals and the tab passed in, and each one ends by returning
' True.
Partial Public Class xMDIBridge

#Region "Load Ribbon"

    ''' <summary>
    ''' Adds two panels, Layout Line (a Preferences button followed by the editing controls) and
    ''' Lanes (editing controls only). The result is always True. An exception raised by translation
    ''' or resource lookup propagates to the caller rather than turning into False.
    ''' </summary>
    Private Shared Function LoadTabLayout(ByVal tab As ZENLELIXRibbon.RibbonTab) As Boolean

        Dim panelButton As ZENLELIXRibbon.RibbonButton
        Dim editingAltKey2 As String
        Dim editingAltKey1 As String
        Dim panel As ZENLELIXRibbon.RibbonPanel

        ' Upper bound 7 gives eight slots. Only slots 1 to 6 are written below, and the same array
        ' serves both panels, with each panel overwriting those six slots before
        ' AddEditingDataToPanel reads them. Slots 0 and 7 are never assigned and stay Nothing.
        Dim editingToolTip(7) As String


        ' Ribbon Bridge Layout Tab

        ' Layout Line Panel
        panel = New ZENLELIXRibbon.RibbonPanel()
        ' Captions and tooltips pass through GetTranslation with the Ribbon context so they follow
        ' the interface language. Name and AltKey are literals and stay identical in every
        ' language.
        panel.Text = xForm.GetTranslation("Layout Line", "Ribbon")
        panel.Name = "LayoutLine"
        ' Every panel key in this file is two letters starting with E, while the buttons and
        ' drop-down items inside the panels use single letters.
        panel.AltKey = "EL"
        panel.ButtonMoreToolTipTitle = xForm.GetTranslation("Layout Lines", "Ribbon")
        panel.ButtonMoreToolTip = xForm.GetTranslation("Show the Define Layout Lines form.", "Ribbon")
        panel.Image = My.Resources.miBridgeLayoutLine32

        ' LayoutLine button Preferences
        panelButton = New ZENLELIXRibbon.RibbonButton()
        ' Medium minimum size with the Normal style gives a plain push button whose size the
        ' ribbon can reduce no further than medium.
        panelButton.MinSizeMode = ZENLELIXRibbon.RibbonElementSizeMode.Medium
        panelButton.Text = xForm.GetTranslation("Preferences", "Ribbon")
        panelButton.Name = "Preferences"
        panelButton.AltKey = "P"
        panelButton.Image = My.Resources.miBridgeLayoutLinePreferences32
        panelButton.ToolTip = xForm.GetTranslation("Modify/show layout line preferences.", "Ribbon")
        panelButton.Style = ZENLELIXRibbon.RibbonButtonStyle.Normal
        panel.Items.Add(panelButton)

        ' Bridge Layout Line panel
        editingToolTip(1) = xForm.GetTranslation("Add a new layout line.", "Ribbon")
        editingToolTip(2) = xForm.GetTranslation("Copy the specified layout line.", "Ribbon")
        editingToolTip(3) = xForm.GetTranslation("Modify/show the specified layout line.", "Ribbon")
        editingToolTip(4) = xForm.GetTranslation("Delete the specified layout line.", "Ribbon")
        editingToolTip(5) = xForm.GetTranslation("Current Layout Line", "Ribbon")
        editingToolTip(6) = xForm.GetTranslation("The Copy, Modify and Delete commands are applied to the layout line specified here.", "Ribbon")
        ' AddEditingDataToPanel takes the two single-letter keys together with the item image.
        ' Each panel chooses its own pair, here L and y.
        editingAltKey1 = "L"
        editingAltKey2 = "y"
        AddEditingDataToPanel(panel, editingToolTip, editingAltKey1, editingAltKey2, My.Resources.miItemBridgeLayoutLine)

        ' Appending now makes Layout Line the first panel of the tab. The local variable is
        ' reassigned right after, leaving the tab as the only holder of this panel.
        tab.Panels.Add(panel)


        ' "Lanes" Panel
        panel = New ZENLELIXRibbon.RibbonPanel()
        panel.Text = xForm.GetTranslation("Lanes", "Ribbon")
        panel.Name = "Lanes"
        panel.AltKey = "En"
        panel.ButtonMoreToolTipTitle = xForm.GetTranslation("Lanes", "Ribbon")
        panel.ButtonMoreToolTip = xForm.GetTranslation("Show the Define Lanes form.", "Ribbon")
        panel.Image = My.Resources.miBridgeLanes32

        ' Lanes
        editingToolTip(1) = xForm.GetTranslation("Add a new lane.", "Ribbon")
        editingToolTip(2) = xForm.GetTranslation("Copy the specified lane.", "Ribbon")
        editingToolTip(3) = xForm.GetTranslation("Modify/show the specified lane.", "Ribbon")
        editingToolTip(4) = xForm.GetTranslation("Delete the specified lane.", "Ribbon")
        editingToolTip(5) = xForm.GetTranslation("Current Lane", "Ribbon")
        editingToolTip(6) = xForm.GetTranslation("The Copy, Modify and Delete commands are applied to the lane specified here.", "Ribbon")
        editingAltKey1 = "N"
        editingAltKey2 = "A"
        AddEditingDataToPanel(panel, editingToolTip, editingAltKey1, editingAltKey2, My.Resources.miItemBridgeLanes)
        tab.Panels.Add(panel)

        ' Assigning to the function name sets the return value. No path in the function assigns
        ' False.
        LoadTabLayout = True
    End Function

    ''' <summary>
    ''' Adds the Properties, Superstructure and Substructure panels. Each has a type drop-down that
    ''' chooses which kind of item the panel lists, followed by the editing controls. The drop-down
    ''' arrays are declared once for the first panel and resized with ReDim for each later one.
    ''' </summary>
    Private Shared Function LoadTabComponents(ByVal tab As ZENLELIXRibbon.RibbonTab) As Boolean

        Dim editingAltKey2 As String
        Dim editingAltKey1 As String
        Dim nTypes As Integer
        Dim panel As ZENLELIXRibbon.RibbonPanel
        Dim editingToolTip(7) As String

        ' Ribbon Bridge Components Tab

        ' Bridge Properties Panel

        panel = New ZENLELIXRibbon.RibbonPanel()
        panel.Text = xForm.GetTranslation("Properties", "Ribbon")
        panel.Name = "Properties"
        panel.AltKey = "EP"
        panel.ButtonMoreToolTipTitle = xForm.GetTranslation("Properties", "Ribbon")
        panel.ButtonMoreToolTip = xForm.GetTranslation("Show the Define Property form.", "Ribbon")
        panel.Image = My.Resources.miProperties32

        ' typeText and typeLabel are translated from the same string but passed to
        ' AddGeneralDropDownButton as separate arguments.
        Dim typeText As String = xForm.GetTranslation("Type", "Ribbon")
        Dim typeName As String = "Type"
        Dim typeAltKey As String = "P"
        Dim typeLabel As String = xForm.GetTranslation("Type", "Ribbon")
        Dim typeToolTip As String = xForm.GetTranslation("Click this button to select the property type to show in the panel or to edit rebar sizes.", "Ribbon")
        ' The drop-down's own 32x32 picture is composed from four of the 16x16 item icons. The
        ' link and rebar icons used by entries 7 and 9 are not part of it.
        Dim typeImage As Image = CombineFour16x16ImagesFor32x32DropDownButton(My.Resources.miMaterial16, My.Resources.miFrameSectionProperty16, My.Resources.miTendonProperty16, My.Resources.miCableProperty16)
        ' nTypes is the upper bound of every array below, so nTypes = 9 gives ten slots per array.
        ' Index 0 is never filled and entries run from 1 to 9. The same value is passed to
        ' AddGeneralDropDownButton as the number of entries.
        nTypes = 9
        ' The seven arrays run in parallel: slot i of each describes the same drop-down entry.
        ' According to the comments below, a True in isChecked marks a separator slot, and such a
        ' slot leaves text, name, key, tooltip and image as Nothing.
        Dim isChecked(nTypes) As Boolean
        Dim itemText(nTypes) As String
        Dim itemName(nTypes) As String
        Dim itemAltKey(nTypes) As String
        ' itemCommand is never assigned anywhere in this file, so every entry reaches
        ' AddGeneralDropDownButton as Nothing.
        Dim itemCommand(nTypes) As String
        Dim itemToolTip(nTypes) As String
        Dim itemImage(nTypes) As Image

        isChecked(1) = False
        itemText(1) = xForm.GetTranslation("Material Properties", "Ribbon")
        itemName(1) = "MaterialProperties"
        itemAltKey(1) = "M"
        itemToolTip(1) = xForm.GetTranslation("Show material properties in the panel.", "Ribbon")
        itemImage(1) = My.Resources.miMaterial16

        ' Worked layout for nTypes = 9: 1 material, 2 separator, 3 frame, 4 cable, 5 tendon, 6
        ' separator, 7 link, 8 separator, 9 rebar sizes. That gives six selectable entries in four
        ' groups.
        isChecked(2) = True     ' this item has a separator in front of it

        isChecked(3) = False
        itemText(3) = xForm.GetTranslation("Frame Properties", "Ribbon")
        itemName(3) = "FrameProperties"
        itemAltKey(3) = "F"
        itemToolTip(3) = xForm.GetTranslation("Show frame section properties in the panel.", "Ribbon")
        itemImage(3) = My.Resources.miFrameSectionProperty16

        isChecked(4) = False
        itemText(4) = xForm.GetTranslation("Cable Properties", "Ribbon")
        itemName(4) = "CableProperties"
        itemAltKey(4) = "C"
        itemToolTip(4) = xForm.GetTranslation("Show cable properties in the panel.", "Ribbon")
        itemImage(4) = My.Resources.miCableProperty16

        isChecked(5) = False
        itemText(5) = xForm.GetTranslation("Tendon Properties", "Ribbon")
        itemName(5) = "TendonProperties"
        itemAltKey(5) = "T"
        itemToolTip(5) = xForm.GetTranslation("Show tendon properties in the panel.", "Ribbon")
        itemImage(5) = My.Resources.miTendonProperty16

        isChecked(6) = True     ' this item has a separator in front of it

        isChecked(7) = False
        itemText(7) = xForm.GetTranslation("Link Properties", "Ribbon")
        ' The Name differs from the caption wording. It is kept exactly as written because it is
        ' the fixed identifier for this entry.
        itemName(7) = "NLLinkProperties"
        itemAltKey(7) = "L"
        itemToolTip(7) = xForm.GetTranslation("Show link properties in the panel.", "Ribbon")
        itemImage(7) = My.Resources.miLinkProperty16

        isChecked(8) = True     ' this item has a separator in front of it

        isChecked(9) = False
        ' Unlike the entries above, this one's tooltip describes opening a form rather than
        ' changing what the panel lists.
        itemText(9) = xForm.GetTranslation("Rebar Sizes", "Ribbon")
        itemName(9) = "RebarSizes"
        itemAltKey(9) = "R"
        itemToolTip(9) = xForm.GetTranslation("Show Reinforcing Bar Sizes form.", "Ribbon")
        itemImage(9) = My.Resources.miRebarSizes16

        ' The final argument is False for every drop-down built in this file.
        AddGeneralDropDownButton(panel, typeText, typeName, typeAltKey, _
            typeLabel, typeToolTip, typeImage, nTypes, _
            isChecked, itemText, itemName, itemAltKey, itemCommand, _
            itemToolTip, itemImage, False)

        editingToolTip(1) = xForm.GetTranslation("Add new property.", "Ribbon")
        editingToolTip(2) = xForm.GetTranslation("Copy specified property.", "Ribbon")
        editingToolTip(3) = xForm.GetTranslation("Modify/show specified property.", "Ribbon")
        editingToolTip(4) = xForm.GetTranslation("Delete specified property.", "Ribbon")
        editingToolTip(5) = xForm.GetTranslation("Current Property", "Ribbon")
        editingToolTip(6) = xForm.GetTranslation("The Copy, Modify and Delete commands are applied to the property specified here.", "Ribbon")
        editingAltKey1 = "O"
        editingAltKey2 = "I"
        ' The editing controls here use the material item image. The Superstructure, Substructure
        ' and Vehicles panels pass the same image.
        AddEditingDataToPanel(panel, editingToolTip, editingAltKey1, editingAltKey2, My.Resources.miItemMaterial)
        tab.Panels.Add(panel)

        ' Bridge Superstructure Panel
        panel = New ZENLELIXRibbon.RibbonPanel()
        panel.Text = xForm.GetTranslation("Superstructure", "Ribbon")
        panel.Name = "Superstructure"
        panel.AltKey = "ES"
        panel.ButtonMoreToolTipTitle = xForm.GetTranslation("Superstructure", "Ribbon")
        panel.ButtonMoreToolTip = xForm.GetTranslation("Show the Define Superstructure form.", "Ribbon")
        panel.Image = My.Resources.miBridgeSuperstructure32

        ' The type variables declared for the Properties panel are reassigned rather than
        ' redeclared, since Dim of the same name again in this scope would not compile.
        typeText = xForm.GetTranslation("Item", "Ribbon")
        typeName = "Item"
        typeAltKey = "S"
        typeLabel = xForm.GetTranslation("Item", "Ribbon")
        typeToolTip = xForm.GetTranslation("Click this button to select the bridge superstructure item to show in the panel.", "Ribbon")
        typeImage = CombineThree16x16ImagesFor32x32DropDownButton(My.Resources.miBridgeDeckSection16, My.Resources.miBridgeDiaphragm16, My.Resources.miBridgeParametricVariation16)
        nTypes = 3
        ' ReDim without Preserve allocates fresh arrays with upper bound 3, so every slot starts
        ' as False or Nothing and nothing from the nine Properties entries survives. All seven
        ' arrays must be resized together, or a longer stale array would be passed next to shorter
        ' ones.
        ReDim isChecked(nTypes)
        ReDim itemText(nTypes)
        ReDim itemName(nTypes)
        ReDim itemAltKey(nTypes)
        ReDim itemCommand(nTypes)
        ReDim itemToolTip(nTypes)
        ReDim itemImage(nTypes)

        ' This list has no separators, so slots 1 to 3 are three consecutive selectable entries.
        isChecked(1) = False
        itemText(1) = xForm.GetTranslation("Deck Sections", "Ribbon")
        itemName(1) = "BridgeSections"
        itemAltKey(1) = "S"
        itemToolTip(1) = xForm.GetTranslation("Show deck section properties in the panel.", "Ribbon")
        itemImage(1) = My.Resources.miBridgeDeckSection16

        isChecked(2) = False
        itemText(2) = xForm.GetTranslation("Diaphragms", "Ribbon")
        itemName(2) = "BridgeDiaphragms"
        itemAltKey(2) = "D"
        itemToolTip(2) = xForm.GetTranslation("Show diaphragm properties in the panel.", "Ribbon")
        itemImage(2) = My.Resources.miBridgeDiaphragm16

        isChecked(3) = False
        itemText(3) = xForm.GetTranslation("Parametric Variations", "Ribbon")
        itemName(3) = "BridgeVariations"
        itemAltKey(3) = "V"
        itemToolTip(3) = xForm.GetTranslation("Show parametric variations in the panel.", "Ribbon")
        itemImage(3) = My.Resources.miBridgeParametricVariation16

        AddGeneralDropDownButton(panel, typeText, typeName, typeAltKey, _
            typeLabel, typeToolTip, typeImage, nTypes, _
            isChecked, itemText, itemName, itemAltKey, itemCommand, _
            itemToolTip, itemImage, False)

        editingToolTip(1) = xForm.GetTranslation("Add new superstructure item.", "Ribbon")
        editingToolTip(2) = xForm.GetTranslation("Copy specified superstructure item.", "Ribbon")
        editingToolTip(3) = xForm.GetTranslation("Modify/show specified superstructure item.", "Ribbon")
        editingToolTip(4) = xForm.GetTranslation("Delete specified superstructure item.", "Ribbon")
        editingToolTip(5) = xForm.GetTranslation("Current Superstructure Item", "Ribbon")
        editingToolTip(6) = xForm.GetTranslation("The Copy, Modify and Delete commands are applied to the superstructure item specified here.", "Ribbon")
        editingAltKey1 = "U"
        editingAltKey2 = "T"
        AddEditingDataToPanel(panel, editingToolTip, editingAltKey1, editingAltKey2, My.Resources.miItemMaterial)
        tab.Panels.Add(panel)

        ' Bridge Substructure Panel
        panel = New ZENLELIXRibbon.RibbonPanel()
        panel.Text = xForm.GetTranslation("Substructure", "Ribbon")
        panel.Name = "Substructure"
        panel.AltKey = "EB"
        panel.ButtonMoreToolTipTitle = xForm.GetTranslation("Substructure", "Ribbon")
        panel.ButtonMoreToolTip = xForm.GetTranslation("Show the Define Substructure form.", "Ribbon")
        panel.Image = My.Resources.miBridgeSubstructure32

        typeText = xForm.GetTranslation("Item", "Ribbon")
        typeName = "Item"
        typeAltKey = "B"
        typeLabel = xForm.GetTranslation("Item", "Ribbon")
        typeToolTip = xForm.GetTranslation("Click this button to select the bridge substructure item to show in the panel.", "Ribbon")
        ' The composite picture shows bearing, restrainer, foundation spring and bent icons. The
        ' abutment icon of entry 4 is not included, since only four images fit.
        typeImage = CombineFour16x16ImagesFor32x32DropDownButton(My.Resources.miBridgeBearing16, My.Resources.miBridgeRestrainer16, My.Resources.miBridgeFoundationSpring16, My.Resources.miBridgeBent16)
        ' nTypes = 5 gives six slots per array: five selectable entries in slots 1 to 5 and an
        ' unused slot 0, with no separators.
        nTypes = 5
        ReDim isChecked(nTypes)
        ReDim itemText(nTypes)
        ReDim itemName(nTypes)
        ReDim itemAltKey(nTypes)
        ReDim itemCommand(nTypes)
        ReDim itemToolTip(nTypes)
        ReDim itemImage(nTypes)

        isChecked(1) = False
        itemText(1) = xForm.GetTranslation("Bearings", "Ribbon")
        itemName(1) = "BridgeBearings"
        itemAltKey(1) = "B"
        itemToolTip(1) = xForm.GetTranslation("Show bearing properties in the panel.", "Ribbon")
        itemImage(1) = My.Resources.miBridgeBearing16

        isChecked(2) = False
        itemText(2) = xForm.GetTranslation("Restrainers", "Ribbon")
        itemName(2) = "BridgeRestrainers"
        itemAltKey(2) = "R"
        itemToolTip(2) = xForm.GetTranslation("Show restrainer properties in the panel.", "Ribbon")
        itemImage(2) = My.Resources.miBridgeRestrainer16

        isChecked(3) = False
        itemText(3) = xForm.GetTranslation("Foundation Springs", "Ribbon")
        itemName(3) = "BridgeFoundationSprings"
        itemAltKey(3) = "F"
        itemToolTip(3) = xForm.GetTranslation("Show foundation spring properties in the panel.", "Ribbon")
        itemImage(3) = My.Resources.miBridgeFoundationSpring16

        isChecked(4) = False
        itemText(4) = xForm.GetTranslation("Abutments", "Ribbon")
        itemName(4) = "BridgeAbutments"
        itemAltKey(4) = "A"
        itemToolTip(4) = xForm.GetTranslation("Show abutment properties in the panel.", "Ribbon")
        itemImage(4) = My.Resources.miBridgeAbutment16

        isChecked(5) = False
        itemText(5) = xForm.GetTranslation("Bents", "Ribbon")
        itemName(5) = "BridgeBents"
        ' The key B already belongs to Bearings in this list, so Bents uses N.
        itemAltKey(5) = "N"
        itemToolTip(5) = xForm.GetTranslation("Show bent properties in the panel.", "Ribbon")
        itemImage(5) = My.Resources.miBridgeBent16

        AddGeneralDropDownButton(panel, typeText, typeName, typeAltKey, _
            typeLabel, typeToolTip, typeImage, nTypes, _
            isChecked, itemText, itemName, itemAltKey, itemCommand, _
            itemToolTip, itemImage, False)

        editingToolTip(1) = xForm.GetTranslation("Add new substructure item.", "Ribbon")
        editingToolTip(2) = xForm.GetTranslation("Copy specified substructure item.", "Ribbon")
        editingToolTip(3) = xForm.GetTranslation("Modify/show specified substructure item.", "Ribbon")
        editingToolTip(4) = xForm.GetTranslation("Delete specified substructure item.", "Ribbon")
        editingToolTip(5) = xForm.GetTranslation("Current Substructure Item", "Ribbon")
        editingToolTip(6) = xForm.GetTranslation("The Copy, Modify and Delete commands are applied to the substructure item specified here.", "Ribbon")
        ' Each panel in this function gets a different editing key pair: O/I, U/T and here R/C.
        editingAltKey1 = "R"
        editingAltKey2 = "C"
        AddEditingDataToPanel(panel, editingToolTip, editingAltKey1, editingAltKey2, My.Resources.miItemMaterial)
        tab.Panels.Add(panel)

        LoadTabComponents = True
    End Function

    ''' <summary>
    ''' Adds four panels: Vehicles, Load Patterns, Functions and Loads. Load Patterns holds a single
    ''' button and has neither a drop-down nor editing controls, while the other three follow the
    ''' drop-down plus editing pattern. Like the other loaders, it returns True once every panel has
    ''' been added.
    ''' </summary>
    Private Shared Function LoadTabLoads(ByVal tab As ZENLELIXRibbon.RibbonTab) As Boolean

        Dim panelButton As ZENLELIXRibbon.RibbonButton
        Dim editingAltKey2 As String
        Dim editingAltKey1 As String
        Dim nTypes As Integer
        Dim panel As ZENLELIXRibbon.RibbonPanel
        Dim editingToolTip(7) As String


        ' Ribbon Bridge Loads Tab

        ' Bridge Vehicles Panel
        panel = New ZENLELIXRibbon.RibbonPanel()
        panel.Text = xForm.GetTranslation("Vehicles", "Ribbon")
        panel.Name = "Vehicles"
        panel.AltKey = "EV"
        panel.ButtonMoreToolTipTitle = xForm.GetTranslation("Vehicles", "Ribbon")
        panel.ButtonMoreToolTip = xForm.GetTranslation("Show the Define Vehicles form.", "Ribbon")
        panel.Image = My.Resources.miVehicle32

        Dim typeText As String = xForm.GetTranslation("Type", "Ribbon")
        Dim typeName As String = "Type"
        Dim typeAltKey As String = "V"
        Dim typeLabel As String = xForm.GetTranslation("Type", "Ribbon")
        Dim typeToolTip As String = xForm.GetTranslation("Click this button to select the vehicle data type to show in the panel.", "Ribbon")
        ' Two icons are combined here, matching the two drop-down entries one for one.
        Dim typeImage As Image = CombineTwo16x16ImagesFor32x32DropDownButton(My.Resources.miVehicle16, My.Resources.miVehicleClass16)
        nTypes = 2
        ' nTypes = 2 gives three slots per array. isChecked is never assigned in this panel, so
        ' both entries keep the default False and the list has no separator.
        Dim isChecked(nTypes) As Boolean
        Dim itemText(nTypes) As String
        Dim itemName(nTypes) As String
        Dim itemAltKey(nTypes) As String
        Dim itemCommand(nTypes) As String
        Dim itemToolTip(nTypes) As String
        Dim itemImage(nTypes) As Image

        itemText(1) = xForm.GetTranslation("Vehicles", "Ribbon")
        itemName(1) = "Vehicles"
        itemAltKey(1) = "V"
        itemToolTip(1) = xForm.GetTranslation("Show vehicle definitions in the panel.", "Ribbon")
        itemImage(1) = My.Resources.miVehicle16

        itemText(2) = xForm.GetTranslation("Vehicle Classes", "Ribbon")
        itemName(2) = "VehicleClasses"
        itemAltKey(2) = "C"
        itemToolTip(2) = xForm.GetTranslation("Show vehicle class definitions in the panel.", "Ribbon")
        itemImage(2) = My.Resources.miVehicleClass16

        AddGeneralDropDownButton(panel, typeText, typeName, typeAltKey, _
            typeLabel, typeToolTip, typeImage, nTypes, _
            isChecked, itemText, itemName, itemAltKey, itemCommand, _
            itemToolTip, itemImage, False)

        editingToolTip(1) = xForm.GetTranslation("Add new vehicle.", "Ribbon")
        editingToolTip(2) = xForm.GetTranslation("Copy specified vehicle.", "Ribbon")
        editingToolTip(3) = xForm.GetTranslation("Modify/show specified vehicle.", "Ribbon")
        editingToolTip(4) = xForm.GetTranslation("Delete specified vehicle.", "Ribbon")
        editingToolTip(5) = xForm.GetTranslation("Current Vehicle", "Ribbon")
        editingToolTip(6) = xForm.GetTranslation("The Copy, Modify and Delete commands are applied to the vehicle specified here.", "Ribbon")
        editingAltKey1 = "H"
        editingAltKey2 = "C"
        AddEditingDataToPanel(panel, editingToolTip, editingAltKey1, editingAltKey2, My.Resources.miItemMaterial)
        tab.Panels.Add(panel)


        ' Load Patterns
        panel = New ZENLELIXRibbon.RibbonPanel()
        panel.Text = xForm.GetTranslation("Load Patterns", "Ribbon")
        panel.Name = "LoadPatterns"
        ' The more button is hidden, and no more-button tooltip or panel AltKey is set here,
        ' unlike every other panel in this file.
        panel.ButtonMoreVisible = False
        panel.Image = My.Resources.miLoadPattern32

        ' A new RibbonButton instance is created and assigned to panelButton; no button from an
        ' earlier call is reused.
        panelButton = New ZENLELIXRibbon.RibbonButton()
        panelButton.MinSizeMode = ZENLELIXRibbon.RibbonElementSizeMode.Medium
        panelButton.Text = xForm.GetTranslation("Load Patterns", "Ribbon")
        panelButton.Name = "LoadPatterns"
        panelButton.AltKey = "P"
        ' The button reuses the panel's 32x32 image, so the panel and its only button show the
        ' same picture.
        panelButton.Image = My.Resources.miLoadPattern32
        panelButton.ToolTip = xForm.GetTranslation("Define load patterns.", "Ribbon")
        panelButton.Style = ZENLELIXRibbon.RibbonButtonStyle.Normal
        panel.Items.Add(panelButton)

        tab.Panels.Add(panel)


        ' Bridge Functions Panel
        panel = New ZENLELIXRibbon.RibbonPanel()
        panel.Text = xForm.GetTranslation("Functions", "Ribbon")
        panel.Name = "Functions"
        panel.AltKey = "EF"
        panel.ButtonMoreToolTipTitle = xForm.GetTranslation("Functions", "Ribbon")
        panel.ButtonMoreToolTip = xForm.GetTranslation("Show the Define Functions form.", "Ribbon")
        panel.Image = My.Resources.miFunction32

        typeText = xForm.GetTranslation("Type", "Ribbon")
        typeName = "Type"
        typeAltKey = "F"
        typeLabel = xForm.GetTranslation("Type", "Ribbon")
        typeToolTip = xForm.GetTranslation("Click this button to select the function type to show in the panel.", "Ribbon")
        typeImage = CombineTwo16x16ImagesFor32x32DropDownButton(My.Resources.miFunctionResponseSpectrum16, My.Resources.miFunctionTimeHistory16)
        nTypes = 2
        ' A fresh ReDim to upper bound 2 clears the Vehicles entries. The Functions list therefore
        ' starts with all-False isChecked and Nothing in every other slot.
        ReDim isChecked(nTypes)
        ReDim itemText(nTypes)
        ReDim itemName(nTypes)
        ReDim itemAltKey(nTypes)
        ReDim itemCommand(nTypes)
        ReDim itemToolTip(nTypes)
        ReDim itemImage(nTypes)

        itemText(1) = xForm.GetTranslation("Response Spectrum", "Ribbon")
        itemName(1) = "ResponseSpectrum"
        itemAltKey(1) = "R"
        itemToolTip(1) = xForm.GetTranslation("Show response spectrum functions in the panel.", "Ribbon")
        itemImage(1) = My.Resources.miFunctionResponseSpectrum16

        itemText(2) = xForm.GetTranslation("Time History", "Ribbon")
        itemName(2) = "TimeHistory"
        itemAltKey(2) = "H"
        itemToolTip(2) = xForm.GetTranslation("Show time history functions in the panel.", "Ribbon")
        itemImage(2) = My.Resources.miFunctionTimeHistory16

        AddGeneralDropDownButton(panel, typeText, typeName, typeAltKey, _
            typeLabel, typeToolTip, typeImage, nTypes, _
            isChecked, itemText, itemName, itemAltKey, itemCommand, _
            itemToolTip, itemImage, False)

        editingToolTip(1) = xForm.GetTranslation("Add a new function.", "Ribbon")
        editingToolTip(2) = xForm.GetTranslation("Copy the specified function.", "Ribbon")
        editingToolTip(3) = xForm.GetTranslation("Modify/show the specified function.", "Ribbon")
        editingToolTip(4) = xForm.GetTranslation("Delete the specified function.", "Ribbon")
        editingToolTip(5) = xForm.GetTranslation("Current Function", "Ribbon")
        editingToolTip(6) = xForm.GetTranslation("The Copy, Modify and Delete commands are applied to the function specified here.", "Ribbon")
        editingAltKey1 = "U"
        editingAltKey2 = "N"
        AddEditingDataToPanel(panel, editingToolTip, editingAltKey1, editingAltKey2, My.Resources.miItemFunctionResponseSpectrum)
        tab.Panels.Add(panel)

        ' Bridge Loads Panel
        panel = New ZENLELIXRibbon.RibbonPanel()
        panel.Text = xForm.GetTranslation("Loads", "Ribbon")
        panel.Name = "Loads"
        panel.AltKey = "EL"
        panel.ButtonMoreToolTipTitle = xForm.GetTranslation("Loads", "Ribbon")
        panel.ButtonMoreToolTip = xForm.GetTranslation("Show the Bridge Point Load Definition form.", "Ribbon")
        panel.Image = My.Resources.miLoads32

        typeText = xForm.GetTranslation("Type", "Ribbon")
        typeName = "Type"
        typeAltKey = "L"
        typeLabel = xForm.GetTranslation("Type", "Ribbon")
        typeToolTip = xForm.GetTranslation("Click this button to select the load type to show in the panel.", "Ribbon")
        typeImage = CombineFour16x16ImagesFor32x32DropDownButton(My.Resources.miLoadDefinitionPoint16, My.Resources.miLoadDefinitionLine16, My.Resources.miLoadDefinitionArea16, My.Resources.miLoadDefinitionTemperature16)
        ' nTypes = 5: 1 point, 2 line, 3 area, 4 separator, 5 temperature gradient, which gives
        ' four selectable entries. The composite picture above uses exactly those four icons.
        nTypes = 5
        ReDim isChecked(nTypes)
        ReDim itemText(nTypes)
        ReDim itemName(nTypes)
        ReDim itemAltKey(nTypes)
        ReDim itemCommand(nTypes)
        ReDim itemToolTip(nTypes)
        ReDim itemImage(nTypes)

        itemText(1) = xForm.GetTranslation("Point Load", "Ribbon")
        itemName(1) = "PointLoad"
        itemAltKey(1) = "P"
        itemToolTip(1) = xForm.GetTranslation("Show bridge point load definitions in the panel.", "Ribbon")
        itemImage(1) = My.Resources.miLoadDefinitionPoint16

        itemText(2) = xForm.GetTranslation("Line Load", "Ribbon")
        itemName(2) = "LineLoad"
        itemAltKey(2) = "L"
        itemToolTip(2) = xForm.GetTranslation("Show bridge line load definitions in the panel.", "Ribbon")
        itemImage(2) = My.Resources.miLoadDefinitionLine16

        itemText(3) = xForm.GetTranslation("Area Load", "Ribbon")
        itemName(3) = "AreaLoad"
        itemAltKey(3) = "A"
        itemToolTip(3) = xForm.GetTranslation("Show bridge area load definitions in the panel.", "Ribbon")
        itemImage(3) = My.Resources.miLoadDefinitionArea16

        ' Only slot 4 is flagged. The other isChecked slots keep the False that ReDim left in
        ' them, so they stay ordinary entries.
        isChecked(4) = True     ' This item has a separator in front of it

        itemText(5) = xForm.GetTranslation("Temperature Gradient", "Ribbon")
        itemName(5) = "TemperatureGradient"
        itemAltKey(5) = "T"
        itemToolTip(5) = xForm.GetTranslation("Show bridge temperature gradient load definitions in the panel.", "Ribbon")
        itemImage(5) = My.Resources.miLoadDefinitionTemperature16

        AddGeneralDropDownButton(panel, typeText, typeName, typeAltKey, _
            typeLabel, typeToolTip, typeImage, nTypes, _
            isChecked, itemText, itemName, itemAltKey, itemCommand, _
            itemToolTip, itemImage, False)

        editingToolTip(1) = xForm.GetTranslation("Add a new load definition.", "Ribbon")
        editingToolTip(2) = xForm.GetTranslation("Copy the specified load definition.", "Ribbon")
        editingToolTip(3) = xForm.GetTranslation("Modify/show the specified load definition.", "Ribbon")
        editingToolTip(4) = xForm.GetTranslation("Delete the specified load definition.", "Ribbon")
        editingToolTip(5) = xForm.GetTranslation("Current Load Definition", "Ribbon")
        editingToolTip(6) = xForm.GetTranslation("The Copy, Modify and Delete commands are applied to the load definition specified here.", "Ribbon")
        editingAltKey1 = "A"
        editingAltKey2 = "D"
        ' The editing controls use the temperature gradient item image, not an image for point,
        ' line or area loads.
        AddEditingDataToPanel(panel, editingToolTip, editingAltKey1, editingAltKey2, My.Resources.miItemDefineTemperatureGradient)
        tab.Panels.Add(panel)

        ' Reached only after all four panels have been appended. There is no early exit, so the
        ' function never returns False.
        LoadTabLoads = True
    End Function

#End Region

End Class
