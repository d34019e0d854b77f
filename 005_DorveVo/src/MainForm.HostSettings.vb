Option Strict Off
Option Explicit On

Imports ZENLELIXForm
Imports ZENLELIXRibbon

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Enums & events "
    ''' <summary>
    ''' Order of the items in a ribbon drop-down list (SetEditingPanelForCurrentItemType).
    ''' </summary>
    Public Enum eMenuDropDownSortType
        None = 0
        Alphabetical = 1
        Special = 2
    End Enum

    ''' <summary>
    ''' Type of MainMenuClicked. The menu strip's ItemClicked handler raises it with the clicked
    ''' item's caption, and RaiseEvent_MainMenuClicked raises it with a tool name, except "ddb".
    ''' </summary>
    Public Delegate Sub MainMenu_Click(ByVal MenuName As String)
    Public Delegate Sub StatusBar_Action(ByVal Action As String, ByVal Value1 As Integer)
    Public Delegate Sub MdiForm_Disposed()
    ''' <summary>
    ''' Cancel is ByRef, so a handler of MdiFormClosing can set it to True and the code that raised
    ''' the event reads the new value once the handlers return.
    ''' </summary>
    Public Delegate Sub MdiForm_Closing(ByRef Cancel As Boolean)
    ''' <summary>
    ''' The three mouse button delegates share one shape. The RaiseEvent_ChildForm* methods pass the
    ''' window number ipw, the button and shift values, and the coordinates through to the host
    ''' unchanged.
    ''' </summary>
    Public Delegate Sub ChildForm_MouseDown(ByVal ipw As Integer, ByVal Button As Integer, ByVal Shift As Integer, ByVal Xsingle As Single, ByVal ysingle As Single)
    Public Delegate Sub ChildForm_MouseMove(ByVal ipw As Integer, ByVal Button As Integer, ByVal Shift As Integer, ByVal Xsingle As Single, ByVal ysingle As Single)
    Public Delegate Sub ChildForm_MouseUp(ByVal ipw As Integer, ByVal Button As Integer, ByVal Shift As Integer, ByVal Xsingle As Single, ByVal ysingle As Single)
    ''' <summary>
    ''' Unlike the button delegates, this one carries no button argument. The wheel amount arrives
    ''' as a Double in delta.
    ''' </summary>
    Public Delegate Sub ChildForm_MouseWheel(ByVal ipw As Integer, ByVal Shift As Integer, ByVal Xsingle As Single, ByVal ysingle As Single, ByVal delta As Double)
    ''' <summary>
    ''' The four RunForm button delegates carry no arguments, so a handler learns only which button
    ''' was clicked.
    ''' </summary>
    Public Delegate Sub cmdAnimation_Clicked()
    Public Delegate Sub cmdVectorUp_Clicked()
    Public Delegate Sub cmdVectorDown_Clicked()
    Public Delegate Sub cmdRunCancel_Clicked()
#End Region

#Region " Status bar controls "
    Private components As System.ComponentModel.IContainer
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripSplitButton1 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents cboUnits As System.Windows.Forms.ComboBox
    Friend WithEvents cboCSys As System.Windows.Forms.ComboBox
    Friend WithEvents cmdAnimation As System.Windows.Forms.Button
    Friend WithEvents cmdRunDetails As System.Windows.Forms.Button
    Friend WithEvents cmdVectorDown As System.Windows.Forms.Button
    Friend WithEvents cmdVectorUp As System.Windows.Forms.Button
    Friend WithEvents hsbSpeed As System.Windows.Forms.HScrollBar
    Friend WithEvents tmrAutoSave As System.Windows.Forms.Timer
#End Region

