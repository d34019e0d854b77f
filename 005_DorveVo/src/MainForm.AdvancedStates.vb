' Refreshes the enabled, checked and tooltip state of the Advanced ribbon tab from the host
' program's current model state. SetBridgeRibbonAdvanced first pulls every flag, count and name
' list it needs through xApplication.CallBackObjectRibbon inside one Try block. It then walks the
' tab panel by panel (Edit, Define, Draw, Assign, AssignLoads, Analyze, FrameDesign, Tools) and
' derives each item's state only from those locals. Most dropdown groups are passed to
' SetPanelButtonEnabled once their items are set. The Undo and Redo quick access toolbar entries
' copy the matching Edit items, and the plug-in names go to xMDIBridge for the Tools group.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Type

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " SetBridgeRibbonAdvanced "

    ''' <summary>
    ''' Rebuilds the Advanced tab's item states in two phases: gather, then apply. Phase one asks
    ''' the host for model flags, selection counts, undo history, drafting permissions and plug-in
    ''' names. Phase two sets Enabled, Checked and ToolTip on each item from those values. Most
    ''' items are written on every pass, many of them to a constant True, so the result does not
    ''' depend on the state left by an earlier call. pw is only forwarded to the callbacks that take
    ''' it.
    ''' </summary>
    Private Sub SetBridgeRibbonAdvanced(ByVal pw As Integer)
        ' Per-tool drafting permissions, filled by the GetAllowDraftingButton and related
        ' callbacks that receive pw. They drive the Draw panel's tool buttons, but those buttons
        ' only use them while the model is unlocked.
        Dim bAllowReshape As Boolean
        Dim bAllowSectionCut As Boolean
        Dim bAllowPointTool As Boolean
        Dim bAllowLineTool As Boolean
        Dim bAllowAutoLineTool As Boolean
        Dim bAllowAutoBraceTool As Boolean
        Dim bAllowAutoSecondTool As Boolean
        Dim bAllowAreaTool As Boolean
        Dim bAllowRectAreaTool As Boolean
        Dim bAllowAutoAreaTool As Boolean
        Dim bAllowReferenceLineTool As Boolean
        Dim bAllowGeneralReferenceLineTool As Boolean

        ' Model-wide state flags read from the host. Each one starts as False, so a flag whose
        ' callback never ran leaves every item that depends on it disabled.
        Dim bModelOpen As Boolean
        Dim bModelIsUnLocked As Boolean
        Dim bShowingSelects As Boolean
        Dim bOkToEnableRemovePointFromAreas As Boolean
        Dim bAnyAlivePointObjects As Boolean
        Dim bAnyAliveStaticLinearCases As Boolean
        Dim bAnyAliveStaticNonlinearCases As Boolean
        Dim bAnyAliveModalCases As Boolean
        Dim bAnyAliveModalHistOrDynamicCases As Boolean
        Dim bAnyAliveModalHistOrDynamicOrStaticNonlinearCases As Boolean
        Dim bAnalysisModelReady As Boolean
        Dim bRunAnalysisReady As Boolean
        Dim bHaveSteelMembers As Boolean
        Dim bResultsAvailable As Boolean
        Dim bDefaultsSet As Boolean
        Dim bHaveConcreteMembers As Boolean
        Dim bConcreteResultsAvailable As Boolean
        Dim bSapResultsReady As Boolean
        Dim bAnyAliveLanes As Boolean
        Dim bAnyWindLoads As Boolean
        Dim bNCFactorsOk As Boolean
        ' Hold the five GetCopyObjectOK results, in order for point, line, area, solid and link
        ' objects. They drive the PasteAssigns button and its five children in the Assign More
        ' group.
        Dim bTempBoolean As Boolean
        Dim bTempBoolean2 As Boolean
        Dim bTempBoolean3 As Boolean
        Dim bTempBoolean4 As Boolean
        Dim bTempBoolean5 As Boolean

        ' Derived after the Edit and Draw groups. Each one is "model unlocked And at least one
        ' selected object of that type", so the Assign and AssignLoads panels share one rule per
        ' object type.
        Dim bAssignPoints As Boolean
        Dim bAssignFramesStraight As Boolean
        Dim bAssignFramesCurved As Boolean
        Dim bAssignCables As Boolean
        Dim bAssignTendons As Boolean
        Dim bAssignAreas As Boolean
        Dim bAssignSolids As Boolean
        Dim bAssignLinks As Boolean

        ' Selection counts per object type, as returned by the host. Tests of > 0, > 1 and = 1 on
        ' these counts decide which edit, assign and design items fit the current selection.
        Dim nOrderOutForLoads_Point As Integer
        Dim nOrderOnForLoads_Line As Integer
        Dim nOrderOnForLoads_Frame As Integer
        Dim nOrderOnForLoads_FrameStraight As Integer
        Dim nOrderOnForLoads_FrameCurved As Integer
        Dim nOrderOnForLoads_Cable As Integer
        Dim nOrderOnForLoads_Tendon As Integer
        Dim nOrderOnForLoads_Area As Integer
        Dim nOrderOnForLoads_Solid As Integer
        Dim nOrderOnForLoads_Link As Integer
        Dim nRetAnyInteger As Integer

        ' Undo history. nRibHist and saRibHist come back from the UndoList callback, and
        ' nRibHistIndex is the present position within that list. The Undo tooltip reads
        ' saRibHist(nRibHistIndex) and the Redo tooltip reads the entry after it.
        Dim nRibHist As Integer = 0
        Dim nRibHistIndex As Integer = 0
        Dim saRibHist() As String

        Dim nNames As Integer = 0
        Dim saNames() As String

        ' Both arrays get one element before the callbacks, so neither is Nothing when handed
        ' over. If UndoList fails, nRibHist and nRibHistIndex stay 0: Undo and Redo then both take
        ' their disabled branch, and the history array is never indexed.
        ReDim saRibHist(nRibHist)
        ReDim saNames(nNames)

        ' All host queries share this one Try. The first callback that throws skips every query
        ' after it. Values already read are kept, and the rest stay at False or 0, which mostly
        ' leaves their items disabled.
        Try

            'get the undo list from the exe
            xApplication.CallBackObjectRibbon.RibbonCallBackStringArray("UndoList", nRibHist, saRibHist)

            ' Present undo position. A value of 0 means nothing can be undone, and a value equal
            ' to nRibHist means nothing can be redone; the More group below tests both.
            xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetPresentUndo", nRibHistIndex)

            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetModelOpen", bModelOpen)

            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetModelIsUnlocked", bModelIsUnLocked)

            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetShowingSelects", bShowingSelects)

            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetOkToEnableRemovePointFromAreas", bOkToEnableRemovePointFromAreas)

            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyAlivePointObjects", bAnyAlivePointObjects)

            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyAliveStaticLinearCases", bAnyAliveStaticLinearCases)

            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyAliveStaticNonlinearCases", bAnyAliveStaticNonlinearCases)

            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyAliveModalCases", bAnyAliveModalCases)

            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyAliveModalHistOrDynamicCases", bAnyAliveModalHistOrDynamicCases)

            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyAliveModalHistOrDynamicOrStaticNonlinearCases", bAnyAliveModalHistOrDynamicOrStaticNonlinearCases)

            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnalysisModelReady", bAnalysisModelReady)

            ' The GetAutoRunAnalysis result only sets the ModelAlive check mark in the Analyze
            ' group; it does not enable or disable anything.
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAutoRunAnalysis", bRunAnalysisReady)

            ' Three steel flags feed separate tiers of the Steel group: members present, design
            ' results available, and defaults set.
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetSteelMembersPresent", bHaveSteelMembers)
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetSteelResultsAvailable", bResultsAvailable)
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetSteelDefaultsSet", bDefaultsSet)

            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetConcreteMembersPresent", bHaveConcreteMembers)
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetConcreteResultsAvailable", bConcreteResultsAvailable)

            ' Combined with the steel and concrete members-present flags to decide whether a
            ' design check can start.
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetSapResultsReady", bSapResultsReady)

            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyAliveLanes", bAnyAliveLanes)
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyWindLoads", bAnyWindLoads)

            ' The GetFrameHingeAssignDimed result gates FrameHingeOverwrites and
            ' UpdateAllGeneratedHingeProperties further down.
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetFrameHingeAssignDimed", bNCFactorsOk)

            ' Copy-OK answers per object kind. They are used without the lock flag, so
            ' paste-assign items follow the host's verdict alone.
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetCopyObjectOKPoint", bTempBoolean)

            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetCopyObjectOKLine", bTempBoolean2)

            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetCopyObjectOKArea", bTempBoolean3)

            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetCopyObjectOKSolid", bTempBoolean4)

            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetCopyObjectOKNLLink", bTempBoolean5)

            ' The Boolean2 and Boolean3 variants also carry pw. Boolean3 adds a tool name, so the
            ' single host query GetAllowDraftingButton answers for each Draw tool in turn.
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean2("GetAllowReshapeButton", pw, bAllowReshape)

            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean2("GetAllowSectionCutButton", pw, bAllowSectionCut)

            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean3("GetAllowDraftingButton", "PointTool", pw, bAllowPointTool)
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean3("GetAllowDraftingButton", "LineTool", pw, bAllowLineTool)
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean3("GetAllowDraftingButton", "AutoLineTool", pw, bAllowAutoLineTool)
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean3("GetAllowDraftingButton", "AutoBraceTool", pw, bAllowAutoBraceTool)
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean3("GetAllowDraftingButton", "AutoSecondTool", pw, bAllowAutoSecondTool)
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean3("GetAllowDraftingButton", "AreaTool", pw, bAllowAreaTool)
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean3("GetAllowDraftingButton", "RectAreaTool", pw, bAllowRectAreaTool)
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean3("GetAllowDraftingButton", "AutoAreaTool", pw, bAllowAutoAreaTool)
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean3("GetAllowDraftingButton", "ReferenceLineTool", pw, bAllowReferenceLineTool)
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean3("GetAllowDraftingButton", "GeneralReferenceLineTool", pw, bAllowGeneralReferenceLineTool)

            ' Selected object counts. The frame total is read alongside separate straight and
            ' curved counts, because some items accept only straight frames while the
            ' single-object editor uses the total.
            xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedPointObjects", nOrderOutForLoads_Point)

            xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedLineObjects", nOrderOnForLoads_Line)

            xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedFrameObjects", nOrderOnForLoads_Frame)
            xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedFrameStraightObjects", nOrderOnForLoads_FrameStraight)
            xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedFrameCurvedObjects", nOrderOnForLoads_FrameCurved)
            xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedCableObjects", nOrderOnForLoads_Cable)
            xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedTendonObjects", nOrderOnForLoads_Tendon)

            xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedAreaObjects", nOrderOnForLoads_Area)

            xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedSolidObjects", nOrderOnForLoads_Solid)

            xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedNLLinkObjects", nOrderOnForLoads_Link)

            xApplication.CallBackObjectRibbon.RibbonCallBackInteger2("GetOrthoView", pw, nRetAnyInteger)

            ' Plug-in names for the Tools group. They are not inspected here and are passed on
            ' unchanged to xMDIBridge at the end.
            xApplication.CallBackObjectRibbon.RibbonCallBackStringArray("PlugIn", nNames, saNames)

        Catch ex As System.Exception
            ' Outside release builds the exception is shown through xGlobal.PgmMsgBox. In release
            ' it is dropped. Either way, execution continues and the ribbon is refreshed from
            ' whatever values were read.
            If Not xApplication.ProgramForRelease Then
                xGlobal.PgmMsgBox(ex)
            End If
        End Try


        ' z is reassigned to each group's dropdown button in turn. All ribbon lookups below run
        ' after the Try, outside its handler.
        Dim z As ZENLELIXRibbon.RibbonButton
        'Points Group
        z = Ribbon1.Tabs.Item("Advanced").Panels.Item("Edit").Items.Item("Points")
        ' Point edits need at least one selected point and an unlocked model. With no points
        ' selected, all five are forced off even on an unlocked model.
        If nOrderOutForLoads_Point > 0 Then
            z.DropDownItems.Item("AddGridAtSelectedPoints").Enabled = bModelIsUnLocked
            z.DropDownItems.Item("MergeJoints").Enabled = bModelIsUnLocked
            z.DropDownItems.Item("AlignPoints").Enabled = bModelIsUnLocked
            z.DropDownItems.Item("Disconnect").Enabled = bModelIsUnLocked
            z.DropDownItems.Item("Connect").Enabled = bModelIsUnLocked
        Else
            z.DropDownItems.Item("AddGridAtSelectedPoints").Enabled = False
            z.DropDownItems.Item("MergeJoints").Enabled = False
            z.DropDownItems.Item("AlignPoints").Enabled = False
            z.DropDownItems.Item("Disconnect").Enabled = False
            z.DropDownItems.Item("Connect").Enabled = False
        End If
        ' Called only after every dropdown item of the group has its Enabled value for this pass.
        SetPanelButtonEnabled(z)

        'Lines Group
        z = Ribbon1.Tabs.Item("Advanced").Panels.Item("Edit").Items.Item("Lines")
        If nOrderOnForLoads_Line > 0 Then
            z.DropDownItems.Item("DivideFrames").Enabled = bModelIsUnLocked
            z.DropDownItems.Item("TrimExtendFrames").Enabled = bModelIsUnLocked
        Else
            z.DropDownItems.Item("DivideFrames").Enabled = False
            z.DropDownItems.Item("TrimExtendFrames").Enabled = False
        End If
        ' Joining needs two or more lines. With exactly one line selected, DivideFrames and
        ' TrimExtendFrames are enabled but JoinFrames is not.
        If nOrderOnForLoads_Line > 1 Then
            z.DropDownItems.Item("JoinFrames").Enabled = bModelIsUnLocked
        Else
            z.DropDownItems.Item("JoinFrames").Enabled = False
        End If
        ' These three single-object editors follow an exact count of 1 and do not consult the lock
        ' flag. For example, two selected cables disable EditCableGeometry, and so does zero.
        z.DropDownItems.Item("EditCurvedFrameGeometry").Enabled = nOrderOnForLoads_Frame = 1
        z.DropDownItems.Item("EditCableGeometry").Enabled = nOrderOnForLoads_Cable = 1
        z.DropDownItems.Item("EditTendonProfile").Enabled = nOrderOnForLoads_Tendon = 1
        SetPanelButtonEnabled(z)

        'Areas Group
        z = Ribbon1.Tabs.Item("Advanced").Panels.Item("Edit").Items.Item("Areas")
        If nOrderOnForLoads_Area > 0 Then
            z.DropDownItems.Item("DivideAreas").Enabled = bModelIsUnLocked
            z.DropDownItems.Item("ExpandShrinkAreas").Enabled = bModelIsUnLocked
            z.DropDownItems.Item("AddPointToAreaEdge").Enabled = bModelIsUnLocked
        Else
            z.DropDownItems.Item("DivideAreas").Enabled = False
            z.DropDownItems.Item("ExpandShrinkAreas").Enabled = False
            z.DropDownItems.Item("AddPointToAreaEdge").Enabled = False
        End If
        ' Merging needs at least two selected areas, the same rule JoinFrames applies to lines.
        If nOrderOnForLoads_Area > 1 Then
            z.DropDownItems.Item("MergeAreas").Enabled = bModelIsUnLocked
        Else
            z.DropDownItems.Item("MergeAreas").Enabled = False
        End If
        ' Follows the host's own verdict rather than the selected area count or the lock.
        z.DropDownItems.Item("RemovePointsFromArea").Enabled = bOkToEnableRemovePointFromAreas
        SetPanelButtonEnabled(z)

        ' Quick access toolbar entry, looked up twice: once for undo and once for redo.
        Dim l_qabUQA As ZENLELIXRibbon.RibbonButton
        'More Group
        z = Ribbon1.Tabs.Item("Advanced").Panels.Item("Edit").Items.Item("More")
        ' Index 0 means there is no history before the present position. Otherwise the tooltip
        ' names the step to undo. For example, with nRibHist = 3 and nRibHistIndex = 2 it reads
        ' "Undo " & saRibHist(2) & ".".
        If nRibHistIndex = 0 Then
            z.DropDownItems.Item("Undo").Enabled = False
            z.DropDownItems.Item("Undo").ToolTip = "Undo."
        Else
            z.DropDownItems.Item("Undo").Enabled = bModelIsUnLocked
            z.DropDownItems.Item("Undo").ToolTip = "Undo" & Space(1) & saRibHist(nRibHistIndex) & "."
        End If

        'put the undo button in the quick access toolbar as well
        l_qabUQA = CType(Ribbon1.QuickAccessToolbar.Items, ZENLELIXRibbon.RibbonItemCollection).Item("OrbQuickUndo")
        ' The toolbar entry may be absent, hence the Nothing check. It copies Enabled and ToolTip
        ' from the dropdown Undo item, so it must run after the block above has set them.
        If l_qabUQA IsNot Nothing Then
            CType(l_qabUQA, ZENLELIXRibbon.RibbonItem).Enabled = z.DropDownItems.Item("Undo").Enabled
            CType(l_qabUQA, ZENLELIXRibbon.RibbonItem).ToolTip = z.DropDownItems.Item("Undo").ToolTip
        End If

        ' At the last history entry there is nothing to redo. Otherwise the next entry names the
        ' step: nRibHist = 3 with nRibHistIndex = 2 reads saRibHist(3), while nRibHistIndex = 3
        ' disables Redo. These reads stay in range only while the index lies between 0 and
        ' nRibHist.
        If nRibHistIndex = nRibHist Then
            z.DropDownItems.Item("Redo").Enabled = False
            z.DropDownItems.Item("Redo").ToolTip = "Redo."
        Else
            z.DropDownItems.Item("Redo").Enabled = bModelIsUnLocked
            z.DropDownItems.Item("Redo").ToolTip = "Redo" & Space(1) & saRibHist(nRibHistIndex + 1) & "."
        End If

        'put the redo button in the quick access toolbar as well
        l_qabUQA = CType(Ribbon1.QuickAccessToolbar.Items, ZENLELIXRibbon.RibbonItemCollection).Item("OrbQuickRedo")
        ' Same mirroring as the undo entry, done after Redo is set.
        If l_qabUQA IsNot Nothing Then
            CType(l_qabUQA, ZENLELIXRibbon.RibbonItem).Enabled = z.DropDownItems.Item("Redo").Enabled
            CType(l_qabUQA, ZENLELIXRibbon.RibbonItem).ToolTip = z.DropDownItems.Item("Redo").ToolTip
        End If


        ' Cut, Copy, Paste and Delete start disabled on every pass. The lines below switch each
        ' one on only when its condition holds.
        z.DropDownItems.Item("Cut").Enabled = False
        z.DropDownItems.Item("Copy").Enabled = False
        z.DropDownItems.Item("Paste").Enabled = False
        z.DropDownItems.Item("Delete").Enabled = False

        If bShowingSelects Then z.DropDownItems.Item("Cut").Enabled = bModelIsUnLocked
        ' Copy needs only a visible selection, not an unlocked model, so it stays available on a
        ' locked model; Cut and Delete also need the lock flag.
        z.DropDownItems.Item("Copy").Enabled = bShowingSelects

        My.Computer.Clipboard.ContainsText(TextDataFormat.Text)
        ' Paste is offered only when the clipboard holds plain text and the model is unlocked. Any
        ' other clipboard content leaves it off.
        If My.Computer.Clipboard.ContainsText(TextDataFormat.Text) Then
            z.DropDownItems.Item("Paste").Enabled = bModelIsUnLocked
        End If
        If bShowingSelects Then z.DropDownItems.Item("Delete").Enabled = bModelIsUnLocked

        'add to model from template button at project level
        z.DropDownItems.Item("AddToModelFromTemplate").Enabled = bModelIsUnLocked
        ' Template insertion and database editing depend only on the lock, not on the selection.
        z.DropDownItems.Item("InteractiveDatabaseEditing").Enabled = bModelIsUnLocked


        'psuedo group Replicate, Move, Extrude
        If bShowingSelects Then
            z.DropDownItems.Item("Replicate").Enabled = bModelIsUnLocked
            z.DropDownItems.Item("EditExtrude").Enabled = bModelIsUnLocked
            z.DropDownItems.Item("EditMove").Enabled = bModelIsUnLocked
        Else
            z.DropDownItems.Item("Replicate").Enabled = False
            z.DropDownItems.Item("EditExtrude").Enabled = False
            z.DropDownItems.Item("EditMove").Enabled = False
        End If
        ' Solid division follows the same "unlocked and at least one selected" rule as the point,
        ' line and area edits.
        If nOrderOnForLoads_Solid > 0 Then 'DivideSolids - enabled if at least 1 solid is selected
            z.DropDownItems.Item("DivideSolids").Enabled = bModelIsUnLocked
        Else
            z.DropDownItems.Item("DivideSolids").Enabled = False
        End If

        'psuedo group show duplicates, change labels and merge duplicates
        z.DropDownItems.Item("ShowDuplicates").Enabled = bModelOpen
        ' MergeDuplicates is reset to False and re-enabled only with a visible selection on an
        ' unlocked model. ShowDuplicates and ChangeLabels need only an open model.
        z.DropDownItems.Item("MergeDuplicates").Enabled = False
        If bShowingSelects Then z.DropDownItems.Item("MergeDuplicates").Enabled = bModelIsUnLocked
        z.DropDownItems.Item("ChangeLabels").Enabled = bModelOpen


        'Lets fix the Extrude if we can just by checking the points, lines, areas
        Dim l_zEditExtrude As ZENLELIXRibbon.RibbonButton
        ' The Extrude submenu sits inside the More dropdown. Each entry depends on the count of
        ' its source object type: points to frames, lines to areas, areas to solids. Each also
        ' needs an unlocked model.
        l_zEditExtrude = z.DropDownItems.Item("EditExtrude")
        If nOrderOutForLoads_Point > 0 Then
            l_zEditExtrude.DropDownItems.Item("ExtrudePointsToFrames").Enabled = bModelIsUnLocked
        Else
            l_zEditExtrude.DropDownItems.Item("ExtrudePointsToFrames").Enabled = False
        End If
        If nOrderOnForLoads_Line > 0 Then
            l_zEditExtrude.DropDownItems.Item("ExtrudeLinesToAreas").Enabled = bModelIsUnLocked
            l_zEditExtrude.DropDownItems.Item("ConvertLinesToAreas").Enabled = bModelIsUnLocked
            l_zEditExtrude.DropDownItems.Item("AddAreasBetweenLines").Enabled = bModelIsUnLocked
        Else
            l_zEditExtrude.DropDownItems.Item("ExtrudeLinesToAreas").Enabled = False
            l_zEditExtrude.DropDownItems.Item("ConvertLinesToAreas").Enabled = False
            l_zEditExtrude.DropDownItems.Item("AddAreasBetweenLines").Enabled = False
        End If
        If nOrderOnForLoads_Area > 0 Then
            l_zEditExtrude.DropDownItems.Item("ExtrudeAreasToSolids").Enabled = bModelIsUnLocked
            l_zEditExtrude.DropDownItems.Item("ConvertAreasToSolids").Enabled = bModelIsUnLocked
            l_zEditExtrude.DropDownItems.Item("AddSolidsBetweenAreas").Enabled = bModelIsUnLocked
        Else
            l_zEditExtrude.DropDownItems.Item("ExtrudeAreasToSolids").Enabled = False
            l_zEditExtrude.DropDownItems.Item("ConvertAreasToSolids").Enabled = False
            l_zEditExtrude.DropDownItems.Item("AddSolidsBetweenAreas").Enabled = False
        End If
        ' The nested Extrude button is updated before its parent More button, so the parent's call
        ' sees the finished submenu.
        SetPanelButtonEnabled(l_zEditExtrude)

        SetPanelButtonEnabled(z)

        'Fix the Define tab
        z = Ribbon1.Tabs.Item("Advanced").Panels.Item("Define").Items.Item("Define")
        ' Most Define entries are set to True on every pass. Only GeneralizedDisplacements depends
        ' on model state: it needs at least one live point object.
        z.DropDownItems.Item("SectionProperties").Enabled = True
        z.DropDownItems.Item("MassSource").Enabled = True
        z.DropDownItems.Item("CoordinateSystemsGrids").Enabled = True
        z.DropDownItems.Item("JointConstraints").Enabled = True
        z.DropDownItems.Item("JointPatterns").Enabled = True
        z.DropDownItems.Item("Groups").Enabled = True
        z.DropDownItems.Item("SectionCuts").Enabled = True
        z.DropDownItems.Item("GeneralizedDisplacements").Enabled = bAnyAlivePointObjects
        z.DropDownItems.Item("Functions").Enabled = True
        z.DropDownItems.Item("NamedPropertySets").Enabled = True
        z.DropDownItems.Item("PushoverParameterSets").Enabled = True
        z.DropDownItems.Item("NamedSets").Enabled = True

        Dim l_zWalkThrough As ZENLELIXRibbon.RibbonButton
        'Fix the Define - SectionProperties Walkthrough
        l_zWalkThrough = z.DropDownItems.Item("SectionProperties")
        l_zWalkThrough.DropDownItems.Item("AreaSections").Enabled = True
        l_zWalkThrough.DropDownItems.Item("SolidProperties").Enabled = True
        l_zWalkThrough.DropDownItems.Item("FreqDepLinkProperties").Enabled = True
        l_zWalkThrough.DropDownItems.Item("HingeProperties").Enabled = True
        ' The walkthrough children are all forced on before the section properties button is
        ' passed on.
        SetPanelButtonEnabled(l_zWalkThrough)

        'Fix the Define - Functions Walkthrough
        l_zWalkThrough = z.DropDownItems.Item("Functions")
        l_zWalkThrough.DropDownItems.Item("FunctionSteadyState").Enabled = True
        l_zWalkThrough.DropDownItems.Item("FunctionPowerSpectralDensity").Enabled = True

        'Fix the Define - NamedPropertySets Walkthrough
        l_zWalkThrough = z.DropDownItems.Item("NamedPropertySets")
        l_zWalkThrough.DropDownItems.Item("NamedPropertySetFrameModifiers").Enabled = True
        l_zWalkThrough.DropDownItems.Item("NamedPropertySetAreaModifiers").Enabled = True
        l_zWalkThrough.DropDownItems.Item("NamedPropertySetFrameReleases").Enabled = True
        SetPanelButtonEnabled(l_zWalkThrough)


        'Fix the Define - PushoverParameterSets Walkthrough
        l_zWalkThrough = z.DropDownItems.Item("PushoverParameterSets")
        l_zWalkThrough.DropDownItems.Item("ForceVsDisplacement").Enabled = True
        l_zWalkThrough.DropDownItems.Item("ATC40CapacitySpectrum").Enabled = True
        l_zWalkThrough.DropDownItems.Item("FEMA356CoefficientMethod").Enabled = True
        l_zWalkThrough.DropDownItems.Item("FEMA440EquivalentLinearization").Enabled = True
        l_zWalkThrough.DropDownItems.Item("FEMA440DisplacementModification").Enabled = True

        SetPanelButtonEnabled(l_zWalkThrough)

        'Fix the Define - NamedSets Walkthrough
        l_zWalkThrough = z.DropDownItems.Item("NamedSets")
        l_zWalkThrough.DropDownItems.Item("Tables").Enabled = True
        ' Each named-set kind is offered only when a live load case of the matching kind exists;
        ' Tables is always on. For example, a model with only static linear cases enables
        ' VirtualWork and disables the other three.
        l_zWalkThrough.DropDownItems.Item("VirtualWork").Enabled = bAnyAliveStaticLinearCases
        l_zWalkThrough.DropDownItems.Item("PushoverNamedSets").Enabled = bAnyAliveStaticNonlinearCases
        l_zWalkThrough.DropDownItems.Item("JointTHResponseSpectra").Enabled = bAnyAliveModalHistOrDynamicCases
        l_zWalkThrough.DropDownItems.Item("PlotFunctionTraces").Enabled = bAnyAliveModalHistOrDynamicOrStaticNonlinearCases
        SetPanelButtonEnabled(l_zWalkThrough)


        SetPanelButtonEnabled(z)

        'Draw Group - first 3 buttons
        Ribbon1.Tabs.Item("Advanced").Panels.Item("Draw").Items.Item("SetSelectMode").Enabled = True
        ' Reshape takes the host's pw-specific answer directly, regardless of the lock.
        ' SetSelectMode above is always on.
        Ribbon1.Tabs.Item("Advanced").Panels.Item("Draw").Items.Item("SetReshapeObjectMode").Enabled = bAllowReshape
        ' Drawing tools need both an unlocked model and the host's per-tool permission. A locked
        ' model turns all eight off whatever the permissions say.
        If bModelIsUnLocked Then

            Ribbon1.Tabs.Item("Advanced").Panels.Item("Draw").Items.Item("DrawSpecialJoint").Enabled = bAllowPointTool
            Ribbon1.Tabs.Item("Advanced").Panels.Item("Draw").Items.Item("DrawFrameCableTendon").Enabled = bAllowLineTool
            Ribbon1.Tabs.Item("Advanced").Panels.Item("Draw").Items.Item("QuickDrawFramesCablesTendons").Enabled = bAllowAutoLineTool
            Ribbon1.Tabs.Item("Advanced").Panels.Item("Draw").Items.Item("QuickDrawBraces").Enabled = bAllowAutoBraceTool
            Ribbon1.Tabs.Item("Advanced").Panels.Item("Draw").Items.Item("QuickDrawSecondaryBeams").Enabled = bAllowAutoSecondTool
            Ribbon1.Tabs.Item("Advanced").Panels.Item("Draw").Items.Item("DrawPolyArea").Enabled = bAllowAreaTool
            Ribbon1.Tabs.Item("Advanced").Panels.Item("Draw").Items.Item("DrawRectangularArea").Enabled = bAllowRectAreaTool
            Ribbon1.Tabs.Item("Advanced").Panels.Item("Draw").Items.Item("QuickDrawAreas").Enabled = bAllowAutoAreaTool

        Else 'Not bModelIsUnLocked
            Ribbon1.Tabs.Item("Advanced").Panels.Item("Draw").Items.Item("DrawSpecialJoint").Enabled = False
            Ribbon1.Tabs.Item("Advanced").Panels.Item("Draw").Items.Item("DrawFrameCableTendon").Enabled = False
            Ribbon1.Tabs.Item("Advanced").Panels.Item("Draw").Items.Item("QuickDrawFramesCablesTendons").Enabled = False
            Ribbon1.Tabs.Item("Advanced").Panels.Item("Draw").Items.Item("QuickDrawBraces").Enabled = False
            Ribbon1.Tabs.Item("Advanced").Panels.Item("Draw").Items.Item("QuickDrawSecondaryBeams").Enabled = False
            Ribbon1.Tabs.Item("Advanced").Panels.Item("Draw").Items.Item("DrawPolyArea").Enabled = False
            Ribbon1.Tabs.Item("Advanced").Panels.Item("Draw").Items.Item("DrawRectangularArea").Enabled = False
            Ribbon1.Tabs.Item("Advanced").Panels.Item("Draw").Items.Item("QuickDrawAreas").Enabled = False
        End If

        'Draw Group - 4th in
        Ribbon1.Tabs.Item("Advanced").Panels.Item("Draw").Items.Item("DrawOneJointLink").Enabled = bModelIsUnLocked

        'Draw Group - 5th  in
        Ribbon1.Tabs.Item("Advanced").Panels.Item("Draw").Items.Item("DrawTwoJointLink").Enabled = bModelIsUnLocked

        'Draw Group - More
        z = Ribbon1.Tabs.Item("Advanced").Panels.Item("Draw").Items.Item("More")
        ' In this group only QuickDrawLink and NewLabels follow the lock. The section-cut and
        ' reference-line entries take the host permissions, and the developed elevation entry is
        ' always on.
        z.DropDownItems.Item("QuickDrawLink").Enabled = bModelIsUnLocked
        z.DropDownItems.Item("DrawSectionCut").Enabled = bAllowSectionCut
        z.DropDownItems.Item("DrawDevelopedElevationDefinition").Enabled = True
        z.DropDownItems.Item("DrawReferencePoint").Enabled = bAllowReferenceLineTool
        z.DropDownItems.Item("DrawEditGeneralReferenceLine").Enabled = bAllowGeneralReferenceLineTool
        z.DropDownItems.Item("NewLabels").Enabled = bModelIsUnLocked
        SetPanelButtonEnabled(z)


        ' Each flag is the unlocked state And a nonzero selection of that type. Example: an
        ' unlocked model with two curved frames and no straight ones gives bAssignFramesCurved =
        ' True and bAssignFramesStraight = False.
        bAssignPoints = bModelIsUnLocked And nOrderOutForLoads_Point > 0
        bAssignFramesStraight = bModelIsUnLocked And nOrderOnForLoads_FrameStraight > 0
        bAssignFramesCurved = bModelIsUnLocked And nOrderOnForLoads_FrameCurved > 0
        bAssignCables = bModelIsUnLocked And nOrderOnForLoads_Cable > 0
        bAssignTendons = bModelIsUnLocked And nOrderOnForLoads_Tendon > 0
        bAssignAreas = bModelIsUnLocked And nOrderOnForLoads_Area > 0
        bAssignSolids = bModelIsUnLocked And nOrderOnForLoads_Solid > 0
        bAssignLinks = bModelIsUnLocked And nOrderOnForLoads_Link > 0


        'Assign - Joints Group
        z = Ribbon1.Tabs.Item("Advanced").Panels.Item("Assign").Items.Item("Joints")
        ' Every joint assign item uses the same flag, so all eight switch together.
        z.DropDownItems.Item("PointRestraints").Enabled = bAssignPoints
        z.DropDownItems.Item("PointConstraints").Enabled = bAssignPoints
        z.DropDownItems.Item("PointSprings").Enabled = bAssignPoints
        z.DropDownItems.Item("PointPanelZones").Enabled = bAssignPoints
        z.DropDownItems.Item("PointMasses").Enabled = bAssignPoints
        z.DropDownItems.Item("PointLocalAxes").Enabled = bAssignPoints
        z.DropDownItems.Item("PointMergeNumber").Enabled = bAssignPoints
        z.DropDownItems.Item("JointPatterns").Enabled = bAssignPoints
        SetPanelButtonEnabled(z)

        'Assign - Frames Group
        z = Ribbon1.Tabs.Item("Advanced").Panels.Item("Assign").Items.Item("Frames")
        ' Most frame items accept either kind of frame. FrameEndSkews, FramePDeltaForce and
        ' FrameLane need straight frames, and FrameLane also needs a live lane. So in the
        ' curved-only example just those three are off.
        z.DropDownItems.Item("FrameSections").Enabled = bAssignFramesStraight Or bAssignFramesCurved
        z.DropDownItems.Item("FramePropertyModifiers").Enabled = bAssignFramesStraight Or bAssignFramesCurved
        z.DropDownItems.Item("FrameMaterialPropertyOverwrites").Enabled = bAssignFramesStraight Or bAssignFramesCurved
        z.DropDownItems.Item("FrameReleasesPartialFixity").Enabled = bAssignFramesStraight Or bAssignFramesCurved
        z.DropDownItems.Item("FrameLocalAxes").Enabled = bAssignFramesStraight Or bAssignFramesCurved
        z.DropDownItems.Item("FrameReverseConnectivity").Enabled = bAssignFramesStraight Or bAssignFramesCurved
        z.DropDownItems.Item("FrameEndLengthOffsets").Enabled = bAssignFramesStraight Or bAssignFramesCurved
        z.DropDownItems.Item("FrameInsertionPoint").Enabled = bAssignFramesStraight Or bAssignFramesCurved
        z.DropDownItems.Item("FrameEndSkews").Enabled = bAssignFramesStraight
        z.DropDownItems.Item("FrameFireproofing").Enabled = bAssignFramesStraight Or bAssignFramesCurved
        z.DropDownItems.Item("FrameOutputStations").Enabled = bAssignFramesStraight Or bAssignFramesCurved
        z.DropDownItems.Item("FramePDeltaForce").Enabled = bAssignFramesStraight
        z.DropDownItems.Item("FrameLane").Enabled = bAssignFramesStraight And bAnyAliveLanes
        z.DropDownItems.Item("FrameTensionCompressionLimits").Enabled = bAssignFramesStraight Or bAssignFramesCurved
        z.DropDownItems.Item("FrameHinges").Enabled = bAssignFramesStraight Or bAssignFramesCurved
        ' Hinge overwrites also require the GetFrameHingeAssignDimed result on top of a frame
        ' selection.
        If bNCFactorsOk Then
            z.DropDownItems.Item("FrameHingeOverwrites").Enabled = bAssignFramesStraight Or bAssignFramesCurved
        Else
            z.DropDownItems.Item("FrameHingeOverwrites").Enabled = False
        End If
        z.DropDownItems.Item("FrameLineSprings").Enabled = bAssignFramesStraight Or bAssignFramesCurved
        z.DropDownItems.Item("FrameLineMass").Enabled = bAssignFramesStraight Or bAssignFramesCurved
        z.DropDownItems.Item("FrameMaterialTemperature").Enabled = bAssignFramesStraight Or bAssignFramesCurved
        z.DropDownItems.Item("FrameAutomaticFrameMesh").Enabled = bAssignFramesStraight Or bAssignFramesCurved

        SetPanelButtonEnabled(z)

        'Assign - Areas Group
        z = Ribbon1.Tabs.Item("Advanced").Panels.Item("Assign").Items.Item("Areas")
        ' All area assign items share one flag, except that none here adds a further condition.
        z.DropDownItems.Item("AreaSections").Enabled = bAssignAreas
        z.DropDownItems.Item("AreaStiffnessModifiers").Enabled = bAssignAreas
        z.DropDownItems.Item("AreaMaterialPropertyOverwrites").Enabled = bAssignAreas
        z.DropDownItems.Item("AreaThicknessOverwrites").Enabled = bAssignAreas
        z.DropDownItems.Item("AreaLocalAxes").Enabled = bAssignAreas
        z.DropDownItems.Item("AreaReverseLocal3AxisDirection").Enabled = bAssignAreas
        z.DropDownItems.Item("AreaSprings").Enabled = bAssignAreas
        z.DropDownItems.Item("AreaMass").Enabled = bAssignAreas
        z.DropDownItems.Item("AreaMaterialTemperature").Enabled = bAssignAreas
        z.DropDownItems.Item("AreaAutomaticAreaMesh").Enabled = bAssignAreas
        z.DropDownItems.Item("AreaGenerateEdgeConstraints").Enabled = bAssignAreas
        SetPanelButtonEnabled(z)

        'Assign - More Group
        z = Ribbon1.Tabs.Item("Advanced").Panels.Item("Assign").Items.Item("More")
        z.DropDownItems.Item("AssignCable").Enabled = bAssignCables
        z.DropDownItems.Item("AssignTendon").Enabled = bAssignTendons
        z.DropDownItems.Item("AssignSolid").Enabled = bAssignSolids
        z.DropDownItems.Item("AssignLink").Enabled = bAssignLinks
        z.DropDownItems.Item("AssignToGroup").Enabled = bShowingSelects
        ' Regenerating hinge properties needs no selection: it needs only an unlocked model and
        ' the hinge flag.
        z.DropDownItems.Item("UpdateAllGeneratedHingeProperties").Enabled = bModelIsUnLocked And bNCFactorsOk
        z.DropDownItems.Item("ClearDisplayOfAssigns").Enabled = True
        ' Copying assigns needs a visible selection on an unlocked model.
        z.DropDownItems.Item("CopyAssigns").Enabled = bModelIsUnLocked And bShowingSelects
        ' PasteAssigns is enabled when any of the five copy-OK results is True, and each child
        ' below follows its own result. So the parent is never on while all its children are off.
        z.DropDownItems.Item("PasteAssigns").Enabled = bTempBoolean Or bTempBoolean2 Or bTempBoolean3 Or bTempBoolean4 Or bTempBoolean5

        Dim l_zWalkThroughMore As ZENLELIXRibbon.RibbonButton
        'Fix the Assign - More - AssignCable Walkthrough
        l_zWalkThroughMore = z.DropDownItems.Item("AssignCable")
        ' Each nested submenu repeats its parent entry's flag, so parent and children always
        ' agree.
        l_zWalkThroughMore.DropDownItems.Item("CableProperties").Enabled = bAssignCables
        l_zWalkThroughMore.DropDownItems.Item("CablePropertyModifiers").Enabled = bAssignCables
        l_zWalkThroughMore.DropDownItems.Item("CableMaterialPropertyOverwrites").Enabled = bAssignCables
        l_zWalkThroughMore.DropDownItems.Item("CableReverseConnectivity").Enabled = bAssignCables
        l_zWalkThroughMore.DropDownItems.Item("CableInsertionPoint").Enabled = bAssignCables
        l_zWalkThroughMore.DropDownItems.Item("CableOutputStations").Enabled = bAssignCables
        l_zWalkThroughMore.DropDownItems.Item("CableLineMass").Enabled = bAssignCables
        l_zWalkThroughMore.DropDownItems.Item("CableMaterialTemperature").Enabled = bAssignCables
        SetPanelButtonEnabled(l_zWalkThroughMore)

        'Fix the Assign - More - AssignTendon Walkthrough
        l_zWalkThroughMore = z.DropDownItems.Item("AssignTendon")
        l_zWalkThroughMore.DropDownItems.Item("TendonProperties").Enabled = bAssignTendons
        l_zWalkThroughMore.DropDownItems.Item("TendonLocalAxes").Enabled = bAssignTendons
        l_zWalkThroughMore.DropDownItems.Item("TendonTensionCompressionLimits").Enabled = bAssignTendons
        l_zWalkThroughMore.DropDownItems.Item("TendonMaterialTemperature").Enabled = bAssignTendons
        SetPanelButtonEnabled(l_zWalkThroughMore)

        'Fix the Assign - More - AssignSolid Walkthrough
        l_zWalkThroughMore = z.DropDownItems.Item("AssignSolid")
        l_zWalkThroughMore.DropDownItems.Item("SolidProperties").Enabled = bAssignSolids
        l_zWalkThroughMore.DropDownItems.Item("SolidLocalAxes").Enabled = bAssignSolids
        l_zWalkThroughMore.DropDownItems.Item("SolidSurfaceSprings").Enabled = bAssignSolids
        l_zWalkThroughMore.DropDownItems.Item("SolidMaterialTemperature").Enabled = bAssignSolids
        l_zWalkThroughMore.DropDownItems.Item("SolidSwitchFaces").Enabled = bAssignSolids
        l_zWalkThroughMore.DropDownItems.Item("SolidAutomaticSolidMesh").Enabled = bAssignSolids
        l_zWalkThroughMore.DropDownItems.Item("SolidGenerateEdgeConstraints").Enabled = bAssignSolids
        SetPanelButtonEnabled(l_zWalkThroughMore)

        'Fix the  Assign - More - AssignLink Walkthrough
        l_zWalkThroughMore = z.DropDownItems.Item("AssignLink")
        l_zWalkThroughMore.DropDownItems.Item("LinkProperties").Enabled = bAssignLinks
        l_zWalkThroughMore.DropDownItems.Item("LinkFreqDepLinkProperties").Enabled = bAssignLinks
        l_zWalkThroughMore.DropDownItems.Item("LinkLocalAxes").Enabled = bAssignLinks
        l_zWalkThroughMore.DropDownItems.Item("LinkReverseConnectivity").Enabled = bAssignLinks
        SetPanelButtonEnabled(l_zWalkThroughMore)


        'Fix the  Assign - More - CopyAssigns Paste Walkthrough
        l_zWalkThroughMore = z.DropDownItems.Item("PasteAssigns")
        ' Children map one-to-one onto the copy-OK results read for point, line, area, solid and
        ' link objects.
        l_zWalkThroughMore.DropDownItems.Item("PasteJointAssigns").Enabled = bTempBoolean
        l_zWalkThroughMore.DropDownItems.Item("PasteFrameCableTendonAssigns").Enabled = bTempBoolean2
        l_zWalkThroughMore.DropDownItems.Item("PasteAreaAssigns").Enabled = bTempBoolean3
        l_zWalkThroughMore.DropDownItems.Item("PasteSolidAssigns").Enabled = bTempBoolean4
        l_zWalkThroughMore.DropDownItems.Item("PasteLinkAssigns").Enabled = bTempBoolean5
        SetPanelButtonEnabled(l_zWalkThroughMore)


        SetPanelButtonEnabled(z)


        'AssignLoads Group
        z = Ribbon1.Tabs.Item("Advanced").Panels.Item("AssignLoads").Items.Item("Joints")
        ' Joint loads use the same unlocked-and-selected points rule as joint assigns.
        z.DropDownItems.Item("PointForces").Enabled = bAssignPoints
        z.DropDownItems.Item("PointDisplacements").Enabled = bAssignPoints
        z.DropDownItems.Item("PointVehicleResponseComponents").Enabled = bAssignPoints
        SetPanelButtonEnabled(z)

        'Assign frame loads pull down
        z = Ribbon1.Tabs.Item("Advanced").Panels.Item("AssignLoads").Items.Item("Frames")
        ' Unlike the assign group, every frame load accepts straight or curved frames.
        z.DropDownItems.Item("FrameGravityLoad").Enabled = bAssignFramesStraight Or bAssignFramesCurved
        z.DropDownItems.Item("FramePointLoad").Enabled = bAssignFramesStraight Or bAssignFramesCurved
        z.DropDownItems.Item("FrameDistributedLoad").Enabled = bAssignFramesStraight Or bAssignFramesCurved
        z.DropDownItems.Item("FrameTemperatureLoad").Enabled = bAssignFramesStraight Or bAssignFramesCurved
        z.DropDownItems.Item("FrameStrainLoad").Enabled = bAssignFramesStraight Or bAssignFramesCurved
        z.DropDownItems.Item("FrameDeformationLoad").Enabled = bAssignFramesStraight Or bAssignFramesCurved
        z.DropDownItems.Item("FrameTargetForceLoad").Enabled = bAssignFramesStraight Or bAssignFramesCurved
        z.DropDownItems.Item("FrameAutoWaveLoadingParameters").Enabled = bAssignFramesStraight Or bAssignFramesCurved
        z.DropDownItems.Item("FrameOpenStructureWindParameters").Enabled = bAssignFramesStraight Or bAssignFramesCurved
        z.DropDownItems.Item("FrameVehicleResponseComponents").Enabled = bAssignFramesStraight Or bAssignFramesCurved

        SetPanelButtonEnabled(z)

        'Assign Area Loads
        z = Ribbon1.Tabs.Item("Advanced").Panels.Item("AssignLoads").Items.Item("Areas")
        z.DropDownItems.Item("AreaGravityLoad").Enabled = bAssignAreas
        z.DropDownItems.Item("AreaUniformLoad").Enabled = bAssignAreas
        z.DropDownItems.Item("AreaUniformToFrameLoad").Enabled = bAssignAreas
        z.DropDownItems.Item("AreaSurfacePressureLoad").Enabled = bAssignAreas
        z.DropDownItems.Item("AreaPorePressureLoad").Enabled = bAssignAreas
        z.DropDownItems.Item("AreaTemperatureLoad").Enabled = bAssignAreas
        z.DropDownItems.Item("AreaStrainLoad").Enabled = bAssignAreas
        z.DropDownItems.Item("AreaRotateLoad").Enabled = bAssignAreas
        ' Wind pressure coefficients also require at least one wind load in the model.
        z.DropDownItems.Item("AreaWindPressureCoefficients").Enabled = bAssignAreas And bAnyWindLoads
        z.DropDownItems.Item("AreaVehicleResponseComponents").Enabled = bAssignAreas
        SetPanelButtonEnabled(z)

        'Assign Loads - More
        z = Ribbon1.Tabs.Item("Advanced").Panels.Item("AssignLoads").Items.Item("More")

        ' Each More entry and its nested loads submenu use the same per-type flag.
        z.DropDownItems.Item("CableLoads").Enabled = bAssignCables

        z.DropDownItems.Item("TendonLoads").Enabled = bAssignTendons

        z.DropDownItems.Item("SolidLoads").Enabled = bAssignSolids

        z.DropDownItems.Item("LinkLoads").Enabled = bAssignLinks

        'AssignLoads - More - Cable Loads Walkthrough
        l_zWalkThroughMore = z.DropDownItems.Item("CableLoads")
        l_zWalkThroughMore.DropDownItems.Item("CableGravityLoad").Enabled = bAssignCables
        l_zWalkThroughMore.DropDownItems.Item("CableDistributedLoad").Enabled = bAssignCables
        l_zWalkThroughMore.DropDownItems.Item("CableTemperatureLoad").Enabled = bAssignCables
        l_zWalkThroughMore.DropDownItems.Item("CableStrainLoad").Enabled = bAssignCables
        l_zWalkThroughMore.DropDownItems.Item("CableDeformationLoad").Enabled = bAssignCables
        l_zWalkThroughMore.DropDownItems.Item("CableTargetForceLoad").Enabled = bAssignCables
        l_zWalkThroughMore.DropDownItems.Item("CableVehicleResponseComponents").Enabled = bAssignCables
        SetPanelButtonEnabled(l_zWalkThroughMore)

        'AssignLoads - More - Tendon Loads Walkthrough
        l_zWalkThroughMore = z.DropDownItems.Item("TendonLoads")
        l_zWalkThroughMore.DropDownItems.Item("TendonGravityLoad").Enabled = bAssignTendons
        l_zWalkThroughMore.DropDownItems.Item("TendonForceStress").Enabled = bAssignTendons
        l_zWalkThroughMore.DropDownItems.Item("TendonTemperatureLoad").Enabled = bAssignTendons
        l_zWalkThroughMore.DropDownItems.Item("TendonStrainLoad").Enabled = bAssignTendons
        l_zWalkThroughMore.DropDownItems.Item("TendonDeformationLoad").Enabled = bAssignTendons
        l_zWalkThroughMore.DropDownItems.Item("TendonTargetForceLoad").Enabled = bAssignTendons
        l_zWalkThroughMore.DropDownItems.Item("TendonVehicleResponseComponents").Enabled = bAssignTendons
        SetPanelButtonEnabled(l_zWalkThroughMore)

        'AssignLoads - More - Solid Loads Walkthrough
        l_zWalkThroughMore = z.DropDownItems.Item("SolidLoads")
        l_zWalkThroughMore.DropDownItems.Item("SolidGravityLoad").Enabled = bAssignSolids
        l_zWalkThroughMore.DropDownItems.Item("SolidSurfacePressureLoad").Enabled = bAssignSolids
        l_zWalkThroughMore.DropDownItems.Item("SolidPorePressureLoad").Enabled = bAssignSolids
        l_zWalkThroughMore.DropDownItems.Item("SolidTemperatureLoad").Enabled = bAssignSolids
        l_zWalkThroughMore.DropDownItems.Item("SolidStrainLoad").Enabled = bAssignSolids
        l_zWalkThroughMore.DropDownItems.Item("SolidVehicleResponseComponents").Enabled = bAssignSolids
        SetPanelButtonEnabled(l_zWalkThroughMore)

        'AssignLoads - More - Link Loads Walkthrough
        l_zWalkThroughMore = z.DropDownItems.Item("LinkLoads")
        l_zWalkThroughMore.DropDownItems.Item("LinkGravityLoad").Enabled = bAssignLinks
        l_zWalkThroughMore.DropDownItems.Item("LinkVehicleResponseComponents").Enabled = bAssignLinks
        SetPanelButtonEnabled(l_zWalkThroughMore)

        ' The More button is updated after its four nested load submenus.
        SetPanelButtonEnabled(z)

        'Analyze Group
        z = Ribbon1.Tabs.Item("Advanced").Panels.Item("Analyze").Items.Item("Analyze")
        ' Creating the analysis model is offered only while it is not ready. ModelAlive stays
        ' enabled, and its check mark mirrors the GetAutoRunAnalysis result.
        z.DropDownItems.Item("CreateAnalysisModel").Enabled = Not bAnalysisModelReady
        z.DropDownItems.Item("ModelAlive").Enabled = True
        z.DropDownItems.Item("ModelAlive").Checked = bRunAnalysisReady
        SetPanelButtonEnabled(z)

        'FrameDesign - Steel Group
        z = Ribbon1.Tabs.Item("Advanced").Panels.Item("FrameDesign").Items.Item("Steel")
        z.DropDownItems.Item("SteelViewRevisePreferences").Enabled = True
        ' The overwrites and section-change items require at least one selected straight frame;
        ' curved frames do not count here.
        z.DropDownItems.Item("SteelViewReviseOverwrites").Enabled = nOrderOnForLoads_FrameStraight > 0
        z.DropDownItems.Item("SteelSelectDesignGroups").Enabled = True
        z.DropDownItems.Item("SteelSelectDesignCombos").Enabled = True
        z.DropDownItems.Item("SteelSetDisplacementTargets").Enabled = bAnyAliveStaticLinearCases
        z.DropDownItems.Item("SteelSetTimePeriodTargets").Enabled = bAnyAliveModalCases
        ' Starting a design check needs steel members and ready analysis results. The verify and
        ' reset items need only members, and the results items need existing steel design results.
        z.DropDownItems.Item("SteelStartDesignCheckOfStructure").Enabled = bHaveSteelMembers And bSapResultsReady
        z.DropDownItems.Item("SteelInteractiveSteelFrameDesign").Enabled = bResultsAvailable
        z.DropDownItems.Item("SteelDisplayDesignInformation").Enabled = bDefaultsSet
        z.DropDownItems.Item("SteelMakeAutoSelectSectionNull").Enabled = nOrderOnForLoads_FrameStraight > 0
        z.DropDownItems.Item("SteelChangeDesignSection").Enabled = nOrderOnForLoads_FrameStraight > 0
        z.DropDownItems.Item("SteelResetDesignSectionToLastAnalysis").Enabled = nOrderOnForLoads_FrameStraight > 0
        z.DropDownItems.Item("SteelVerifyAnalysisVsDesignSection").Enabled = bHaveSteelMembers
        z.DropDownItems.Item("SteelVerifyAllMembersPassed").Enabled = bResultsAvailable
        z.DropDownItems.Item("SteelResetAllSteelOverwrites").Enabled = bHaveSteelMembers
        z.DropDownItems.Item("SteelDeleteSteelDesignResults").Enabled = bResultsAvailable

        SetPanelButtonEnabled(z)

        'FrameDesign - Concrete Group
        z = Ribbon1.Tabs.Item("Advanced").Panels.Item("FrameDesign").Items.Item("Concrete")
        z.DropDownItems.Item("ConcreteViewRevisePreferences").Enabled = True
        z.DropDownItems.Item("ConcreteViewReviseOverwrites").Enabled = nOrderOnForLoads_FrameStraight > 0
        z.DropDownItems.Item("ConcreteSelectDesignCombos").Enabled = True
        ' Same tiers as the Steel group, driven by the concrete flags. There is no defaults-set
        ' tier, so the display item follows the concrete results flag.
        z.DropDownItems.Item("ConcreteStartDesignCheckOfStructure").Enabled = bHaveConcreteMembers And bSapResultsReady
        z.DropDownItems.Item("ConcreteInteractiveSteelFrameDesign").Enabled = bConcreteResultsAvailable
        z.DropDownItems.Item("ConcreteDisplayDesignInformation").Enabled = bConcreteResultsAvailable
        z.DropDownItems.Item("ConcreteChangeDesignSection").Enabled = nOrderOnForLoads_FrameStraight > 0
        z.DropDownItems.Item("ConcreteResetDesignSectionToLastAnalysis").Enabled = nOrderOnForLoads_FrameStraight > 0
        z.DropDownItems.Item("ConcreteVerifyAnalysisVsDesignSection").Enabled = bHaveConcreteMembers
        z.DropDownItems.Item("ConcreteVerifyAllMembersPassed").Enabled = bConcreteResultsAvailable
        z.DropDownItems.Item("ConcreteResetAllConcreteOverwrites").Enabled = bHaveConcreteMembers
        z.DropDownItems.Item("ConcreteDeleteConcreteDesignResults").Enabled = bConcreteResultsAvailable
        SetPanelButtonEnabled(z)

        z = Ribbon1.Tabs.Item("Advanced").Panels.Item("FrameDesign").Items.Item("More")
        ' Both items again require a selected straight frame.
        z.DropDownItems.Item("OverwriteFrameDesignProcedure").Enabled = nOrderOnForLoads_FrameStraight > 0
        z.DropDownItems.Item("LateralBracing").Enabled = nOrderOnForLoads_FrameStraight > 0
        ' This is the last panel button passed to SetPanelButtonEnabled. The Tools button is
        ' fetched next and handed to xMDIBridge.LoadTabAdvancedPlugIns with the plug-in count and
        ' names read in the Try.
        SetPanelButtonEnabled(z)

        'Tools Group
        'Walkthrough
        z = Ribbon1.Tabs.Item("Advanced").Panels.Item("Tools").Items.Item("Tools")

        'LoadPlugIns
        xMDIBridge.LoadTabAdvancedPlugIns(z, nNames, saNames)

    End Sub

#End Region

End Class
