' Refreshes the Loads and Bridge ribbon tabs from model data obtained through ribbon callbacks.
' SetBridgeRibbonLoads handles the Vehicles, Functions and Loads panels in the same way. It picks
' the active item type from a shared type string, using a default when that string is blank, and
' asks the model for that type's names. It then sets the panel text, tooltips and image, passes
' the list and the remembered selection to SetEditingPanelForCurrentItemType, and finally stores
' the selection back into that type's field. SetBridgeRibbonBridge counts layout lines, sections
' and bridge objects, and from those counts and the model's unlocked state it enables the
' bridge-object commands and the Update button. Each callback failure is caught, and a message
' appears only when ProgramForRelease is False.
Imports System.Math
Imports ZENLELIXRibbon

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


#Region " Variable Declarations "
    'Menu Form Variable Declarations
    ''' <summary>
    ''' Each of these fields holds the selected name for one item type, so switching types does not
    ''' lose the selection of another type.
    ''' </summary>
    Dim CurrentVehicle As String
    Dim CurrentVehicleClass As String
    Dim CurrentFunctionRS As String
    Dim CurrentFunctionTH As String
    Dim CurrentBridgePointLoadDefinition As String
    Dim CurrentBridgeLineLoadDefinition As String
    Dim CurrentBridgeAreaLoadDefinition As String
    Dim CurrentBridgeTempGradLoadDefinition As String
    ''' <summary>
    ''' Remembered bridge object name; SetBridgeRibbonBridge passes it to the Bridge editing panel
    ''' but does not write it back.
    ''' </summary>
    Dim CurrentBridgeObject As String

#End Region

