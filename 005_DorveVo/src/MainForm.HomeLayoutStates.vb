' Refreshes the Home tab's ribbon controls and the Layout tab's layout-line and lane panels so
' that they match the current model and view state. Each routine first sets its local flags and
' counters to False or zero. It then fills them by calling named queries on
' xApplication.CallBackObjectRibbon, some of them scoped by the pw argument, inside one Try block
' that shows the exception only when xApplication.ProgramForRelease is False. Only after that does
' it write the values onto Ribbon1 items and a few matching quick access toolbar buttons. The
' Layout routine passes its name lists and the form-level current names to
' SetEditingPanelForCurrentItemType.
Imports ZENLELIXRibbon

Partial Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Form-level state: the layout-line name handed to SetEditingPanelForCurrentItemType for the
    ''' LayoutLineComboBoxButton each time the Layout ribbon is refreshed. It lives on the form, not
    ''' in the routine, so it persists between refreshes.
    ''' </summary>
    Private CurrentLayoutLine As String
    ''' <summary>
    ''' Counterpart of CurrentLayoutLine for the LanesComboBoxButton in the Lanes panel. It is also
    ''' kept on the form so the value survives from one SetBridgeRibbonLayout call to the next.
    ''' </summary>
    Private CurrentLane As String

#Region "RibbonAndQA_Logic"

#Region "TabHome_Set_To_Reflect_Click_Or_Menu_Click"

    '***********************************************************************************************

    'SetBridgeRibbons
    Private Sub SetBridgeRibbonHome(ByVal pw As Integer)
        ' Every query result gets its own local so that all callbacks can run before any ribbon
        ' item is touched. The enabling rules below can then combine several results, for example
        ' results-ready together with an object-type flag.
        Dim AnyAliveLanes As Boolean, SapResultsReady As Boolean, AnyLinkedBridgeObjectExists As Boolean
        Dim AnyBridgeSuperstructureDesignResultsReady As Boolean, AnyVirtualWorkCases As Boolean, InfluenceLinesOKToEnable As Boolean
        Dim AnyRSCases As Boolean, AnyPlotCases As Boolean, AnySPCCases As Boolean, AnyHingeCases As Boolean, CurrentGraphicsMode As Integer, AnyAliveNamedDisplay As Boolean
        Dim AnyAlivePointObjects As Boolean, AnyAliveLineObjectsFrame As Boolean, AnyAliveLineObjectsCable As Boolean, AnyAliveLineObjectsTendon As Boolean
        Dim AnyAliveAreaObjects As Boolean, AnyAliveSolidObjects As Boolean, AnyAliveNLLinkObjects As Boolean, AnyAliveShellObjects As Boolean
        Dim AnyAlivePlaneObjects As Boolean, AnyAliveAsolidObjects As Boolean
        Dim RibbonButton2 As RibbonButton
        Dim RibbonButton3 As RibbonButton
        Dim AnyAliveLineObjects As Boolean
        Dim CurrentOrthoView As Integer
        Dim ShowGrid As Boolean
        Dim ShowAxes As Boolean
        Dim SnapToGridIntersection As Boolean
        Dim SnapToEndPoint As Boolean
        Dim SnapToLineIntersection As Boolean
        Dim SnapToLinePerpendicular As Boolean
        Dim SnapToLine As Boolean
        Dim SnapToInvisibleGrid As Boolean
        Dim ShowingSelects As Boolean
        Dim PreviousSelectAvailable As Boolean

        ' initialize
        ShowGrid = False
        ' These defaults matter. If a callback throws, the remaining ones are skipped and their
        ' variables keep these values, so the dependent items end up disabled or unchecked rather
        ' than reflecting stale state.
        ShowAxes = False
        ShowingSelects = False
        PreviousSelectAvailable = False

        ' Zero is the value the code treats as a non-orthogonal view. A failed query therefore
        ' leaves Rotate3DView enabled and MoveUpInList and MoveDownInList disabled.
        CurrentOrthoView = 0
        SnapToGridIntersection = False
        SnapToEndPoint = False
        SnapToLineIntersection = False
        SnapToLinePerpendicular = False
        SnapToLine = False
        SnapToInvisibleGrid = False

        ' Zero differs from 3, the only mode tested below, so with this default
        ' RestorePreviousZoom stays enabled.
        CurrentGraphicsMode = 0
        AnyAliveLanes = False
        SapResultsReady = False
        AnyLinkedBridgeObjectExists = False
        AnyBridgeSuperstructureDesignResultsReady = False
        AnyVirtualWorkCases = False
        InfluenceLinesOKToEnable = False
        AnyRSCases = False
        AnyPlotCases = False
        AnySPCCases = False
        AnyHingeCases = False
        AnyAliveNamedDisplay = False
        AnyAlivePointObjects = False
        AnyAliveLineObjects = False
        AnyAliveLineObjectsFrame = False
        AnyAliveLineObjectsCable = False
        AnyAliveLineObjectsTendon = False
        AnyAliveAreaObjects = False
        AnyAliveSolidObjects = False
        AnyAliveNLLinkObjects = False
        AnyAliveShellObjects = False
        AnyAlivePlaneObjects = False
        AnyAliveAsolidObjects = False
        ' All queries share one Try. An exception in any of them ends the whole block, so the
        ' order of these calls decides which flags are still filled when a failure happens.
        Try
            ' The "...2" callback variants take pw as an extra argument, so grid, axes and ortho
            ' view are read per pw. Selection and snap states are read without it.
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean2("GetShowGrid", pw, ShowGrid)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean2("GetShowAxes", pw, ShowAxes)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetShowingSelects", ShowingSelects)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetPreviousSelectAvailable", PreviousSelectAvailable)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackInteger2("GetOrthoView", pw, CurrentOrthoView)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetSnapToGridIntersection", SnapToGridIntersection)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetSnapToEndPoint", SnapToEndPoint)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetSnapToLineIntersection", SnapToLineIntersection)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetSnapToLinePerpendicular", SnapToLinePerpendicular)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetSnapToLine", SnapToLine)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetSnapToInvisibleGrid", SnapToInvisibleGrid)

            ' The model-content queries feed the Select, Deselect and Display panels. Their names
            ' are the keys the callback object dispatches on, so they must match exactly.
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyAliveLanes", AnyAliveLanes)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetSapResultsReady", SapResultsReady)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyLinkedBridgeObjectExists", AnyLinkedBridgeObjectExists)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyBridgeSuperstructureDesignResultsReady", AnyBridgeSuperstructureDesignResultsReady)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyVirtualWorkCases", AnyVirtualWorkCases)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetInfluenceLinesOKToEnable", InfluenceLinesOKToEnable)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyRSCases", AnyRSCases)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyPlotCases", AnyPlotCases)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnySPCCases", AnySPCCases)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyHingeCases", AnyHingeCases)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyAliveNamedDisplay", AnyAliveNamedDisplay)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyAlivePointObjects", AnyAlivePointObjects)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyAliveLineObjects", AnyAliveLineObjects)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyAliveLineObjectsFrame", AnyAliveLineObjectsFrame)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyAliveLineObjectsCable", AnyAliveLineObjectsCable)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyAliveLineObjectsTendon", AnyAliveLineObjectsTendon)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyAliveAreaObjects", AnyAliveAreaObjects)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyAliveSolidObjects", AnyAliveSolidObjects)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyAliveNLLinkObjects", AnyAliveNLLinkObjects)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyAliveShellObjects", AnyAliveShellObjects)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyAlivePlaneObjects", AnyAlivePlaneObjects)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyAliveAsolidObjects", AnyAliveAsolidObjects)
            ' The graphics mode is read last. Any earlier exception leaves it at 0, which keeps
            ' RestorePreviousZoom enabled.
            Call xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetCurrentGraphicsMode", CurrentGraphicsMode)
        Catch ex As Exception
            ' In a release build the exception is swallowed silently and the routine goes on to
            ' update the ribbon with whatever values were filled.
            If Not xApplication.ProgramForRelease Then
                Call xGlobal.PgmMsgBox(ex)
            End If
        End Try

        ' home ribbon
        ' view panel
        Ribbon1.Tabs("Home").Panels("View").Items("RubberBandZoom").Enabled = True
        ' Items set to True here are always available. Only those bound to a queried variable
        ' change from one refresh to the next.
        Ribbon1.Tabs("Home").Panels("View").Items("SetDefault3DView").Enabled = True
        Ribbon1.Tabs("Home").Panels("View").Items("RefreshWindow").Enabled = True
        Ribbon1.Tabs("Home").Panels("View").Items("RestoreFullView").Enabled = True

        Ribbon1.Tabs("Home").Panels("View").Items("SetXYView").Enabled = True
        Ribbon1.Tabs("Home").Panels("View").Items("ObjectShrinkToggle").Enabled = True
        ' Worked case: if CurrentGraphicsMode returns 3, RestorePreviousZoom is disabled. Any
        ' other value, including the default 0, enables it.
        Ribbon1.Tabs("Home").Panels("View").Items("RestorePreviousZoom").Enabled = (CurrentGraphicsMode <> 3)
        Ribbon1.Tabs("Home").Panels("View").Items("SetXZView").Enabled = True
        Ribbon1.Tabs("Home").Panels("View").Items("SetDisplayOptions").Enabled = True
        Ribbon1.Tabs("Home").Panels("View").Items("ZoomInOneStep").Enabled = True
        Ribbon1.Tabs("Home").Panels("View").Items("SetYZView").Enabled = True
        Ribbon1.Tabs("Home").Panels("View").Items("SetLimits").Enabled = True
        Ribbon1.Tabs("Home").Panels("View").Items("ZoomOutOneStep").Enabled = True
        ' Rotate3DView and the two list-stepping buttons are mutually exclusive. With
        ' CurrentOrthoView = 0, Rotate3DView is enabled and the Move buttons are disabled. With
        ' any non-zero value, for example 2, the opposite holds.
        Ribbon1.Tabs("Home").Panels("View").Items("Rotate3DView").Enabled = (CurrentOrthoView = 0)
        Ribbon1.Tabs("Home").Panels("View").Items("MoveUpInList").Enabled = (CurrentOrthoView <> 0)
        Ribbon1.Tabs("Home").Panels("View").Items("Pan").Enabled = True
        Ribbon1.Tabs("Home").Panels("View").Items("MoveDownInList").Enabled = (CurrentOrthoView <> 0)
        ' RibbonButton2 is reused as a cursor onto different drop-down parents throughout the
        ' routine. Each reassignment retargets every DropDownItems line that follows it.
        RibbonButton2 = Ribbon1.Tabs("Home").Panels("View").Items("More")
        RibbonButton2.DropDownItems("Set3DView").Enabled = True
        RibbonButton2.DropDownItems("Set2DView").Enabled = True
        RibbonButton2.DropDownItems("ShowGrid").Enabled = True
        ' Checked mirrors the toggle state read for pw, while Enabled stays True, so the user can
        ' always flip grid and axes.
        RibbonButton2.DropDownItems("ShowGrid").Checked = ShowGrid
        RibbonButton2.DropDownItems("ShowAxes").Enabled = True
        RibbonButton2.DropDownItems("ShowAxes").Checked = ShowAxes
        ' Both ShowSelectionOnly and RemoveSelectionFromView depend on ShowingSelects, so they
        ' need something selected. Restoring depends on a previous selection having been recorded.
        RibbonButton2.DropDownItems("ShowSelectionOnly").Enabled = ShowingSelects
        RibbonButton2.DropDownItems("InvertViewSelection").Enabled = True
        RibbonButton2.DropDownItems("RemoveSelectionFromView").Enabled = ShowingSelects
        RibbonButton2.DropDownItems("RestorePreviousSelectionToView").Enabled = PreviousSelectAvailable
        RibbonButton2.DropDownItems("ShowAll").Enabled = True
        RibbonButton2.DropDownItems("RefreshView").Enabled = True

        ' snap panel
        Ribbon1.Tabs("Home").Panels("Snap").Items("SnapPoints").Enabled = True
        ' Each snap button is always enabled. Its Checked state shows the corresponding snap
        ' setting, for example SnapPoints follows SnapToGridIntersection.
        Ribbon1.Tabs("Home").Panels("Snap").Items("SnapPoints").Checked = SnapToGridIntersection
        Ribbon1.Tabs("Home").Panels("Snap").Items("SnapEndsAndMidpoints").Enabled = True
        Ribbon1.Tabs("Home").Panels("Snap").Items("SnapEndsAndMidpoints").Checked = SnapToEndPoint
        Ribbon1.Tabs("Home").Panels("Snap").Items("SnapIntersections").Enabled = True
        Ribbon1.Tabs("Home").Panels("Snap").Items("SnapIntersections").Checked = SnapToLineIntersection
        Ribbon1.Tabs("Home").Panels("Snap").Items("SnapPerpendicular").Enabled = True
        Ribbon1.Tabs("Home").Panels("Snap").Items("SnapPerpendicular").Checked = SnapToLinePerpendicular
        Ribbon1.Tabs("Home").Panels("Snap").Items("SnapLinesAndEdges").Enabled = True
        Ribbon1.Tabs("Home").Panels("Snap").Items("SnapLinesAndEdges").Checked = SnapToLine
        Ribbon1.Tabs("Home").Panels("Snap").Items("SnapFineGrid").Enabled = True
        Ribbon1.Tabs("Home").Panels("Snap").Items("SnapFineGrid").Checked = SnapToInvisibleGrid

        ' select panel
        Ribbon1.Tabs("Home").Panels("Select").Items("All").Enabled = True
        ' The Previous button in the panel and the quick access toolbar copy are given the same
        ' value, so the two stay in step.
        Ribbon1.Tabs("Home").Panels("Select").Items("Previous").Enabled = PreviousSelectAvailable
        ' Quick access toolbar items are checked for Nothing before use because the toolbar may
        ' not hold them. The tab and panel lookups in this routine are used directly with no such
        ' check.
        RibbonButton2 = Ribbon1.QuickAccessToolbar.Items("OrbQuickGetPreviousSelection")
        If RibbonButton2 IsNot Nothing Then RibbonButton2.Enabled = PreviousSelectAvailable
        ' Clear and its toolbar twin follow ShowingSelects, so clearing is offered only while a
        ' selection is shown.
        Ribbon1.Tabs("Home").Panels("Select").Items("Clear").Enabled = ShowingSelects
        RibbonButton2 = Ribbon1.QuickAccessToolbar.Items("OrbQuickClearSelection")
        If RibbonButton2 IsNot Nothing Then RibbonButton2.Enabled = ShowingSelects
        Ribbon1.Tabs("Home").Panels("Select").Items("Pointer").Enabled = True

        Ribbon1.Tabs("Home").Panels("Select").Items("IntersectingLine").Enabled = True

        Ribbon1.Tabs("Home").Panels("Select").Items("Poly").Enabled = True

        ' Nested drop-downs are reached in two levels. RibbonButton2 holds the Select menu, and
        ' RibbonButton3 is pointed at each submenu in turn.
        RibbonButton2 = Ribbon1.Tabs("Home").Panels("Select").Items("Select")
        RibbonButton2.DropDownItems("SelectPointerWindow").Enabled = True
        RibbonButton2.DropDownItems("SelectPoly").Enabled = True
        RibbonButton2.DropDownItems("SelectIntersectingPoly").Enabled = True
        RibbonButton2.DropDownItems("SelectIntersectingLine").Enabled = True
        RibbonButton2.DropDownItems("SelectCoordinateSpecification").Enabled = True
        RibbonButton2.DropDownItems("SelectLinesParallelTo").Enabled = True
        RibbonButton2.DropDownItems("SelectProperties").Enabled = True
        RibbonButton2.DropDownItems("SelectAssignments").Enabled = True
        RibbonButton2.DropDownItems("SelectGroups").Enabled = True
        RibbonButton2.DropDownItems("SelectLabels").Enabled = True
        RibbonButton2.DropDownItems("SelectAll").Enabled = True

        ' Submenu items are set separately from their parent entry. Enabling the parent on the
        ' line above does not change the children's state.
        RibbonButton3 = RibbonButton2.DropDownItems("SelectCoordinateSpecification")
        RibbonButton3.DropDownItems("Select3DBox").Enabled = True
        RibbonButton3.DropDownItems("SelectSpecifiedCoordinateRange").Enabled = True
        RibbonButton3.DropDownItems("SelectClickJointInXYPlane").Enabled = True
        RibbonButton3.DropDownItems("SelectClickJointInXZPlane").Enabled = True
        RibbonButton3.DropDownItems("SelectClickJointInYZPlane").Enabled = True

        RibbonButton3 = RibbonButton2.DropDownItems("SelectLinesParallelTo")
        RibbonButton3.DropDownItems("SelectClickStraightLineObject").Enabled = True
        RibbonButton3.DropDownItems("SelectCoordinateAxesOrPlane").Enabled = True

        RibbonButton3 = RibbonButton2.DropDownItems("SelectProperties")
        RibbonButton3.DropDownItems("SelectMaterialProperties").Enabled = True
        ' Property-based selection is offered per object kind only when at least one live object
        ' of that kind exists. Materials are the exception and are always enabled.
        RibbonButton3.DropDownItems("SelectFrameSections").Enabled = AnyAliveLineObjectsFrame
        RibbonButton3.DropDownItems("SelectCableProperties").Enabled = AnyAliveLineObjectsCable
        RibbonButton3.DropDownItems("SelectTendonProperties").Enabled = AnyAliveLineObjectsTendon
        RibbonButton3.DropDownItems("SelectAreaSections").Enabled = AnyAliveAreaObjects
        RibbonButton3.DropDownItems("SelectSolidProperties").Enabled = AnyAliveSolidObjects
        RibbonButton3.DropDownItems("SelectLinkProperties").Enabled = AnyAliveNLLinkObjects
        ' Both link submenu entries use the same AnyAliveNLLinkObjects flag.
        RibbonButton3.DropDownItems("SelectFrequencyDependentLinkProperties").Enabled = AnyAliveNLLinkObjects
        RibbonButton3 = RibbonButton2.DropDownItems("SelectAssignments")
        RibbonButton3.DropDownItems("SelectPointSupports").Enabled = True
        RibbonButton3.DropDownItems("SelectPointConstraints").Enabled = True

        ' The Deselect menu repeats the Select menu's structure and uses the same flags, so a
        ' change to one menu's rules usually has to be repeated in the other.
        RibbonButton2 = Ribbon1.Tabs("Home").Panels("Select").Items("Deselect")
        RibbonButton2.DropDownItems("DeselectPointerWindow").Enabled = True
        RibbonButton2.DropDownItems("DeselectPoly").Enabled = True
        RibbonButton2.DropDownItems("DeselectIntersectingPoly").Enabled = True
        RibbonButton2.DropDownItems("DeselectIntersectingLine").Enabled = True
        RibbonButton2.DropDownItems("DeselectCoordinateSpecification").Enabled = True
        RibbonButton2.DropDownItems("DeselectLinesParallelTo").Enabled = True
        RibbonButton2.DropDownItems("DeselectProperties").Enabled = True
        RibbonButton2.DropDownItems("DeselectAssignments").Enabled = True
        RibbonButton2.DropDownItems("DeselectGroups").Enabled = True
        RibbonButton2.DropDownItems("DeselectLabels").Enabled = True
        RibbonButton2.DropDownItems("DeselectAll").Enabled = True

        RibbonButton3 = RibbonButton2.DropDownItems("DeselectCoordinateSpecification")
        RibbonButton3.DropDownItems("Deselect3DBox").Enabled = True
        RibbonButton3.DropDownItems("DeselectSpecifiedCoordinateRange").Enabled = True
        RibbonButton3.DropDownItems("DeselectClickJointInXYPlane").Enabled = True
        RibbonButton3.DropDownItems("DeselectClickJointInXZPlane").Enabled = True
        RibbonButton3.DropDownItems("DeselectClickJointInYZPlane").Enabled = True

        RibbonButton3 = RibbonButton2.DropDownItems("DeselectLinesParallelTo")
        RibbonButton3.DropDownItems("DeselectClickStraightLineObject").Enabled = True
        RibbonButton3.DropDownItems("DeselectCoordinateAxesOrPlane").Enabled = True

        RibbonButton3 = RibbonButton2.DropDownItems("DeselectProperties")
        RibbonButton3.DropDownItems("DeselectMaterialProperties").Enabled = True
        ' These use the same per-object-type conditions as the matching Select entries.
        RibbonButton3.DropDownItems("DeselectFrameSections").Enabled = AnyAliveLineObjectsFrame
        RibbonButton3.DropDownItems("DeselectCableProperties").Enabled = AnyAliveLineObjectsCable
        RibbonButton3.DropDownItems("DeselectTendonProperties").Enabled = AnyAliveLineObjectsTendon
        RibbonButton3.DropDownItems("DeselectAreaSections").Enabled = AnyAliveAreaObjects
        RibbonButton3.DropDownItems("DeselectSolidProperties").Enabled = AnyAliveSolidObjects
        RibbonButton3.DropDownItems("DeselectLinkProperties").Enabled = AnyAliveNLLinkObjects
        RibbonButton3.DropDownItems("DeselectFrequencyDependentLinkProperties").Enabled = AnyAliveNLLinkObjects

        RibbonButton3 = RibbonButton2.DropDownItems("DeselectAssignments")
        RibbonButton3.DropDownItems("DeselectPointSupports").Enabled = True
        RibbonButton3.DropDownItems("DeselectPointConstraints").Enabled = True

        ' RibbonButton2 now points at the Select panel's More menu, which is a different item from
        ' the View panel's More used earlier.
        RibbonButton2 = Ribbon1.Tabs("Home").Panels("Select").Items("More")
        RibbonButton2.DropDownItems("SelectUsingTables").Enabled = True
        ' InvertSelection is tied to ShowingSelects, unlike InvertViewSelection in the View panel,
        ' which is always enabled.
        RibbonButton2.DropDownItems("InvertSelection").Enabled = ShowingSelects

        ' display panel
        Ribbon1.Tabs("Home").Panels("Display").Items("ShowUndeformedShape").Enabled = True

        ' Bridge load display needs only a linked bridge object. The superstructure forces and
        ' stresses entry on the next line also needs SapResultsReady.
        Ribbon1.Tabs("Home").Panels("Display").Items("ShowBridgeLoads").Enabled = AnyLinkedBridgeObjectExists
        Ribbon1.Tabs("Home").Panels("Display").Items("ShowTables").Enabled = True
        ' And on two Booleans yields True only when both are True, for example a linked bridge
        ' object with results not ready gives False.
        Ribbon1.Tabs("Home").Panels("Display").Items("ShowBridgeSuperstructureForcesStresses").Enabled = (AnyLinkedBridgeObjectExists And SapResultsReady)
        RibbonButton3 = Ribbon1.QuickAccessToolbar.Items("OrbQuickShowBridgeSuperstructureForcesStresses")
        ' The toolbar button copies the panel item's Enabled value, so this line must stay after
        ' the line that sets that item.
        If RibbonButton3 IsNot Nothing Then RibbonButton3.Enabled = Ribbon1.Tabs("Home").Panels("Display").Items("ShowBridgeSuperstructureForcesStresses").Enabled
        Ribbon1.Tabs("Home").Panels("Display").Items("ShowBridgeSuperstructureDesignResults").Enabled = AnyBridgeSuperstructureDesignResultsReady
        Ribbon1.Tabs("Home").Panels("Display").Items("ShowInfluenceLinesSurfaces").Enabled = InfluenceLinesOKToEnable
        Ribbon1.Tabs("Home").Panels("Display").Items("ShowDeformedShape").Enabled = SapResultsReady
        Ribbon1.Tabs("Home").Panels("Display").Items("ShowJointReactionForces").Enabled = SapResultsReady
        ' Result plots need both analysis results and at least one live object of the plotted
        ' type, for example results ready but no shell objects leaves shell plots disabled.
        Ribbon1.Tabs("Home").Panels("Display").Items("ShowFrameCableTendonForceDiagrams").Enabled = (SapResultsReady And AnyAliveLineObjects)
        Ribbon1.Tabs("Home").Panels("Display").Items("ShowShellForceStressPlots").Enabled = (SapResultsReady And AnyAliveShellObjects)
        Ribbon1.Tabs("Home").Panels("Display").Items("ShowSolidStressPlots").Enabled = (SapResultsReady And AnyAliveSolidObjects)
        Ribbon1.Tabs("Home").Panels("Display").Items("ShowLinkForceDiagrams").Enabled = (SapResultsReady And AnyAliveNLLinkObjects)

        ' Showing a named display or named view needs at least one saved named display. Saving is
        ' always enabled.
        RibbonButton2 = Ribbon1.Tabs("Home").Panels("Display").Items("NamedDisplay")
        RibbonButton2.DropDownItems("SaveNamedDisplay").Enabled = True
        RibbonButton2.DropDownItems("ShowNamedDisplay").Enabled = AnyAliveNamedDisplay
        RibbonButton2.DropDownItems("ShowNamedView").Enabled = AnyAliveNamedDisplay

        RibbonButton2 = Ribbon1.Tabs("Home").Panels("Display").Items("More")
        ' Each entry in this More menu needs its own kind of case or object. The plane and asolid
        ' stress plots also need SapResultsReady.
        RibbonButton2.DropDownItems("ShowLanes").Enabled = AnyAliveLanes
        RibbonButton2.DropDownItems("ShowPlotFunctions").Enabled = AnyPlotCases
        RibbonButton2.DropDownItems("ShowStaticPushoverCurve").Enabled = AnySPCCases
        RibbonButton2.DropDownItems("ShowHingeResults").Enabled = AnyHingeCases
        RibbonButton2.DropDownItems("ShowResponseSpectrumCurves").Enabled = AnyRSCases
        RibbonButton2.DropDownItems("ShowVirtualWorkDiagrams").Enabled = AnyVirtualWorkCases
        ' Same two-condition rule as the solid and shell plots in the panel above.
        RibbonButton2.DropDownItems("ShowPlaneStressPlots").Enabled = (SapResultsReady And AnyAlivePlaneObjects)
        RibbonButton2.DropDownItems("ShowAsolidStressPlots").Enabled = (SapResultsReady And AnyAliveAsolidObjects)
        RibbonButton2.DropDownItems("ShowInputLogFiles").Enabled = True

        ' ShowLoadAssignments is reached through the Display panel's More menu held in
        ' RibbonButton2. Each of its entries needs live objects of the matching type.
        RibbonButton3 = RibbonButton2.DropDownItems("ShowLoadAssignments")
        RibbonButton3.DropDownItems("ShowLoadAssignmentsJoint").Enabled = AnyAlivePointObjects
        RibbonButton3.DropDownItems("ShowLoadAssignmentsFrameCableTendon").Enabled = AnyAliveLineObjects
        RibbonButton3.DropDownItems("ShowLoadAssignmentsArea").Enabled = AnyAliveAreaObjects
        RibbonButton3.DropDownItems("ShowLoadAssignmentsSolid").Enabled = AnyAliveSolidObjects
        RibbonButton3.DropDownItems("ShowLoadAssignmentsLink").Enabled = AnyAliveNLLinkObjects

        ' Uses the same per-type conditions as ShowLoadAssignments, one entry for each object
        ' kind.
        RibbonButton3 = RibbonButton2.DropDownItems("ShowMiscellaneousAssignments")
        RibbonButton3.DropDownItems("ShowMiscellaneousAssignmentsJoint").Enabled = AnyAlivePointObjects
        RibbonButton3.DropDownItems("ShowMiscellaneousAssignmentsFrameCableTendon").Enabled = AnyAliveLineObjects
        RibbonButton3.DropDownItems("ShowMiscellaneousAssignmentsArea").Enabled = AnyAliveAreaObjects
        RibbonButton3.DropDownItems("ShowMiscellaneousAssignmentsSolid").Enabled = AnyAliveSolidObjects
        RibbonButton3.DropDownItems("ShowMiscellaneousAssignmentsLink").Enabled = AnyAliveNLLinkObjects
    End Sub

    ''' <summary>
    ''' Fills the Layout tab's LayoutLine and Lanes panels from name lists supplied by the callback
    ''' object. Both panels are passed the model-unlocked flag.
    ''' </summary>
    Private Sub SetBridgeRibbonLayout(ByVal pw As Integer)
        ' The name arrays start with a single element. If the callbacks fail, they keep that empty
        ' slot and the counts stay 0, which is what SetEditingPanelForCurrentItemType then
        ' receives.
        Dim Names(0) As String
        Dim LaneNames(0) As String
        Dim AnyLaneAlive As Boolean
        ' Defaults to False, so a failed query reports the model as locked to both editing panels.
        Dim ModelIsUnlocked As Boolean = False
        Dim NumberNames As Integer = 0
        Dim NumberLanes As Integer = 0

        ' get lists
        Try
            ' The lists are requested by item-type key: "LayoutLine" fills the count and names for
            ' layout lines, and "Lane" fills them for lanes.
            Call xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetModelIsUnlocked", ModelIsUnlocked)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackStringArray("LayoutLine", NumberNames, Names)
            Call xApplication.CallBackObjectRibbon.RibbonCallBackStringArray("Lane", NumberLanes, LaneNames)
        Catch ex As Exception
            If Not xApplication.ProgramForRelease Then
                Call xGlobal.PgmMsgBox(ex)
            End If
        End Try


        ' set preferences
        AnyLaneAlive = (NumberNames > 0)
        ' Preferences in the LayoutLine panel is always enabled, whether or not any layout lines
        ' or lanes exist.
        Ribbon1.Tabs("Layout").Panels("LayoutLine").Items("Preferences").Enabled = True

        ' The LayoutLine panel's final argument is True and both panels use
        ' eMenuDropDownSortType.Special. CurrentLayoutLine is passed together with the names and
        ' the combo box key.
        SetEditingPanelForCurrentItemType("Layout", "LayoutLine", NumberNames, Names, "LayoutLineComboBoxButton", CurrentLayoutLine, ModelIsUnlocked, eMenuDropDownSortType.Special, True)

        ' The Lanes panel's final argument is AnyLaneAlive, which was computed from NumberNames,
        ' the layout-line count. So with 0 layout lines it receives False even if NumberLanes is
        ' above zero.
        SetEditingPanelForCurrentItemType("Layout", "Lanes", NumberLanes, LaneNames, "LanesComboBoxButton", CurrentLane, ModelIsUnlocked, eMenuDropDownSortType.Special, AnyLaneAlive)
    End Sub

#End Region

#End Region


End Class
