' Brings the enabled, visible and checked state of the MDI form's toolstrip items into line with
' the current model, which is read through ribbon callbacks. SetNonMenuItems first reads the model
' flags and selection counts, then sets each strip's items directly. It then calls
' SetAllToolStripItemShow, which hides every item whose ToolBarDockHolder state is off. The order
' matters: the holder pass runs last, so its hiding overrides any Visible value set earlier, and
' SpecialCheckForLockUnLock runs before the main strip's pass so the lock and unlock buttons share
' one state.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing

Partial Public Class xMdi

    ''' <summary>
    ''' ws supplies the display orthoview, the grid value and the axes flag used below. Each named
    ''' item must exist on its strip, because ts.Items(name) returns Nothing for an unknown key and
    ''' the following property set would then throw.
    ''' </summary>
    Public Shared Function SetNonMenuItems(ByVal ws As SAP2000Form.WINDOWSTATEARRAY, ByVal ipw As Integer) As Boolean

        Dim B As Boolean
        Dim ts As System.Windows.Forms.ToolStrip
        Dim ddb As System.Windows.Forms.ToolStripDropDownButton
        Dim tiB As System.Windows.Forms.ToolStripButton
        Dim cssE As SAP2000Form.COORDSYSTEMARRAY
        Dim restrCssCall As Integer

        Dim modelIsUnlocked As Boolean
        ' Each callback fills its flag by reference before any item is touched. B receives the
        ' auto-run setting, which is later shown as the check mark on miAutoRunAnalysis.
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetModelIsUnlocked", modelIsUnlocked)
        Dim resultsReady As Boolean
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetSapResultsReady", resultsReady)
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAutoRunAnalysis", B)
        Dim showingSelects As Boolean
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetShowingSelects", showingSelects)
        Dim retVal As Boolean

        'set all non menu item enabled
        ts = xApplication.MDIMe.tsMain
        ' Everything on the main strip is enabled first, and later lines narrow particular items;
        ' those later assignments win only because they run after this block.
        ts.Items("miNewModel").Enabled = True
        ts.Items("miOpen").Enabled = True
        ts.Items("miSave").Enabled = True
        ts.Items("miPrintGraphics").Enabled = True 'Always enabled.
        ts.Items("miUndo").Enabled = True
        ts.Items("miRedo").Enabled = True
        ts.Items("miRefreshWindow").Enabled = True
        ts.Items("miLockModel").Enabled = True
        ts.Items("miUnLockModel").Enabled = True
        ts.Items("miRunAnalysis").Enabled = True
        ts.Items("miAutoRunAnalysis").Enabled = True

        ts.Items("miRubberBandZoom").Enabled = True
        ts.Items("miRestoreFullView").Enabled = True
        ts.Items("miPreviousZoom").Enabled = True
        ts.Items("miZoomInOneStep").Enabled = True
        ts.Items("miZoomOutOneStep").Enabled = True
        ts.Items("miPan").Enabled = True


        ts.Items("tiSetDefault3DView").Enabled = True
        ts.Items("tiSetXY_View").Enabled = True
        ts.Items("tiSetXZ_View").Enabled = True
        ts.Items("tiSetYZ_View").Enabled = True
        ts.Items("tiSetRT_View").Enabled = True
        ts.Items("tiSetRZ_View").Enabled = True
        ts.Items("tiSetTZ_View").Enabled = True
        ts.Items("miShowNamedView").Enabled = True
        ts.Items("tiRotate3DView").Enabled = True
        ts.Items("tiPerspective").Enabled = True
        ts.Items("tiUp").Enabled = True
        ts.Items("tiDown").Enabled = True
        ts.Items("tiObjectShrinkToggle").Enabled = True

        ts.Items("miSetElements").Enabled = True
        ts.Items("miAssigntoGroup").Enabled = showingSelects

        ' Rotation is allowed only when Orthoview is 0, which overrides the blanket True set
        ' above.
        If ws.Display.Orthoview = 0 Then
            ts.Items("tiRotate3DView").Enabled = True
        Else
            ts.Items("tiRotate3DView").Enabled = False
        End If
        '
        restrCssCall = cSapDataStructures.PresentCoordSystem
        cssE = cSapDataStructures.CoordSystem(restrCssCall)
        Dim presentCoordBtn As Integer
        presentCoordBtn = cSapDataStructures.PresentCoordSysBtn
        If restrCssCall <> 0 Then
            If cssE.CoordType <> 0 Then
                If presentCoordBtn <> cssE.CoordType Then
                    presentCoordBtn = cssE.CoordType
                    If presentCoordBtn = 1 Or presentCoordBtn = 3 Then
                        ts.Items("tiSetXY_View").Visible = True
                        ts.Items("tiSetXZ_View").Visible = True
                        ts.Items("tiSetYZ_View").Visible = True
                        ts.Items("tiSetRT_View").Visible = False
                        ts.Items("tiSetRZ_View").Visible = False
                        ts.Items("tiSetTZ_View").Visible = False
                    Else
                        ts.Items("tiSetXY_View").Visible = False
                        ts.Items("tiSetXZ_View").Visible = False
                        ts.Items("tiSetYZ_View").Visible = False
                        ts.Items("tiSetRT_View").Visible = True
                        ts.Items("tiSetRZ_View").Visible = True
                        ts.Items("tiSetTZ_View").Visible = True
                    End If
                End If
            End If
        End If
        ' This overrides the True set earlier, so named views stay disabled until at least one
        ' NamedDisplay entry is alive.
        ts.Items("miShowNamedView").Enabled = cSapDataStructures.CheckAnyAlive("NamedDisplay")

        ' Up and down are the inverse of rotation: they are disabled exactly when Orthoview is 0.
        If ws.Display.Orthoview = 0 Then
            ts.Items("tiUp").Enabled = False
            ts.Items("tiDown").Enabled = False
        Else
            ts.Items("tiUp").Enabled = True
            ts.Items("tiDown").Enabled = True
        End If


        ' Only one of the lock and unlock buttons is visible at a time, and its check mark is on
        ' only while the model is locked. With Option Strict Off, assigning ts.Items to a
        ' ToolStripButton is an implicit cast that throws if the item is of another type.
        If modelIsUnlocked Then
            ts.Items("miLockModel").Visible = False
            ts.Items("miUnLockModel").Visible = True
            tiB = ts.Items("miUnLockModel")
            tiB.Checked = False
        Else
            ts.Items("miLockModel").Visible = True
            ts.Items("miUnLockModel").Visible = False
            tiB = ts.Items("miLockModel")
            tiB.Checked = True
        End If
        tiB = ts.Items("miAutoRunAnalysis")
        tiB.Checked = B
        ' The ddb drop-down on every strip is forced visible and enabled, and
        ' SetOneToolStripItemShow also forces it on, so the holder state can never hide it.
        ts.Items("ddb").Visible = True
        ts.Items("ddb").Enabled = True
        ts = Nothing
        '___________________________________________________________________

        ts = xApplication.MDIMe.tsDisplay
        ts.Items("miShowUndeformedShape").Enabled = True

        ' Items that show results are usable only after an analysis has produced results.
        ts.Items("miShowDeformedShape").Enabled = resultsReady
        ts.Items("miShowElementForces/Stresses").Enabled = resultsReady
        ' Each force or stress sub-entry is enabled only if the model holds at least one object of
        ' the matching kind; joint forces have no such condition.
        ddb = ts.Items("miShowElementForces/Stresses")
        With ddb
            Dim tiiMI As System.Windows.Forms.ToolStripItem
            .DropDown.Items("miShowJointForces").Enabled = True
            tiiMI = .DropDown.Items("miShowJointForces")
            .DropDown.Items("miShowFrameForces").Enabled = cSapDataStructures.CheckAnyAlive("LineObjects")
            tiiMI = .DropDown.Items("miShowFrameForces")

            .DropDown.Items("miShowAreasForces/Stresses").Enabled = cSapDataStructures.CheckAnyAlive("ShellObjects")
            tiiMI = .DropDown.Items("miShowAreasForces/Stresses")

            .DropDown.Items("miShowPlaneStresses").Enabled = cSapDataStructures.CheckAnyAlive("PlaneObjects")
            tiiMI = .DropDown.Items("miShowPlaneStresses")

            .DropDown.Items("miShowAsolidStresses").Enabled = cSapDataStructures.CheckAnyAlive("AsolidObjects")
            tiiMI = .DropDown.Items("miShowAsolidStresses")

            .DropDown.Items("miShowSolidStresses").Enabled = cSapDataStructures.CheckAnyAlive("SolidObjects")
            tiiMI = .DropDown.Items("miShowSolidStresses")

            .DropDown.Items("miShowLinkForces").Enabled = cSapDataStructures.CheckAnyAlive("NLLinkObjects")
            tiiMI = .DropDown.Items("miShowLinkForces")
        End With

        ts.Items("miShowNamedDisplay").Enabled = cSapDataStructures.CheckAnyAlive("NamedDisplay")

        ts.Items("tiShowJointLoads").Enabled = cSapDataStructures.CheckAnyAlive("PointObjects")
        ts.Items("tiShowFrameLoads").Enabled = cSapDataStructures.CheckAnyAlive("LineObjects")
        ts.Items("tiShowAreaLoads").Enabled = cSapDataStructures.CheckAnyAlive("AreaObjects")
        ts.Items("miShowTables").Enabled = True

        ' The energy diagram needs both analysis results and at least one virtual-work case, while
        ' the response-spectrum and plot-function items need only response-spectrum cases.
        ts.Items("tiShowEnergy/VirtualWorkDiagram").Enabled = resultsReady And cSapDataStructures.CheckAnyVirtualWorkCases
        ts.Items("tiShowResponseSpectrumCurves").Enabled = cSapDataStructures.CheckAnyRSCcases
        ts.Items("tiShowPlotFunctions").Enabled = cSapDataStructures.CheckAnyRSCcases

        Dim x As Boolean
        ' Pushover availability comes from a callback rather than from cSapDataStructures, so x is
        ' filled by reference here.
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnySPCCases", x)
        ts.Items("tiShowStaticPushoverCurve").Enabled = x
        ts.Items("ddb").Visible = True
        ts.Items("ddb").Enabled = True
        ts = Nothing


        '___________________________________________________________________
        ts = xApplication.MDIMe.tsDesign

        ts.Items("miSteelFrameDesign").Enabled = True
        ts.Items("miConcreteFrameDesign").Enabled = True
        ts.Items("tiAluminumFrameDesign").Enabled = True
        ts.Items("tiCold-FormedSteelFrameDesign").Enabled = True
        ts.Items("ddb").Visible = True
        ts.Items("ddb").Enabled = True
        ts = Nothing


        ' Selection counts are gathered once and reused by the assign and edit strips below.
        ' nbrPoints is reset to 0 before its callback.
        Dim [select] As Boolean
        Dim copyPoint, copyLine, copyArea, copySolid, copyNLLink As Boolean
        Dim lockok As Boolean
        Dim nbrPoints, nbrLineObjs, nbrFrmObjs, nbrStFrms, nbrCvFrms, nbrCables, nbrTendons, nbrAreas, nbrSolids, nbrNLLinks As Integer
        '
        nbrPoints = 0
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetFrameHingeAssignDimed", [select])
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedPointObjects", nbrPoints)
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedLineObjects", nbrLineObjs)
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedFrameObjects", nbrFrmObjs)
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedFrameStraightObjects", nbrStFrms)
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedFrameCurvedObjects", nbrCvFrms)

        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedCableObjects", nbrCables)
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedTendonObjects", nbrTendons)
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedAreaObjects", nbrAreas)
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedSolidObjects", nbrSolids)
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedNLLinkObjects", nbrNLLinks)

        copyPoint = False
        copyLine = False
        copyArea = False
        copySolid = False
        copyNLLink = False

        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetCopyObjectOKPoint", copyPoint)
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetCopyObjectOKLine", copyLine)
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetCopyObjectOKArea", copyArea)
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetCopyObjectOKSolid", copySolid)
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetCopyObjectOKNLLink", copyNLLink)

        '___________________________________________________________________
        lockok = modelIsUnlocked And nbrAreas > 0
        ts = xApplication.MDIMe.tsAssignArea

        ts.Items("miAssignAreaSections").Enabled = lockok
        ts.Items("miAreaStiffnessModifiers").Enabled = lockok
        ts.Items("miAreaLocalAxes").Enabled = lockok
        ts.Items("miAreaSprings").Enabled = lockok
        ts.Items("miAreaMass").Enabled = lockok
        ts.Items("miAreaUniform").Enabled = lockok
        ts.Items("miAreaTemperature").Enabled = lockok
        ts.Items("ddb").Visible = True
        ts.Items("ddb").Enabled = True
        ts = Nothing
        '___________________________________________________________________
        lockok = modelIsUnlocked And nbrLineObjs > 0
        ts = xApplication.MDIMe.tsAssignLine

        ts.Items("miFrameProperty").Enabled = lockok
        ts.Items("miFrameReleases/PartialFixity").Enabled = lockok
        ts.Items("miFrameEndOffsets").Enabled = lockok
        ts.Items("miFrameOutputStations").Enabled = lockok
        ts.Items("miFrameLocalAxes").Enabled = lockok
        ts.Items("miFrameLineSprings").Enabled = lockok
        ts.Items("miFrameLineMass").Enabled = lockok
        ts.Items("miFramePoint").Enabled = lockok
        ts.Items("miFrameDistributed").Enabled = lockok
        ts.Items("miFrameMatTemps").Enabled = lockok

        ts.Items("ddb").Visible = True
        ts.Items("ddb").Enabled = True
        ts = Nothing
        '___________________________________________________________________
        lockok = modelIsUnlocked And nbrPoints > 0
        ts = xApplication.MDIMe.tsAssignPoint

        ts.Items("miRestraints").Enabled = lockok
        ts.Items("miSprings").Enabled = lockok
        ts.Items("miMasses").Enabled = lockok
        ts.Items("miPanelZones").Enabled = lockok
        ts.Items("miForces").Enabled = lockok
        ts.Items("miDisplacements").Enabled = lockok
        ts.Items("ddb").Visible = True
        ts.Items("ddb").Enabled = True
        ts = Nothing
        '___________________________________________________________________
        Dim ModelOpen As Boolean
        ' Define items depend only on whether a model is open, not on lock state or selection.
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetModelOpen", ModelOpen)
        ts = xApplication.MDIMe.tsDefine

        ts.Items("miMaterials").Enabled = ModelOpen
        ts.Items("miFrameSections").Enabled = ModelOpen
        ts.Items("miAreaSections").Enabled = ModelOpen
        ts.Items("miLinkProperties").Enabled = ModelOpen
        ts.Items("miMassSource").Enabled = ModelOpen
        ts.Items("miJointConstraints").Enabled = ModelOpen
        ts.Items("miLoadPattern").Enabled = ModelOpen
        ts.Items("miResponseSpectrumFunctions").Enabled = ModelOpen
        ts.Items("miTimeHistoryFunctions").Enabled = ModelOpen

        ts.Items("miLoadCase").Enabled = ModelOpen
        ts.Items("miLoadCombination").Enabled = ModelOpen


        ts.Items("ddb").Visible = True
        ts.Items("ddb").Enabled = True
        ts = Nothing
        '___________________________________________________________________
        ts = xApplication.MDIMe.tsEdit

        ' Copy needs only a visible selection, whereas Cut, Delete, Replicate and Move also
        ' require an unlocked model. Paste requires an unlocked model and plain text on the
        ' clipboard.
        ts.Items("miCut").Enabled = showingSelects And modelIsUnlocked
        ts.Items("miCopy").Enabled = showingSelects
        ts.Items("miPaste").Enabled = modelIsUnlocked And My.Computer.Clipboard.ContainsText(TextDataFormat.Text)
        ts.Items("miDelete").Enabled = showingSelects And modelIsUnlocked
        ts.Items("miReplicate").Enabled = showingSelects And modelIsUnlocked
        ' Merging and aligning points need at least one selected point object, whatever else is
        ' selected.
        ts.Items("miMergePoints").Enabled = nbrPoints > 0 And modelIsUnlocked
        ts.Items("miAlignPoints").Enabled = nbrPoints > 0 And modelIsUnlocked
        ts.Items("miMove").Enabled = showingSelects And modelIsUnlocked

        ts.Items("miDivideAreas").Enabled = nbrAreas > 0 And modelIsUnlocked
        ts.Items("miJoinFrames").Enabled = nbrLineObjs > 0 And modelIsUnlocked
        ts.Items("miDivideFrames").Enabled = nbrLineObjs > 0 And modelIsUnlocked

        ts.Items("ddb").Visible = True
        ts.Items("ddb").Enabled = True
        ts = Nothing
        '___________________________________________________________________


        '___________________________________________________________________
        ts = xApplication.MDIMe.tsView

        ts.Items("tiShowJoints").Enabled = True
        ts.Items("tiShowFrames").Enabled = True
        ts.Items("tiShowShells").Enabled = True
        ts.Items("tiShowGrid").Enabled = True

        tiB = ts.Items("tiShowGrid")
        ' The grid shows as checked when the absolute value of ws.grid is 1, so both 1 and -1 tick
        ' it, while 0 or 2 leave it unchecked.
        tiB.Checked = Math.Abs(ws.grid) = 1
        ts.Items("miShowAxes").Enabled = True
        tiB = ts.Items("miShowAxes")
        tiB.Checked = ws.Axes
        ts.Items("miShowSelectionOnly").Enabled = showingSelects
        ts.Items("miShowAll").Enabled = True
        ts.Items("ddb").Visible = True
        ts.Items("ddb").Enabled = True
        ts = Nothing

        ' Per-strip hiding from the dock holders runs only after all enabled flags are set, so it
        ' overrides the Visible values set above. Separator tidying comes last.
        SetDesignToolbar()
        SetAllToolStripItemShow(True)

        HideDefaultToolstripsSeparatorsForAll(True)
        Return retVal
        '___________________________________________________________________
    End Function

    ''' <summary>
    ''' With True it processes the nine strips set by SetNonMenuItems, handling the main strip's
    ''' lock pair first. With False it processes only the draw, select and snap strips.
    ''' </summary>
    Public Shared Function SetAllToolStripItemShow(ByVal SetNonMenu As Boolean) As Boolean

        If SetNonMenu Then
            SpecialCheckForLockUnLock(xApplication.MDIMe.tsMain)
            SetOneToolStripItemShow(xApplication.MDIMe.tsMain)
            SetOneToolStripItemShow(xApplication.MDIMe.tsDisplay)
            SetOneToolStripItemShow(xApplication.MDIMe.tsDesign)
            SetOneToolStripItemShow(xApplication.MDIMe.tsView)
            SetOneToolStripItemShow(xApplication.MDIMe.tsDefine)
            SetOneToolStripItemShow(xApplication.MDIMe.tsEdit)
            SetOneToolStripItemShow(xApplication.MDIMe.tsAssignPoint)
            SetOneToolStripItemShow(xApplication.MDIMe.tsAssignLine)
            SetOneToolStripItemShow(xApplication.MDIMe.tsAssignArea)
        Else
            SetOneToolStripItemShow(xApplication.MDIMe.tsDraw)
            SetOneToolStripItemShow(xApplication.MDIMe.tsSelect)
            SetOneToolStripItemShow(xApplication.MDIMe.tsSnap)
        End If

    End Function

    ''' <summary>
    ''' The holder's ItemState is indexed by each item's position in ts.Items, so the positions of
    ''' miLockModel and miUnLockModel are found first. If either position is on, both are switched
    ''' on, so whichever button the lock state makes visible is not hidden later.
    ''' </summary>
    Public Shared Function SpecialCheckForLockUnLock(ByVal ts As System.Windows.Forms.ToolStrip) As Boolean
        Dim tiI As System.Windows.Forms.ToolStripItem
        Dim tto As ToolBarDockHolder
        tto = xApplication.MDIMe.m_ToolBarManager.GetHolder(ts)
        ' Strips without a holder are left untouched.
        If tto Is Nothing Then Exit Function
        '

        Dim lockIndex As Integer
        Dim unLockIndex As Integer
        lockIndex = -1
        unLockIndex = -1
        ' m counts every item, separators included, so it matches the positional index used by
        ' ItemState.
        Dim m As Integer = 0
        For Each tiI In ts.Items
            If tiI.Name = "miLockModel" Then
                lockIndex = m
            End If
            If tiI.Name = "miUnLockModel" Then
                unLockIndex = m
            End If
            m = m + 1
        Next
        ' The pair is adjusted only when both items are present on the strip.
        If lockIndex > -1 And unLockIndex > -1 Then

            ' For example, if lock is on and unlock is off, both become on.
            ' SetOneToolStripItemShow then keeps the unlock button once the model is unlocked.
            If tto.ItemState(lockIndex) Or tto.ItemState(unLockIndex) Then
                tto.ItemState(lockIndex) = True
                tto.ItemState(unLockIndex) = True
            Else 'if both are off
                ' When both are off, the matching entries inside the ddb drop-down are checked
                ' instead, and the holder state is left as it is.
                Dim tiiII As System.Windows.Forms.ToolStripItem
                tiiII = ts.Items("ddb")

                ' The type test guards the CType below against a missing ddb item or one of
                ' another type.
                If Not tiiII Is Nothing AndAlso TypeOf tiiII Is System.Windows.Forms.ToolStripDropDownButton Then

                    With CType(tiiII, System.Windows.Forms.ToolStripDropDownButton)

                        Dim i As System.Windows.Forms.ToolStripItem
                        For Each i In .DropDownItems
                            If TypeOf i Is System.Windows.Forms.ToolStripMenuItem Then
                                Dim mi As System.Windows.Forms.ToolStripMenuItem
                                mi = CType(i, System.Windows.Forms.ToolStripMenuItem)
                                If mi.Name = "miLockModel" Then mi.Checked = True
                                If mi.Name = "miUnLockModel" Then mi.Checked = True

                            End If
                        Next i
                    End With
                End If
            End If
        End If
        Return True

    End Function

    ''' <summary>
    ''' Walks the items with the same positional index as ItemState and hides each item whose state
    ''' is off. The ddb item is forced visible and its state set on. The implicit cast of
    ''' ts.Items("ddb") at the top runs outside the Try, so an item of the wrong type throws to the
    ''' caller.
    ''' </summary>
    Public Shared Function SetOneToolStripItemShow(ByVal ts As System.Windows.Forms.ToolStrip) As Boolean

        Dim ddb As System.Windows.Forms.ToolStripDropDownButton
        Dim tiI As System.Windows.Forms.ToolStripItem
        ddb = ts.Items("ddb")
        Dim tto As ToolBarDockHolder
        Dim m As Integer
        Try

            tto = xApplication.MDIMe.m_ToolBarManager.GetHolder(ts)
            ' Exit Try skips the loop when the strip has no holder, and nothing is hidden.
            If tto Is Nothing Then Exit Try
            m = 0

            For Each tiI In ts.Items
                If tiI.Name = "ddb" Then
                    tiI.Visible = True
                    tto.ItemState(m) = True
                End If
                ' This pass only hides; items whose state is on keep whatever visibility was set
                ' earlier, such as the coordinate-system view buttons.
                If Not tto.ItemState(m) Then
                    If tiI.Visible Then tiI.Visible = False
                End If
                m = m + 1
            Next tiI


        Catch ex As Exception


        End Try
    End Function

End Class