#Region " SetBridgeRibbonLoads "

    ''' <summary>
    ''' Runs the Loads tab's three panels one after another, reusing the same locals for each. Each
    ''' panel follows the same steps: choose a branch for the active type, fill the name list,
    ''' script name, selection, image and tooltips, then call the two editing-panel helpers and copy
    ''' the selection back into its per-type field.
    ''' </summary>
    Private Sub SetBridgeRibbonLoads(ByVal pw As Integer)

        ' These locals are overwritten by whichever type branch runs in each panel section, and
        ' are then passed to the editing-panel helpers.
        Dim ScriptName As String = ""
        Dim CharacteristicName As String = ""
        Dim ImageDefault As Image = My.Resources.miItemMaterial
        Dim UnlockedToolTip As String = ""
        Dim PanelText As String = ""


        ' With TypeCount at 0, TempArray starts as a one-element array (index 0 only); both are
        ' handed to each name callback, which reports the count and names.
        Dim TypeCount As Integer = 0
        Dim TempArray(TypeCount) As String

        ' Stays False if the unlocked-state callback throws, so the editing panels then receive a
        ' locked state.
        Dim IsUnlocked As Boolean = False

        ' One-line Try pattern used throughout: any callback exception is swallowed, and only
        ' non-release builds show it through PgmMsgBox, so the ribbon still refreshes with
        ' whatever values the locals already held.
        Try : xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetModelIsUnlocked", IsUnlocked) : Catch Excep As Exception : If xApplication.ProgramForRelease = False Then : xGlobal.PgmMsgBox(Excep) : End If : End Try


        'Loads - Vehicles
        Ribbon1.Tabs("Loads").Panels("Vehicles").Items("Type").Enabled = True
        ' The Type button's drop-down items are the type choices for this panel; VehicleClasses is
        ' one of them.
        Dim Type As RibbonButton = Ribbon1.Tabs("Loads").Panels("Vehicles").Items("Type")

        ' This first Vehicles query only decides whether the VehicleClasses choice is available;
        ' the list actually shown comes from the branch below.
        Try : xApplication.CallBackObjectRibbon.RibbonCallBackStringArray("Vehicles", TypeCount, TempArray) : Catch Excep As Exception : If xApplication.ProgramForRelease = False Then : xGlobal.PgmMsgBox(Excep) : End If : End Try


        ' Example: a model with no vehicles returns a count of 0, so the VehicleClasses choice is
        ' disabled until a vehicle exists.
        Type.DropDownItems("VehicleClasses").Enabled = (TypeCount > 0)

        ' Group holds the New, Copy, Modify and Delete buttons whose tooltips are reworded for the
        ' active type.
        Dim Group As RibbonItemGroup = Ribbon1.Tabs("Loads").Panels("Vehicles").Items("Group")

        ' A blank or all-space type string falls back to Vehicles, so the first refresh always
        ' lands on a known branch.
        If Trim(CurrentVehicleType) = "" Then CurrentVehicleType = "Vehicles"

        ' CompareMethod.Text makes the match case-insensitive, so "vehicles" and "VEHICLES" select
        ' this branch as well.
        If StrComp(CurrentVehicleType, "Vehicles", CompareMethod.Text) = 0 Then
            ' Refills TypeCount and TempArray with the vehicle names for the combo box.
            Try : xApplication.CallBackObjectRibbon.RibbonCallBackStringArray("Vehicles", TypeCount, TempArray) : Catch Excep As Exception : If xApplication.ProgramForRelease = False Then : xGlobal.PgmMsgBox(Excep) : End If : End Try

            ScriptName = "VehiclesComboBoxButton"
            ' Seeds the selection from the remembered vehicle, so switching to classes and back
            ' restores it.
            CharacteristicName = CurrentVehicle
            ImageDefault = My.Resources.miItemVehicle

            ' Text passes through GetTranslation with the "Ribbon" context, so the panel shows the
            ' translated string.
            UnlockedToolTip = xForm.GetTranslation("Show the Define Vehicles form.", "Ribbon")

            PanelText = xForm.GetTranslation("Vehicles", "Ribbon")

            Group.Items.Item("New").ToolTip = xForm.GetTranslation("Add a new vehicle.", "Ribbon")
            Group.Items.Item("Copy").ToolTip = xForm.GetTranslation("Copy the specified vehicle.", "Ribbon")
            Group.Items.Item("Modify").ToolTip = xForm.GetTranslation("Modify/show the specified vehicle.", "Ribbon")
            Group.Items.Item("Delete").ToolTip = xForm.GetTranslation("Delete the specified vehicle.", "Ribbon")
        ElseIf StrComp(CurrentVehicleType, "VehicleClasses", CompareMethod.Text) = 0 Then
            ' Replaces the vehicle list with vehicle class names.
            Try : xApplication.CallBackObjectRibbon.RibbonCallBackStringArray("VehicleClasses", TypeCount, TempArray) : Catch Excep As Exception : If xApplication.ProgramForRelease = False Then : xGlobal.PgmMsgBox(Excep) : End If : End Try

            ScriptName = "VehicleClassesComboBoxButton"
            ' Seeds the selection from the remembered vehicle class, separate from the remembered
            ' vehicle.
            CharacteristicName = CurrentVehicleClass
            ImageDefault = My.Resources.miItemVehicleClass

            UnlockedToolTip = xForm.GetTranslation("Show the Define Vehicle Class form.", "Ribbon")

            PanelText = xForm.GetTranslation("Vehicles - Classes", "Ribbon")

            Group.Items.Item("New").ToolTip = xForm.GetTranslation("Add a new vehicle class.", "Ribbon")
            Group.Items.Item("Copy").ToolTip = xForm.GetTranslation("Copy the specified vehicle class.", "Ribbon")
            Group.Items.Item("Modify").ToolTip = xForm.GetTranslation("Modify/show the specified vehicle class.", "Ribbon")
            Group.Items.Item("Delete").ToolTip = xForm.GetTranslation("Delete the specified vehicle class.", "Ribbon")
        End If

        'Set the Panel's Button text and ToolTip
        Ribbon1.Tabs("Loads").Panels("Vehicles").Text = PanelText
        ' The panel's "more" button gets the tooltip of the define form for the active type.
        Ribbon1.Tabs("Loads").Panels("Vehicles").ButtonMoreToolTip = UnlockedToolTip

        'Set the current CurrentCharacteristic active in both the combobox and command buttons
        Call SetEditingPanelForCurrentItemType("Loads", _
                                    "Vehicles", _
                                    TypeCount, _
                                    TempArray, _
                                    ScriptName, _
                                    CharacteristicName, _
                                    IsUnlocked, _
                                    eMenuDropDownSortType.Special, _
                                    True)

        'Set Vehicle toolbar icons for the new vehicle type
        Call SetEditingPanelImagesForCurrentItemType("Loads", _
                    "Vehicles", _
                    ImageDefault)

        ' Writes the selection back to the field for the active type only, so the other type keeps
        ' its own remembered name.
        If StrComp(CurrentVehicleType, "Vehicles", CompareMethod.Text) = 0 Then
            CurrentVehicle = CharacteristicName
        ElseIf StrComp(CurrentVehicleType, "VehicleClasses", CompareMethod.Text) = 0 Then
            CurrentVehicleClass = CharacteristicName
        End If
        'End Loads - Vehicles

        'Loads - LoadPatterns
        Ribbon1.Tabs("Loads").Panels("LoadPatterns").Items("LoadPatterns").Enabled = True

        'End Loads - LoadPatterns

        'Loads - Functions
        Ribbon1.Tabs("Loads").Panels("Functions").Items("Type").Enabled = True
        ' Group now points at the Functions panel's button group; the same local is reused for
        ' each panel.
        Group = Ribbon1.Tabs("Loads").Panels("Functions").Items("Group")

        ' A blank function type falls back to ResponseSpectrum.
        If Trim(CurrentFunctionType) = "" Then CurrentFunctionType = "ResponseSpectrum"

        If StrComp(CurrentFunctionType, "ResponseSpectrum", CompareMethod.Text) = 0 Then
            ' Loads the response spectrum function names for the combo box.
            Try : xApplication.CallBackObjectRibbon.RibbonCallBackStringArray("ResponseSpectrum", TypeCount, TempArray) : Catch Excep As Exception : If xApplication.ProgramForRelease = False Then : xGlobal.PgmMsgBox(Excep) : End If : End Try

            ScriptName = "ResponseSpectrumComboBoxButton"
            CharacteristicName = CurrentFunctionRS
            ImageDefault = My.Resources.miItemFunctionResponseSpectrum

            UnlockedToolTip = xForm.GetTranslation("Show the Define Response Spectum Functions form.", "Ribbon")

            PanelText = xForm.GetTranslation("Functions - Response Spectrum", "Ribbon")

            Group.Items.Item("New").ToolTip = xForm.GetTranslation("Add a new response spectrum function.", "Ribbon")
            Group.Items.Item("Copy").ToolTip = xForm.GetTranslation("Copy the specified response spectrum function.", "Ribbon")
            Group.Items.Item("Modify").ToolTip = xForm.GetTranslation("Modify/show the specified response spectrum function.", "Ribbon")
            Group.Items.Item("Delete").ToolTip = xForm.GetTranslation("Delete the specified response spectrum function.", "Ribbon")
        ElseIf StrComp(CurrentFunctionType, "TimeHistory", CompareMethod.Text) = 0 Then
            ' Loads the time history function names for the combo box.
            Try : xApplication.CallBackObjectRibbon.RibbonCallBackStringArray("TimeHistory", TypeCount, TempArray) : Catch Excep As Exception : If xApplication.ProgramForRelease = False Then : xGlobal.PgmMsgBox(Excep) : End If : End Try

            ScriptName = "TimeHistoryComboBoxButton"
            ' Time history functions keep their own remembered selection, separate from response
            ' spectrum functions.
            CharacteristicName = CurrentFunctionTH
            ImageDefault = My.Resources.miItemFunctionTimeHistory

            UnlockedToolTip = xForm.GetTranslation("Show the Define Time Hisory Functions form.", "Ribbon")

            PanelText = xForm.GetTranslation("Functions - Time History", "Ribbon")

            Group.Items.Item("New").ToolTip = xForm.GetTranslation("Add a new time history function.", "Ribbon")
            Group.Items.Item("Copy").ToolTip = xForm.GetTranslation("Copy the specified time history function.", "Ribbon")
            Group.Items.Item("Modify").ToolTip = xForm.GetTranslation("Modify/show the specified time history function.", "Ribbon")
            Group.Items.Item("Delete").ToolTip = xForm.GetTranslation("Delete the specified time history function.", "Ribbon")
        End If

        'Set the Panel's Button text and ToolTip
        Ribbon1.Tabs("Loads").Panels("Functions").Text = PanelText
        ' Same pattern as Vehicles: panel caption and "more" tooltip follow the active function
        ' type.
        Ribbon1.Tabs("Loads").Panels("Functions").ButtonMoreToolTip = UnlockedToolTip

        'Set the current CurrentCharacteristic active in both the combobox and command buttons
        Call SetEditingPanelForCurrentItemType("Loads", _
                                                "Functions", _
                                                TypeCount, _
                                                TempArray, _
                                                ScriptName, _
                                                CharacteristicName, _
                                                IsUnlocked, _
                                                eMenuDropDownSortType.Special, _
                                                True)

        'Set Function toolbar icons for the new function type
        Call SetEditingPanelImagesForCurrentItemType("Loads", _
                    "Functions", _
                    ImageDefault)

        ' Saves the selection into the field for the active function type, so each function type
        ' keeps its own.
        If StrComp(CurrentFunctionType, "ResponseSpectrum", CompareMethod.Text) = 0 Then
            CurrentFunctionRS = CharacteristicName
        ElseIf StrComp(CurrentFunctionType, "TimeHistory", CompareMethod.Text) = 0 Then
            CurrentFunctionTH = CharacteristicName
        End If
        'End Loads - Functions

        'Loads - Loads
        Ribbon1.Tabs("Loads").Panels("Loads").Items("Type").Enabled = True
        ' Group is switched to the Loads panel's button group.
        Group = Ribbon1.Tabs("Loads").Panels("Loads").Items("Group")

        ' A blank load definition type falls back to PointLoad.
        If Trim(CurrentLoadDefinitionType) = "" Then CurrentLoadDefinitionType = "PointLoad"

        If StrComp(CurrentLoadDefinitionType, "PointLoad", CompareMethod.Text) = 0 Then
            ' The callback key differs from the type string: type "PointLoad" queries
            ' "BridgePointLoadDefinition".
            Try : xApplication.CallBackObjectRibbon.RibbonCallBackStringArray("BridgePointLoadDefinition", TypeCount, TempArray) : Catch Excep As Exception : If xApplication.ProgramForRelease = False Then : xGlobal.PgmMsgBox(Excep) : End If : End Try

            ScriptName = "BridgePointLoadComboBoxButton"
            CharacteristicName = CurrentBridgePointLoadDefinition
            ImageDefault = My.Resources.miItemDefinePointLoad

            UnlockedToolTip = xForm.GetTranslation("Show the Bridge Point Load Definition form.", "Ribbon")

            PanelText = xForm.GetTranslation("Load Distributions - Point", "Ribbon")

            Group.Items.Item("New").ToolTip = xForm.GetTranslation("Add a new point load definition.", "Ribbon")
            Group.Items.Item("Copy").ToolTip = xForm.GetTranslation("Copy the specified point load definition.", "Ribbon")
            Group.Items.Item("Modify").ToolTip = xForm.GetTranslation("Modify/show the specified point load definition.", "Ribbon")
            Group.Items.Item("Delete").ToolTip = xForm.GetTranslation("Delete the specified point load definition.", "Ribbon")
        ElseIf StrComp(CurrentLoadDefinitionType, "LineLoad", CompareMethod.Text) = 0 Then
            ' Type "LineLoad" queries "BridgeLineLoadDefinition".
            Try : xApplication.CallBackObjectRibbon.RibbonCallBackStringArray("BridgeLineLoadDefinition", TypeCount, TempArray) : Catch Excep As Exception : If xApplication.ProgramForRelease = False Then : xGlobal.PgmMsgBox(Excep) : End If : End Try

            ScriptName = "BridgeLineLoadComboBoxButton"
            CharacteristicName = CurrentBridgeLineLoadDefinition
            ImageDefault = My.Resources.miItemDefineLineLoad

            UnlockedToolTip = xForm.GetTranslation("Show the Bridge Line Load Definition form.", "Ribbon")

            PanelText = xForm.GetTranslation("Load Distributions - Line", "Ribbon")

            Group.Items.Item("New").ToolTip = xForm.GetTranslation("Add a new line load definition.", "Ribbon")
            Group.Items.Item("Copy").ToolTip = xForm.GetTranslation("Copy the specified line load definition.", "Ribbon")
            Group.Items.Item("Modify").ToolTip = xForm.GetTranslation("Modify/show the specified line load definition.", "Ribbon")
            Group.Items.Item("Delete").ToolTip = xForm.GetTranslation("Delete the specified line load definition.", "Ribbon")
        ElseIf StrComp(CurrentLoadDefinitionType, "AreaLoad", CompareMethod.Text) = 0 Then
            ' Type "AreaLoad" queries "BridgeAreaLoadDefinition".
            Try : xApplication.CallBackObjectRibbon.RibbonCallBackStringArray("BridgeAreaLoadDefinition", TypeCount, TempArray) : Catch Excep As Exception : If xApplication.ProgramForRelease = False Then : xGlobal.PgmMsgBox(Excep) : End If : End Try

            ScriptName = "BridgeAreaLoadComboBoxButton"
            CharacteristicName = CurrentBridgeAreaLoadDefinition
            ImageDefault = My.Resources.miItemDefineAreaLoad

            UnlockedToolTip = xForm.GetTranslation("Show the Bridge Area Load Definition form.", "Ribbon")

            PanelText = xForm.GetTranslation("Load Distributions - Area", "Ribbon")

            Group.Items.Item("New").ToolTip = xForm.GetTranslation("Add a new area load definition.", "Ribbon")
            Group.Items.Item("Copy").ToolTip = xForm.GetTranslation("Copy the specified area load definition.", "Ribbon")
            Group.Items.Item("Modify").ToolTip = xForm.GetTranslation("Modify/show the specified area load definition.", "Ribbon")
            Group.Items.Item("Delete").ToolTip = xForm.GetTranslation("Delete the specified area load definition.", "Ribbon")
        ElseIf StrComp(CurrentLoadDefinitionType, "TemperatureGradient", CompareMethod.Text) = 0 Then
            ' Type "TemperatureGradient" queries the key "BridgeTempGradLoad", which does not
            ' follow the "...Definition" pattern of the other three.
            Try : xApplication.CallBackObjectRibbon.RibbonCallBackStringArray("BridgeTempGradLoad", TypeCount, TempArray) : Catch Excep As Exception : If xApplication.ProgramForRelease = False Then : xGlobal.PgmMsgBox(Excep) : End If : End Try

            ScriptName = "BridgeTempGradLoadComboBoxButton"
            ' Temperature gradient definitions have their own remembered selection, restored when
            ' this type becomes active again.
            CharacteristicName = CurrentBridgeTempGradLoadDefinition
            ImageDefault = My.Resources.miItemDefineTemperatureGradient

            UnlockedToolTip = xForm.GetTranslation("Show the Define Temperature Gradient form.", "Ribbon")

            PanelText = xForm.GetTranslation("Load Distributions - Temp Gradient", "Ribbon")

            Group.Items.Item("New").ToolTip = xForm.GetTranslation("Add a new temperature gradient definition.", "Ribbon")
            Group.Items.Item("Copy").ToolTip = xForm.GetTranslation("Copy the specified temperature gradient definition.", "Ribbon")
            Group.Items.Item("Modify").ToolTip = xForm.GetTranslation("Modify/show the specified temperature gradient definition.", "Ribbon")
            Group.Items.Item("Delete").ToolTip = xForm.GetTranslation("Delete the specified temperature gradient definition.", "Ribbon")
        End If

        'Set the Panel's Button text and ToolTip
        Ribbon1.Tabs("Loads").Panels("Loads").Text = PanelText
        ' Panel caption and "more" tooltip follow the active load distribution type.
        Ribbon1.Tabs("Loads").Panels("Loads").ButtonMoreToolTip = UnlockedToolTip

        'Set the current CurrentCharacteristic active in both the combobox and command buttons
        Call SetEditingPanelForCurrentItemType("Loads", _
                                                "Loads", _
                                                TypeCount, _
                                                TempArray, _
                                                ScriptName, _
                                                CharacteristicName, _
                                                IsUnlocked, _
                                                eMenuDropDownSortType.Special, _
                                                True)

        'Set Load toolbar icons for the new load type
        Call SetEditingPanelImagesForCurrentItemType("Loads", _
                        "Loads", _
                        ImageDefault)

        ' The write-back checks the same four type strings as the branch above, so the name lands
        ' in the field it was read from.
        If StrComp(CurrentLoadDefinitionType, "PointLoad", CompareMethod.Text) = 0 Then
            CurrentBridgePointLoadDefinition = CharacteristicName
        ElseIf StrComp(CurrentLoadDefinitionType, "LineLoad", CompareMethod.Text) = 0 Then
            CurrentBridgeLineLoadDefinition = CharacteristicName
        ElseIf StrComp(CurrentLoadDefinitionType, "AreaLoad", CompareMethod.Text) = 0 Then
            CurrentBridgeAreaLoadDefinition = CharacteristicName
        ElseIf StrComp(CurrentLoadDefinitionType, "TemperatureGradient", CompareMethod.Text) = 0 Then
            CurrentBridgeTempGradLoadDefinition = CharacteristicName
        End If
        'End Loads - Loads
    End Sub