#Region " Form state "
    Public Const MinWidth As Integer = 800
    Public FormLoading As Boolean
    Private FormResizing As Boolean
    Private m_IsResizing As Boolean
    Public CurrentLeft As Integer
    ''' <summary>Cursor-coordinate text kept while a 3-D view is shown (XYZCoordinateMessageFromVB6).</summary>
    Public CurrentLblText As String = ""
    ''' <summary>Dock pane that receives the next model window.</summary>
    Public CurrentDockPane As DockPane
    Public AddingChildWindow As Boolean
    ''' <summary>Item the host was just told of by its own Click handler (MenuItemOnClick_General).</summary>
    Private m_ItemClickRaised As String = ""
#End Region

#Region " Host setters and getters "
    Public Sub SetProgramNameFromVB6(ByVal ProgramName As String)
        ' Me is needed because the parameter has the same name as the member. Without it the
        ' assignment would change only the parameter. Set this before calling
        ' SetRibbonItemsFromVB6, SetRibbonColorFromVB6 or Setmenuitems, because each of them
        ' checks ProgramName first.
        Me.ProgramName = ProgramName
    End Sub

    Public Sub SetResourcePathFromVB6(ByVal ResourcePath As String)
        xApplication.ResourceDirectory = ResourcePath
    End Sub

    Public Sub SetHelpFilePathFromVB6(ByVal HelpFilePath As String, ByVal HelpFileName As String)
        xHelp.HelpFilePath = HelpFilePath
        xHelp.HelpFileName = HelpFileName
    End Sub

    Public Sub SetProgramForReleaseFromVB6(ByVal ProgramForRelease As Boolean)
        ' Every Catch block in the class tests this flag before it calls PgmMsgBox. Setting it
        ' early therefore also decides whether errors from later host calls are shown.
        xApplication.ProgramForRelease = ProgramForRelease
    End Sub

    ''' <summary>
    ''' Brings the bridge ribbon in step with the host: Tab "All" (every tab and the orb), "Orb", or
    ''' one tab name.
    ''' </summary>
    Public Sub SetRibbonItemsFromVB6(ByVal pw As Integer, ByVal Tab As String)
        ' Other programs return here without any change. A Tab value that matches none of the
        ' cases below also does nothing.
        If ProgramName <> ProgramName_ZENLELIXBridge Then Exit Sub
        Select Case Tab
            Case "All" : SetBridgeRibbonItems(pw)
            Case "Orb" : SetBridgeRibbonOrb(pw)
            Case "Home" : SetBridgeRibbonHome(pw)
            Case "Layout" : SetBridgeRibbonLayout(pw)
            Case "Components" : SetBridgeRibbonComponents(pw)
            Case "Loads" : SetBridgeRibbonLoads(pw)
            Case "Bridge" : SetBridgeRibbonBridge(pw)
            Case "Analysis" : SetBridgeRibbonAnalysis(pw)
            Case "DesignRating" : SetBridgeRibbonDesignRating(pw)
            Case "Advanced" : SetBridgeRibbonAdvanced(pw)
        End Select
    End Sub

    ''' <summary>
    ''' Ribbon colour scheme as "Blue", "Silver" or "Black".
    ''' </summary>
    Public Function GetRibbonColorFromVB6(ByRef RibbonColor As String) As Boolean
        ' The Case Else arm maps every other value, rcBlue included, to "Blue". The function
        ' always returns True.
        Select Case xMDIBridge.CurrentRibbonColor
            Case xMDIBridge.RibbonColorEx.rcSilver : RibbonColor = "Silver"
            Case xMDIBridge.RibbonColorEx.rcDoronBlack : RibbonColor = "Black"
            Case Else : RibbonColor = "Blue"
        End Select
        Return True
    End Function

    Public Function SetRibbonColorFromVB6(ByVal RibbonColor As String) As Boolean
        ' Only these three names are accepted. Any other string returns False and leaves the
        ' colour unchanged.
        Select Case RibbonColor
            Case "Blue", "Silver", "Black"
                If ProgramName = ProgramName_ZENLELIXBridge Then
                    ' The bridge program routes the change through its quick-access drop-down
                    ' handler. For "Silver" the item name passed is
                    ' "QuickAccessDropDownRibbonColorSchemeSilver".
                    BridgeCheckDoSomethingQuickAccessDropDown("QuickAccessDropDown", "", "QuickAccessDropDownRibbonColorScheme" & RibbonColor)
                Else
                    ' The name's start position in "BlueSilverBlack" selects the Choose branch.
                    ' Blue starts at 1, 1\5=0, +1 = 1, giving rcBlue. Silver starts at 5, 5\5=1,
                    ' +1 = 2, giving rcSilver. Black starts at 11, 11\5=2, +1 = 3, giving
                    ' rcDoronBlack.
                    xMDIBridge.CurrentRibbonColor = CInt(Choose(InStr("BlueSilverBlack", RibbonColor) \ 5 + 1, xMDIBridge.RibbonColorEx.rcBlue, xMDIBridge.RibbonColorEx.rcSilver, xMDIBridge.RibbonColorEx.rcDoronBlack))
                End If
                Return True
        End Select
        Return False
    End Function

    Private Shared Function QuickAccessFlag(ByVal ButtonName As String) As System.Reflection.FieldInfo
        ' The prefix is added when missing, so "Save" and "QuickAccessDropDownSave" both look up
        ' the field "ShowQuickAccessDropDownSave". StartsWith is case-sensitive here, so a prefix
        ' in another case gets the prefix added a second time.
        If Not ButtonName.StartsWith("QuickAccessDropDown") Then ButtonName = "QuickAccessDropDown" & ButtonName
        ' The lookup covers only public shared fields of xMDIBridge, and IgnoreCase lets the rest
        ' of the name differ in case. GetField returns Nothing when no field matches, and both
        ' callers turn that into False.
        Return GetType(xMDIBridge).GetField("Show" & ButtonName, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.IgnoreCase)
    End Function

    ''' <summary>
    ''' Sets the Show flag of one quick-access item (e.g. "QuickAccessDropDownSave" or "Save").
    ''' </summary>
    Public Function SetQuickAccessToolbarButtonVisibilityFlagFromVB6(ByVal ButtonName As String, ByVal Visible As Boolean) As Boolean
        Dim f As System.Reflection.FieldInfo = QuickAccessFlag(ButtonName)
        If f Is Nothing Then Return False
        ' The target is Nothing because the field is shared. Only the flag changes here. The bar
        ' is laid out again only when the parameterless
        ' SetQuickAccessToolbarButtonVisibilityFromVB6 runs.
        f.SetValue(Nothing, Visible)
        Return True
    End Function

    Public Function GetQuickAccessToolbarButtonVisibilityFromVB6(ByVal ButtonName As String, ByRef Visible As Boolean) As Boolean
        Dim f As System.Reflection.FieldInfo = QuickAccessFlag(ButtonName)
        If f Is Nothing Then Return False
        Visible = CBool(f.GetValue(Nothing))
        Return True
    End Function

    ''' <summary>
    ''' Lays the quick-access bar out again from the Show flags.
    ''' </summary>
    Public Function SetQuickAccessToolbarButtonVisibilityFromVB6() As Boolean
        ' If the host callback throws, the layout below still runs, with the model treated as
        ' locked (False). The function returns True in both cases.
        Dim ModelUnlocked As Boolean = False
        Try
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetModelIsUnlocked", ModelUnlocked)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then PgmMsgBox(ex)
        End Try
        xMDIBridge.SetQuickAccessToolbarButtonsVisibility(Me, ModelUnlocked)
        Return True
    End Function

    ''' <summary>
    ''' Recent files (1-based) for the orb menu: RecentItems(0) is the caption, RecentItems(1 to N)
    ''' the files, named OrbRecentFile1 to N so a click reports under the Orb tab.
    ''' </summary>
    Public Sub SetPreviousFilesFromVB6(ByVal NumberPreviousFiles As Integer, ByRef PreviousFiles() As String)
        xMdi.m_NumberPreviousFiles = NumberPreviousFiles
        xMdi.m_PreviousFile = PreviousFiles
        ' The list is cleared first, so repeated calls replace the entries instead of adding to
        ' them.
        Ribbon1.OrbDropDown.RecentItems.Clear()
        Ribbon1.OrbDropDown.RecentItems.Add(New RibbonSeparator With {.Text = xForm.GetTranslation("Recent Documents", "Ribbon")})
        ' The loop starts at 1, so PreviousFiles(0) is never read. The array needs at least
        ' NumberPreviousFiles + 1 elements, or indexing throws, and nothing here catches it. A
        ' count of 0 or less leaves only the caption separator. With a count of 2, the items
        ' OrbRecentFile1 and OrbRecentFile2 show PreviousFiles(1) and PreviousFiles(2).
        For i As Integer = 1 To NumberPreviousFiles
            Ribbon1.OrbDropDown.RecentItems.Add(New RibbonOrbMenuItem With {.Name = "OrbRecentFile" & i, .Text = PreviousFiles(i), .ToolTip = PreviousFiles(i)})
        Next
    End Sub

    ''' <summary>
    ''' Name of the item currently picked on the ribbon for a list type (the type names of the
    ''' host's RibbonCallBackStringArray lists).
    ''' </summary>
    Public Sub GetCurrentItemNameFromVB6(ByVal CurrentType As String, ByRef CurrentItemName As String)
        ' Some type strings map to fields with other names, for example "ResponseSpectrum" to
        ' CurrentFunctionRS and "LoadCombinations" to CurrentCombo. An unknown type yields an
        ' empty string, not an error.
        Select Case CurrentType
            Case "LayoutLine" : CurrentItemName = CurrentLayoutLine
            Case "Lane" : CurrentItemName = CurrentLane
            Case "MaterialProperties" : CurrentItemName = CurrentMaterialProperty
            Case "FrameProperties" : CurrentItemName = CurrentFrameProperty
            Case "CableProperties" : CurrentItemName = CurrentCableProperty
            Case "TendonProperties" : CurrentItemName = CurrentTendonProperty
            Case "NLLinkProperties" : CurrentItemName = CurrentNLLinkProperty
            Case "BridgeSections" : CurrentItemName = CurrentBridgeSection
            Case "BridgeDiaphragms" : CurrentItemName = CurrentBridgeDiaphragm
            Case "BridgeVariations" : CurrentItemName = CurrentBridgeVariation
            Case "BridgeBearings" : CurrentItemName = CurrentBridgeBearing
            Case "BridgeRestrainers" : CurrentItemName = CurrentBridgeRestrainer
            Case "BridgeFoundationSprings" : CurrentItemName = CurrentBridgeFoundationSpring
            Case "BridgeAbutments" : CurrentItemName = CurrentBridgeAbutment
            Case "BridgeBents" : CurrentItemName = CurrentBridgeBent
            Case "Vehicles" : CurrentItemName = CurrentVehicle
            Case "VehicleClasses" : CurrentItemName = CurrentVehicleClass
            Case "ResponseSpectrum" : CurrentItemName = CurrentFunctionRS
            Case "TimeHistory" : CurrentItemName = CurrentFunctionTH
            Case "BridgePointLoadDefinition" : CurrentItemName = CurrentBridgePointLoadDefinition
            Case "BridgeLineLoadDefinition" : CurrentItemName = CurrentBridgeLineLoadDefinition
            Case "BridgeAreaLoadDefinition" : CurrentItemName = CurrentBridgeAreaLoadDefinition
            Case "BridgeTempGradLoad" : CurrentItemName = CurrentBridgeTempGradLoadDefinition
            Case "BridgeObjects" : CurrentItemName = CurrentBridgeObject
            Case "AnalysisCases" : CurrentItemName = CurrentAnalysisCase
            Case "LoadCombinations" : CurrentItemName = CurrentCombo
            Case "PropertyType" : CurrentItemName = CurrentPropertyType
            Case "SuperstructureType" : CurrentItemName = CurrentSuperstructureType
            Case "SubstructureType" : CurrentItemName = CurrentSubstructureType
            Case "VehicleType" : CurrentItemName = CurrentVehicleType
            Case "FunctionType" : CurrentItemName = CurrentFunctionType
            Case "LoadDefinitionType" : CurrentItemName = CurrentLoadDefinitionType
            Case "AnalysisCaseType" : CurrentItemName = CurrentAnalysisCaseType
            Case Else : CurrentItemName = ""
        End Select
    End Sub

    ''' <summary>
    ''' Checked state of ribbon button TabName/PanelName/ButtonName (Interop.MainForm's default
    ''' property). A button not found reads False and is not written.
    ''' </summary>
    Default Public Property Item(ByVal TabName As String, ByVal PanelName As String, ByVal ButtonName As String) As Boolean
        Get
            ' Both the getter and the setter search the ribbon again on every access. No found
            ' item is cached between calls.
            Dim b As RibbonItem = FindRibbonItem(TabName, PanelName, ButtonName)
            If b Is Nothing Then Return False
            Return b.Checked
        End Get
        Set(ByVal Value As Boolean)
            Dim b As RibbonItem = FindRibbonItem(TabName, PanelName, ButtonName)
            If b IsNot Nothing Then b.Checked = Value
        End Set
    End Property

    Private Function FindRibbonItem(ByVal TabName As String, ByVal PanelName As String, ByVal ButtonName As String) As RibbonItem
        ' All three names are compared without regard to case. The first match in tab, panel and
        ' item order is returned. Only items directly in a panel's Items collection are searched,
        ' so items nested inside other items are not found.
        For Each t As RibbonTab In Ribbon1.Tabs
            If StrComp(t.Name, TabName, CompareMethod.Text) <> 0 Then Continue For
            For Each p As RibbonPanel In t.Panels
                If StrComp(p.Name, PanelName, CompareMethod.Text) <> 0 Then Continue For
                For Each it As RibbonItem In p.Items
                    If StrComp(it.Name, ButtonName, CompareMethod.Text) = 0 Then Return it
                Next
            Next
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Enables the menu and toolbar items of the classic edition for window pw.
    ''' </summary>
    Public Sub Setmenuitems(ByVal pw As Integer)
        ' Only the SAP2000 program name continues. Other programs return without touching menus or
        ' toolbars.
        If ProgramName <> ProgramName_SAP2000 Then Exit Sub
        xMdi.SetMenuDefine()
        xMdi.SetMenuBridge()
        xMdi.SetMenuDraw()
        xMdi.SetMenuSelect()
        xMdi.SetMenuAssign()
        xMdi.SetMenuAnalyze()
        xMdi.SetMenuDisplay()
        xMdi.SetMenuDesign()
        xMdi.SetMenuOptions()
        xMdi.SetMenuHelp(pw)
        xMdi.SetSideToolbar()
        ' This is the only call that gets window-specific data: it passes pw together with
        ' OneWs(pw). SetMenuHelp is the only other call that takes pw.
        xMdi.SetNonMenuItems(cSapDataStructures.OneWs(pw), pw)
    End Sub
#End Region

End Class
