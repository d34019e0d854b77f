' Refreshes the enabled, visible and checked states of the main window's Define, Bridge and Draw
' menus. Each function takes its menu from xApplication.MDIMe, looks up dropdown items by their
' name key, and reaches nested submenus by casting a parent item to ToolStripMenuItem and opening
' a further With block. Most items are switched on unconditionally. The rest depend on whether
' cSapDataStructures.CheckAnyAlive reports objects of a category, on the model-unlocked flag read
' through the ribbon callback object, and, for Draw, on the state of the window numbered by
' xApplication.PresentWindow. None of the functions assigns a return value, so each one yields the
' Boolean default, False.
Partial Public Class xMdi

#Region "Update Form Menu Items"
    ''' <summary>
    ''' Enables almost every Define entry with no condition and hides the heat-transfer and
    ''' cable-modifier entries. Only the four entries under miNamedSets depend on model data.
    ''' </summary>
    Public Shared Function SetMenuDefine() As Boolean
        Dim ResourceDirectory As String = xApplication.ResourceDirectory
        ' ****************************************
        '  Update the menu commands (Define)

        Dim mnuDefine As ToolStripMenuItem = xApplication.MDIMe.mnuDefine

        ' Items are found through the string indexer of the dropdown collection, which returns
        ' Nothing when no item has that name, so a key that does not match a menu item's Name
        ' raises a NullReferenceException when its property is set.
        With mnuDefine
            ' Define
            .DropDown.Items("miMaterials").Enabled = True
            .DropDown.Items("miSectionProperties").Enabled = True
            ' Inside this nested With, the leading dot refers to the submenu, so these keys are
            ' looked up among its children, not in the top-level Define list. The DirectCast
            ' throws if the named item is not a ToolStripMenuItem.
            With DirectCast(.DropDown.Items("miSectionProperties"), ToolStripMenuItem)
                .DropDown.Items("miFrameSections").Enabled = True
                .DropDown.Items("miPTTendonProperties").Enabled = True
                .DropDown.Items("miCableProperties").Enabled = True ' v14
                .DropDown.Items("miAreaSections").Enabled = True
                .DropDown.Items("miSolidProperties").Enabled = True
                .DropDown.Items("miReinforcementBarSizes").Enabled = True
                .DropDown.Items("miLinkProperties").Enabled = True  ' v13
                .DropDown.Items("miDefineFrequencyDepLinkProps").Enabled = True  ' v14  ' was miDefineFreqDepLink
                .DropDown.Items("miHingeProperties").Enabled = True  ' v13
            End With
            .DropDown.Items("miMassSource").Enabled = True
            .DropDown.Items("miCoordinateSystems/Grids").Enabled = True
            .DropDown.Items("miJointConstraints").Enabled = True
            .DropDown.Items("miJointPatterns").Enabled = True
            .DropDown.Items("miGroups").Enabled = True
            .DropDown.Items("miSectionCuts").Enabled = True
            .DropDown.Items("miGeneralizedDisplacements").Enabled = True
            .DropDown.Items("miFunctions").Enabled = True
            With DirectCast(.DropDown.Items("miFunctions"), ToolStripMenuItem)
                .DropDown.Items("miResponseSpectrumFunctions").Enabled = True
                .DropDown.Items("miTimeHistoryFunctions").Enabled = True
                .DropDown.Items("miPowerSpectralDensityFunctions").Enabled = True
                .DropDown.Items("miSteadyStateFunctions").Enabled = True
                ' The heat-transfer function entry is hidden rather than disabled, so it does not
                ' appear in the submenu at all.
                .DropDown.Items("miHeatTransferFunctions").Visible = False
            End With
            .DropDown.Items("miLoadPattern").Enabled = True
            .DropDown.Items("miLoadCase").Enabled = True
            '  All kinds of Load Cases

            .DropDown.Items("miLoadCombination").Enabled = True
            .DropDown.Items("miBridgeLoads").Enabled = True
            With DirectCast(.DropDown.Items("miBridgeLoads"), ToolStripMenuItem)
                .DropDown.Items("miLanesOld").Enabled = True
                .DropDown.Items("miVehiclesOld").Enabled = True
                .DropDown.Items("miVehicleClassesOld").Enabled = True
                .DropDown.Items("miBridgeResponsesOld").Enabled = True
            End With
            ' The whole heat-transfer submenu is hidden, so the children enabled just below cannot
            ' be reached while it stays invisible.
            .DropDown.Items("miHeatTransfer").Visible = False
            With DirectCast(.DropDown.Items("miHeatTransfer"), ToolStripMenuItem)
                .DropDown.Items("miHeatLoadCases").Enabled = True
                .DropDown.Items("miHeatAnalysisCases").Enabled = True
                .DropDown.Items("miHeatCombinations").Enabled = True
            End With

            .DropDown.Items("miNamedPropertySets").Enabled = True
            With DirectCast(.DropDown.Items("miNamedPropertySets"), ToolStripMenuItem)
                .DropDown.Items("miFrameModifiersNamed").Enabled = True
                ' Of the named modifier and release sets, only the cable entry is hidden; the
                ' other three stay visible and enabled.
                .DropDown.Items("miCableModifiersNamed").Visible = False
                .DropDown.Items("miAreaModifiersNamed").Enabled = True
                .DropDown.Items("miFrameReleasesNamed").Enabled = True
            End With

            .DropDown.Items("miPushoverParameterSets").Enabled = True
            ' Pushover stuff
            With DirectCast(.DropDown.Items("miPushoverParameterSets"), ToolStripMenuItem)
                .DropDown.Items("miPOForceDisplacement").Enabled = True
                .DropDown.Items("miPOATC40CapacitySpectrum").Enabled = True
                .DropDown.Items("miPOFEMA356CoefficientMethod").Enabled = True
                .DropDown.Items("miPOFEMA440EquivalentLinearization").Enabled = True
                .DropDown.Items("miPOFEMA440DisplacementModification").Enabled = True
            End With

            .DropDown.Items("miNamedSets").Enabled = True
            With DirectCast(.DropDown.Items("miNamedSets"), ToolStripMenuItem)
                .DropDown.Items("miModelDefinitionTables").Enabled = True
                ' These four entries take the Boolean that CheckAnyAlive returns for the given
                ' category key; when it returns False, the entry is shown greyed out instead of
                ' hidden.
                .DropDown.Items("miVirtualWork").Enabled = cSapDataStructures.CheckAnyAlive("StaticLinear")
                .DropDown.Items("miNonlinearStaticCurves").Enabled = cSapDataStructures.CheckAnyAlive("StaticNLs")
                .DropDown.Items("miJointTHResponseSpectra").Enabled = cSapDataStructures.CheckAnyAlive("ModalHistOrDynamic")
                ' Uses one combined category key rather than two separate checks, so a single call
                ' decides this entry.
                .DropDown.Items("miPlotFunctionTraces").Enabled = cSapDataStructures.CheckAnyAlive("ModalHistOrDynamicOrStaticNL")
            End With
        End With
    End Function

    ''' <summary>
    ''' Builds the Bridge menu state from model data and two flags obtained through the ribbon
    ''' callback, then hides the whole menu.
    ''' </summary>
    Public Shared Function SetMenuBridge() As Boolean
        Dim ResourceDirectory As String = xApplication.ResourceDirectory
        ' ****************************************
        '  Update the menu commands (Bridge)

        Dim mnuBridge As ToolStripMenuItem = xApplication.MDIMe.mnuBridge

        ' Starts as False, so the model counts as locked unless the callback for
        ' GetModelIsUnlocked sets the variable to True.
        Dim UnlockedModel As Boolean = False
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetModelIsUnlocked", UnlockedModel)
        ' Has no explicit initializer, so it begins at the language default, False, until the
        ' GetAutoUpdateBridgeObjects callback sets it.
        Dim AutoUpdateBridgeObjects As Boolean
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAutoUpdateBridgeObjects", AutoUpdateBridgeObjects)

        With mnuBridge
            ' Bridge
            .DropDown.Items("miBridgeWizard").Enabled = True
            .DropDown.Items("miLayoutLines").Enabled = True
            .DropDown.Items("miBridgeDeckSections").Enabled = True
            .DropDown.Items("miBridgeDiaphragms").Enabled = True
            .DropDown.Items("miBridgeRestrainers").Enabled = True
            .DropDown.Items("miBridgeBearings").Enabled = True
            .DropDown.Items("miBridgeFoundationSprings").Enabled = True
            .DropDown.Items("miAbutments").Enabled = True
            .DropDown.Items("miBents").Enabled = True
            .DropDown.Items("miParametricVariations").Enabled = True
            ' Requires both a live layout and a live section. VB's And does not short-circuit, so
            ' both CheckAnyAlive calls always run; for example, layouts present but no sections
            ' gives True And False, which disables the entry.
            .DropDown.Items("miBridgeObjects").Enabled = cSapDataStructures.CheckAnyAlive("BridgeLayout") And cSapDataStructures.CheckAnyAlive("BridgeSection")
            ' The linked-bridge update needs both an unlocked model and at least one live bridge
            ' object; a locked model disables it even when bridge objects exist.
            .DropDown.Items("miUpdateLinkedBridge").Enabled = UnlockedModel And (cSapDataStructures.CheckAnyAlive("BridgeObject"))
            .DropDown.Items("miBridgeAutoUpdate").Enabled = True
            .DropDown.Items("miLanes").Enabled = True
            .DropDown.Items("miVehicles").Enabled = True
            ' Vehicle classes are offered only when CheckAnyAlive reports a live vehicle.
            .DropDown.Items("miVehicleClasses").Enabled = cSapDataStructures.CheckAnyAlive("Vehicle")
            .DropDown.Items("miBridgeLoadDefinitions").Enabled = True
            With DirectCast(.DropDown.Items("miBridgeLoadDefinitions"), ToolStripMenuItem)
                .DropDown.Items("miBridgeTempGradient").Enabled = True
            End With
            .DropDown.Items("miBridgeScheduler").Enabled = True
            .DropDown.Items("miMovingLoadCaseResultsSaved").Enabled = True
            ' The check mark mirrors the auto-update setting read above; it is set after the entry
            ' was enabled at the top of the block.
            DirectCast(.DropDown.Items("miBridgeAutoUpdate"), ToolStripMenuItem).Checked = AutoUpdateBridgeObjects
        End With
        'Removed from model (not calibrated yet)
        mnuBridge.Visible = False

    End Function

    ''' <summary>
    ''' Sets the Draw menu from the unlocked flag and the current window's state. A locked model
    ''' disables every drafting tool outright, while an unlocked model defers to per-tool checks.
    ''' </summary>
    Public Shared Function SetMenuDraw() As Boolean
        Dim ResourceDirectory As String = xApplication.ResourceDirectory
        ' ****************************************
        '  Update the menu commands (Draw)

        Dim mnuDraw As ToolStripMenuItem = xApplication.MDIMe.mnuDraw
        Dim UnlockedModel As Boolean = False

        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetModelIsUnlocked", UnlockedModel)

        ' The current window number selects the window state record used for the view-dependent
        ' entries below, and it is also passed to each AllowDraftingButton and AllowReShapeButton
        ' call.
        Dim WindowNum As Integer = xApplication.PresentWindow
        Dim Ws As SAP2000Form.WINDOWSTATEARRAY = OneWs(WindowNum)
        'Redraw the first page of menu
        With mnuDraw

            'miSelectObject 
            .DropDown.Items("miSelectObject").Enabled = True
            'miReshapeObject
            .DropDown.Items("miReshapeObject").Enabled = True
            ' The Enabled = True on the previous line is immediately overwritten, so
            ' AllowReShapeButton's result for this window is the value that counts. The same
            ' True-then-overwrite pattern repeats for each drafting tool below.
            DirectCast(.DropDown.Items("miReshapeObject"), ToolStripMenuItem).Enabled = AllowReShapeButton(WindowNum)

            ' Only in an unlocked model is each tool's state decided by AllowDraftingButton, with
            ' a tool key such as PointTool or LineTool. Otherwise the Else branch turns every tool
            ' off without calling it.
            If UnlockedModel Then
                'miDrawSpecialJoint
                .DropDown.Items("miDrawSpecialJoint").Enabled = True
                ' The first argument names the drafting tool the check applies to; each menu entry
                ' passes its own key.
                DirectCast(.DropDown.Items("miDrawSpecialJoint"), ToolStripMenuItem).Enabled = AllowDraftingButton("PointTool", WindowNum)

                .DropDown.Items("miDrawFrame/CableElement").Enabled = True
                DirectCast(.DropDown.Items("miDrawFrame/CableElement"), ToolStripMenuItem).Enabled = AllowDraftingButton("LineTool", WindowNum)

                .DropDown.Items("miQuickDrawFrame/CableElement").Enabled = True
                DirectCast(.DropDown.Items("miQuickDrawFrame/CableElement"), ToolStripMenuItem).Enabled = AllowDraftingButton("AutoLineTool", WindowNum)

                .DropDown.Items("miQuickDrawBraces").Enabled = True
                DirectCast(.DropDown.Items("miQuickDrawBraces"), ToolStripMenuItem).Enabled = AllowDraftingButton("AutoBraceTool", WindowNum)

                .DropDown.Items("miQuickDrawSecondaryBeams").Enabled = True
                DirectCast(.DropDown.Items("miQuickDrawSecondaryBeams"), ToolStripMenuItem).Enabled = AllowDraftingButton("AutoSecondTool", WindowNum)

            Else
                .DropDown.Items("miDrawSpecialJoint").Enabled = False
                .DropDown.Items("miDrawFrame/CableElement").Enabled = False
                .DropDown.Items("miQuickDrawFrame/CableElement").Enabled = False
                .DropDown.Items("miQuickDrawBraces").Enabled = False
                .DropDown.Items("miQuickDrawSecondaryBeams").Enabled = False

            End If


            If UnlockedModel Then
                .DropDown.Items("miDrawQuadAreaElement").Enabled = True
                DirectCast(.DropDown.Items("miDrawQuadAreaElement"), ToolStripMenuItem).Enabled = AllowDraftingButton("AreaTool", WindowNum)

                .DropDown.Items("miDrawRectangularAreaElement").Enabled = True
                DirectCast(.DropDown.Items("miDrawRectangularAreaElement"), ToolStripMenuItem).Enabled = AllowDraftingButton("RectAreaTool", WindowNum)

                .DropDown.Items("miQuickDrawAreaElement").Enabled = True
                DirectCast(.DropDown.Items("miQuickDrawAreaElement"), ToolStripMenuItem).Enabled = AllowDraftingButton("AutoAreaTool", WindowNum)

                .DropDown.Items("miDrawSolid").Enabled = True
                ' The solid tool is enabled only when the window's Orthoview equals eOrthoviewNo,
                ' but the next line hides the entry anyway, so the state has no visible effect.
                DirectCast(.DropDown.Items("miDrawSolid"), ToolStripMenuItem).Enabled = Ws.Display.Orthoview = eOrthoview.eOrthoviewNo
                .DropDown.Items("miDrawSolid").Visible = False

            Else
                .DropDown.Items("miDrawQuadAreaElement").Enabled = False
                .DropDown.Items("miDrawRectangularAreaElement").Enabled = False
                .DropDown.Items("miQuickDrawAreaElement").Enabled = False
                ' The solid entry is hidden in both branches, so it never appears whatever the
                ' lock state.
                .DropDown.Items("miDrawSolid").Enabled = False
                .DropDown.Items("miDrawSolid").Visible = False

            End If

            'miDraw1JointLink
            .DropDown.Items("miDraw1JointLink").Enabled = True
            ' Unlike the other drawing tools, the link tools skip AllowDraftingButton and depend
            ' only on the unlocked flag.
            DirectCast(.DropDown.Items("miDraw1JointLink"), ToolStripMenuItem).Enabled = UnlockedModel

            'miDraw2JointLink
            .DropDown.Items("miDraw2JointLink").Enabled = True
            DirectCast(.DropDown.Items("miDraw2JointLink"), ToolStripMenuItem).Enabled = UnlockedModel

            'miQuickDrawLink
            .DropDown.Items("miQuickDrawLink").Enabled = True
            DirectCast(.DropDown.Items("miQuickDrawLink"), ToolStripMenuItem).Enabled = UnlockedModel

            'miDrawSectionCut
            .DropDown.Items("miDrawSectionCut").Enabled = True
            ' Section cuts ignore the lock state and depend only on the window's plot type. They
            ' are available in the definitions display or the on-screen display mode and disabled
            ' in any other mode.
            DirectCast(.DropDown.Items("miDrawSectionCut"), ToolStripMenuItem).Enabled = (Ws.PlotType = eScreenDisplayMode.eDefinitions Or Ws.PlotType = eScreenDisplayMode.eONSCreen)


            If UnlockedModel Then
                'miDrawReferencePoint
                .DropDown.Items("miDrawReferencePoint").Enabled = True
                DirectCast(.DropDown.Items("miDrawReferencePoint"), ToolStripMenuItem).Enabled = AllowDraftingButton("ReferenceLineTool", WindowNum)

                .DropDown.Items("miDrawGenRefLine").Enabled = True
                DirectCast(.DropDown.Items("miDrawGenRefLine"), ToolStripMenuItem).Enabled = AllowDraftingButton("GeneralReferenceLineTool", WindowNum)

            Else
                .DropDown.Items("miDrawReferencePoint").Enabled = False
                .DropDown.Items("miDrawGenRefLine").Enabled = False

            End If

            'miSnapTo  
            .DropDown.Items("miSnapto").Enabled = True
            ' All snap options are enabled with no condition, while the four ortho snap entries at
            ' the end of this block are always hidden.
            With DirectCast(.DropDown.Items("miSnapto"), ToolStripMenuItem)

                'miPointsandGridIntersections
                .DropDown.Items("miPointsandGridIntersections").Enabled = True

                'miEndsandMidpoints
                .DropDown.Items("miEndsandMidpoints").Enabled = True

                'miIntersections
                .DropDown.Items("miIntersections").Enabled = True

                'miPerpendicularProjections
                .DropDown.Items("miPerpendicularProjections").Enabled = True

                'miLinesandEdges
                .DropDown.Items("miLinesandEdges").Enabled = True

                'miFineGrid
                .DropDown.Items("miFineGrid").Enabled = True

                ' These ortho snap entries are set invisible on every refresh, so nothing in this
                ' function ever shows them.
                .DropDown.Items("miSnapOrthoGrids").Visible = False
                .DropDown.Items("miSnapOrthoPreviousSnap").Visible = False
                .DropDown.Items("miSnapOrthoPoints").Visible = False
                .DropDown.Items("miSnapOrthoRecentPoints").Visible = False

            End With

            'miNewLabels
            .DropDown.Items("miNewLabels").Enabled = UnlockedModel

        End With

    End Function

#End Region

End Class