#End Region

#Region " SetBridgeRibbonBridge "

    ''' <summary>
    ''' Refreshes the Bridge tab from three item counts and two flags. The bridge-object editing
    ''' panel and eight object commands depend on whether bridge objects, layout lines and sections
    ''' exist, and the Update button also requires the model to be unlocked.
    ''' </summary>
    Private Sub SetBridgeRibbonBridge(ByVal pw As Integer)

        ' TempArray only receives the layout line and section names, which are discarded here;
        ' BridgeObjectsArray keeps the bridge object names for the combo box.
        Dim TempArray(0) As String
        Dim BridgeObjectsArray(0) As String

        Dim IsUnlocked As Boolean = False
        Dim BridgeIsLinked As Boolean
        Dim BridgeObjectsLinked As Boolean
        Dim BridgeTendonsLinked As Boolean

        ' IsUnlocked stays False if this callback throws.
        Try : xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetModelIsUnlocked", IsUnlocked) : Catch Excep As Exception : If xApplication.ProgramForRelease = False Then : xGlobal.PgmMsgBox(Excep) : End If : End Try

        'Bridge - Bridge

        Dim ObjectsOrOverridesCount As Integer = 0
        ' All counts start at 0, so a failed query makes its item type count as absent.
        Dim SectionsCount As Integer = 0
        Dim BridgeObjectsCount As Integer = 0

        ' Starts True, so if the callbacks fail before reaching the auto-update query, the
        ' AutoUpdate box still shows as checked.
        Dim AutoUpdateIsSelected As Boolean = True

        ' A single Try wraps all four queries, so an exception in one skips every later query and
        ' leaves their defaults in place.
        Try
            xApplication.CallBackObjectRibbon.RibbonCallBackStringArray("LayoutLine", ObjectsOrOverridesCount, TempArray)
            xApplication.CallBackObjectRibbon.RibbonCallBackStringArray("BridgeSections", SectionsCount, TempArray)
            xApplication.CallBackObjectRibbon.RibbonCallBackStringArray("BridgeObjects", BridgeObjectsCount, BridgeObjectsArray)

            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAutoUpdateBridgeObjects", AutoUpdateIsSelected)
        Catch Excep As Exception
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(Excep)
            End If
        End Try

        ' Each flag is True when its count is above zero; for example, one layout line and no
        ' sections give BridgeIsLinked True and BridgeTendonsLinked False.
        BridgeIsLinked = (ObjectsOrOverridesCount > 0)
        BridgeTendonsLinked = (SectionsCount > 0)
        BridgeObjectsLinked = (BridgeObjectsCount > 0)

        ' The last argument is True only when at least one layout line and at least one section
        ' exist; in the example above it is False.
        Call SetEditingPanelForCurrentItemType( _
                  "Bridge", _
                  "BridgeObjects", _
                  BridgeObjectsCount, _
                  BridgeObjectsArray, _
                  "BridgeObjectsComboBoxButton", _
                  CurrentBridgeObject, _
                  IsUnlocked, _
                  eMenuDropDownSortType.Special, _
                  (BridgeIsLinked And BridgeTendonsLinked))

        ' The eight bridge-object commands are enabled or disabled together, depending only on
        ' whether a bridge object exists; the unlocked state plays no part.
        Ribbon1.Tabs("Bridge").Panels("BridgeObjects").Items("Spans").Enabled = BridgeObjectsLinked
        Ribbon1.Tabs("Bridge").Panels("BridgeObjects").Items("SpanItems").Enabled = BridgeObjectsLinked
        Ribbon1.Tabs("Bridge").Panels("BridgeObjects").Items("Supports").Enabled = BridgeObjectsLinked
        Ribbon1.Tabs("Bridge").Panels("BridgeObjects").Items("Superelevation").Enabled = BridgeObjectsLinked
        Ribbon1.Tabs("Bridge").Panels("BridgeObjects").Items("PrestressTendons").Enabled = BridgeObjectsLinked
        Ribbon1.Tabs("Bridge").Panels("BridgeObjects").Items("GirderRebar").Enabled = BridgeObjectsLinked
        Ribbon1.Tabs("Bridge").Panels("BridgeObjects").Items("Loads").Enabled = BridgeObjectsLinked
        Ribbon1.Tabs("Bridge").Panels("BridgeObjects").Items("Groups").Enabled = BridgeObjectsLinked

        ' Update requires both an unlocked model and at least one bridge object; for example, an
        ' unlocked model with zero objects leaves it disabled.
        Ribbon1.Tabs("Bridge").Panels("Update").Items("Update").Enabled = (IsUnlocked And BridgeObjectsLinked)

        ' AutoUpdate is always enabled, and its check mark mirrors the model's setting or the True
        ' default.
        Ribbon1.Tabs("Bridge").Panels("Update").Items("AutoUpdate").Enabled = True
        Ribbon1.Tabs("Bridge").Panels("Update").Items("AutoUpdate").Checked = AutoUpdateIsSelected
    End Sub

#End Region

End Class
