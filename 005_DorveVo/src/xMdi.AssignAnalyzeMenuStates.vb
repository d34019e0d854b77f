' Sets the Enabled, Visible and Checked state of the Assign and Analyze drop-down menus on the MDI
' form so they match the current model state. Each shared method first reads named values through
' xApplication.CallBackObjectRibbon, such as lock state, selected object counts by type,
' copy/paste readiness and analysis status. It then walks that form's menu tree, looking up each
' item by its key inside the drop-down that owns it and setting it from those values. The two
' methods share no state and can run in any order. Each call overwrites every property it touches,
' so running it again after the selection or model changes refreshes the menu in full.
Partial Public Class xMdi

    ''' <summary>
    ''' Reads the lock state and selection counts, then sets the Assign menu and its submenus. Most
    ''' object groups follow one rule: enabled when the model is unlocked and at least one object of
    ''' that kind is selected. Lookups use Items.Item(key), which returns Nothing for an unknown
    ''' key, so every key used here must exist in the designer-built drop-down or the property set
    ''' throws. Each CType to ToolStripMenuItem likewise requires that item to be a menu item.
    ''' </summary>
    Public Shared Function SetMenuAssign() As Boolean

        Dim lPath As String
        lPath = xApplication.ResourceDirectory
        Dim mnu As ToolStripMenuItem
        mnu = xApplication.MDIMe.mnuAssign

        ' Every item gated on an edit (all object submenus, copy and paste) stays disabled while
        ' this is False, however many objects are selected.
        Dim modelIsUnLocked As Boolean
        modelIsUnLocked = False
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetModelIsUnlocked", modelIsUnLocked)

        ' Joint count gates the Joint and Joint Loads submenus and the Paste Joint item below.
        Dim jointsSelected As Integer
        jointsSelected = 0
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedPointObjects", jointsSelected)

        ' Declared without an initializer, so it starts as False. Its value only affects the
        ' hinge-overwrite item and the update-generated-hinges command.
        Dim frameHingeDimed As Boolean
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetFrameHingeAssignDimed", frameHingeDimed)

        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedPointObjects", jointsSelected)
        Dim linesSelected As Integer
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedLineObjects", linesSelected)
        Dim framesSelected As Integer
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedFrameObjects", framesSelected)
        ' Straight and curved frame counts are read separately, and either one being nonzero
        ' enables the frame submenus. The cable, tendon and link counts each gate their own
        ' submenus.
        Dim staightFramesSelected As Integer
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedFrameStraightObjects", staightFramesSelected)
        Dim curvedFramesSelected As Integer
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedFrameCurvedObjects", curvedFramesSelected)
        Dim cablesSelected As Integer
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedCableObjects", cablesSelected)
        Dim tendonsSelected As Integer
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedTendonObjects", tendonsSelected)
        Dim areasSelected As Integer
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedAreaObjects", areasSelected)
        Dim solidsSelected As Integer
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedSolidObjects", solidsSelected)
        Dim nlinksSelected As Integer
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedNLLinkObjects", nlinksSelected)

        ' Per-type flags read through "GetCopyObjectOK..." callbacks. Each pairs with a selection
        ' count in the Paste submenu, and their Or gates the Paste parent item.
        Dim jointsOK As Boolean = False
        Dim linesOK As Boolean = False
        Dim areasOK As Boolean = False
        Dim solidOK As Boolean = False
        Dim linkOK As Boolean = False
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetCopyObjectOKPoint", jointsOK)
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetCopyObjectOKLine", linesOK)
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetCopyObjectOKArea", areasOK)
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetCopyObjectOKSolid", solidOK)
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetCopyObjectOKNLLink", linkOK)

        ' Gates Assign to Group and Copy Assigns, and together with the copy flags it gates Paste
        ' Assigns.
        Dim isShowingSelects As Boolean
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetShowingSelects", isShowingSelects)

        ' Comparison binds tighter than And, so this is modelIsUnLocked And (jointsSelected > 0).
        ' For example, unlocked with 0 joints gives False, and unlocked with 3 joints gives True.
        Dim enableMenu As Boolean
        enableMenu = modelIsUnLocked And jointsSelected > 0

        ' Items here are top-level entries of the Assign drop-down. Nested With blocks on
        ' tsItem.DropDown switch lookups to that submenu's own item collection.
        With mnu.DropDown
            Dim it As ToolStripItem

            ' The parent item and every child below get the same flag, so an opened submenu never
            ' shows enabled children under a disabled parent.
            .Items.Item("miJoint").Enabled = enableMenu

            Dim tsItem As ToolStripMenuItem
            ' it and tsItem are reused for each submenu: fetch the parent by key, cast it, then
            ' open a With on its DropDown.
            it = .Items.Item("miJoint")
            tsItem = CType(it, ToolStripMenuItem)

            With tsItem.DropDown
                .Items.Item("miRestraints").Enabled = enableMenu
                .Items.Item("miConstraints").Enabled = enableMenu
                .Items.Item("miSprings").Enabled = enableMenu
                .Items.Item("miMasses").Enabled = enableMenu
                .Items.Item("miJointLocalAxes").Enabled = enableMenu
                ' At the two standard program levels the panel-zone item is both disabled and
                ' hidden. At any other level it is shown again and follows the joint selection.
                ' Visible is set on every call, so a level change takes effect on the next
                ' refresh.
                If (cSapDataStructures.ProgramLevel = cSapDataStructures.LEVEL_STANDARD) Or (cSapDataStructures.ProgramLevel = cSapDataStructures.LEVEL_STANDARDC) Then
                    .Items.Item("miPanelZones").Enabled = False
                    it = .Items.Item("miPanelZones")
                    it.Visible = False
                Else
                    .Items.Item("miPanelZones").Enabled = enableMenu
                    it = .Items.Item("miPanelZones")
                    it.Visible = True
                End If
                .Items.Item("miMergeNumber").Enabled = enableMenu
            End With

            ' Frame items use the straight and curved counts, not linesSelected. For example,
            ' selecting only cables leaves frameEnabled and curvedEnabled False, so the Frame
            ' submenu stays disabled while Cable is enabled.
            enableMenu = modelIsUnLocked And linesSelected > 0
            Dim frameEnabled As Boolean
            frameEnabled = modelIsUnLocked And staightFramesSelected > 0
            Dim curvedEnabled As Boolean
            curvedEnabled = modelIsUnLocked And curvedFramesSelected > 0
            Dim cableEnabled As Boolean
            cableEnabled = modelIsUnLocked And cablesSelected > 0
            Dim tendonEnabled As Boolean
            tendonEnabled = modelIsUnLocked And tendonsSelected > 0

            ' Example: unlocked, 0 straight and 2 curved frames gives frameEnabled False and
            ' curvedEnabled True, so Frame and all its children are enabled.
            .Items.Item("miFrame").Enabled = frameEnabled Or curvedEnabled
            it = .Items.Item("miFrame")
            tsItem = CType(it, ToolStripMenuItem)
            With tsItem.DropDown
                .Items.Item("miFrameProperty").Enabled = frameEnabled Or curvedEnabled
                .Items.Item("miFrameModifiers").Enabled = frameEnabled Or curvedEnabled
                .Items.Item("miFrameMaterialOverwrites").Enabled = frameEnabled Or curvedEnabled
                .Items.Item("miFrameReleases/PartialFixity").Enabled = frameEnabled Or curvedEnabled
                .Items.Item("miFrameLocalAxes").Enabled = frameEnabled Or curvedEnabled
                .Items.Item("miFrameReverseConnectivity").Enabled = frameEnabled Or curvedEnabled
                .Items.Item("miFrameEndOffsets").Enabled = frameEnabled Or curvedEnabled
                .Items.Item("miFrameInsertionPoint").Enabled = frameEnabled Or curvedEnabled
                .Items.Item("miFrameEndSkews").Enabled = frameEnabled Or curvedEnabled
                .Items.Item("miFrameFireproofing").Enabled = frameEnabled Or curvedEnabled
                .Items.Item("miFrameOutputStations").Enabled = frameEnabled Or curvedEnabled
                .Items.Item("miFramePDeltaForce").Enabled = frameEnabled Or curvedEnabled
                .Items.Item("miFrameLane").Enabled = frameEnabled Or curvedEnabled
                .Items.Item("miFrameTension/CompressionLimits").Enabled = frameEnabled Or curvedEnabled
                .Items.Item("miFrameHinges").Enabled = frameEnabled Or curvedEnabled
                ' Hinge overwrites need frameHingeDimed True as well as an enabled frame
                ' selection. With frameHingeDimed False the item is forced off even when 5 frames
                ' are selected on an unlocked model.
                If frameHingeDimed Then
                    .Items.Item("miFrameHingeOverwrites").Enabled = frameEnabled Or curvedEnabled
                Else
                    .Items.Item("miFrameHingeOverwrites").Enabled = False
                End If
                .Items.Item("miFrameLineSprings").Enabled = frameEnabled Or curvedEnabled
                .Items.Item("miFrameLineMass").Enabled = frameEnabled Or curvedEnabled
                .Items.Item("miFrameMatTemps").Enabled = frameEnabled Or curvedEnabled
                .Items.Item("miFrameAutoMesh").Enabled = frameEnabled Or curvedEnabled
            End With

            ' Cable and tendon submenus use only their own counts, so selecting one kind does not
            ' enable the others.
            .Items.Item("miCable").Enabled = cableEnabled
            it = .Items.Item("miCable")
            tsItem = CType(it, ToolStripMenuItem)
            With tsItem.DropDown
                .Items.Item("miCableProp").Enabled = cableEnabled
                .Items.Item("miCableModifiers").Enabled = cableEnabled
                .Items.Item("miCableMaterialOverwrites").Enabled = cableEnabled
                .Items.Item("miCableReverseConnectivity").Enabled = cableEnabled
                .Items.Item("miCableInsertionPoint").Enabled = cableEnabled
                .Items.Item("miCableOutputStations").Enabled = cableEnabled

                .Items.Item("miCableLineMass").Enabled = cableEnabled
                .Items.Item("miCableMatTemps").Enabled = cableEnabled
            End With

            ' Tendon assignments follow tendonsSelected alone. A mixed selection can enable Frame,
            ' Cable and Tendon together.
            .Items.Item("miTendon").Enabled = tendonEnabled
            it = .Items.Item("miTendon")
            tsItem = CType(it, ToolStripMenuItem)
            With tsItem.DropDown
                .Items.Item("miTendonProperties").Enabled = tendonEnabled
                .Items.Item("miTendonLocalAxes").Enabled = tendonEnabled
                .Items.Item("miTendonTension/CompressionLimits").Enabled = tendonEnabled

                .Items.Item("miTendonMatTemps").Enabled = tendonEnabled
            End With

            ' enableMenu is recomputed before each group, so every submenu gets a flag built from
            ' its own count and not a leftover from the previous group.
            enableMenu = modelIsUnLocked And areasSelected > 0

            .Items.Item("miArea").Enabled = enableMenu
            it = .Items.Item("miArea")
            tsItem = CType(it, ToolStripMenuItem)
            With tsItem.DropDown
                .Items.Item("miAssignAreaSections").Enabled = enableMenu
                .Items.Item("miAreaStiffnessModifiers").Enabled = enableMenu
                .Items.Item("miAreaMaterialPropOverwrites").Enabled = enableMenu
                .Items.Item("miAreaThicknessOverwrites").Enabled = enableMenu

                .Items.Item("miAreaLocalAxes").Enabled = enableMenu
                .Items.Item("miReverseLocal3").Enabled = enableMenu
                .Items.Item("miAreaSprings").Enabled = enableMenu
                .Items.Item("miAreaMass").Enabled = enableMenu
                .Items.Item("miAreaMatTemps").Enabled = enableMenu
                .Items.Item("miAutomaticAreaMesh").Enabled = enableMenu
                .Items.Item("miGenerateAreaEdgeConstraints").Enabled = enableMenu
            End With

            enableMenu = modelIsUnLocked And solidsSelected > 0

            .Items.Item("miSolid").Enabled = enableMenu
            it = .Items.Item("miSolid")
            tsItem = CType(it, ToolStripMenuItem)
            With tsItem.DropDown
                .Items.Item("miSolidMaterial").Enabled = enableMenu
                .Items.Item("miSolidLocalAxes").Enabled = enableMenu
                .Items.Item("miSurfaceSprings").Enabled = enableMenu
                .Items.Item("miSolidMatTemps").Enabled = enableMenu
                .Items.Item("miModifyFaces").Enabled = enableMenu
                .Items.Item("miAutomaticSolidMesh").Enabled = enableMenu
                .Items.Item("miGenerateSolidEdgeConstraints").Enabled = enableMenu
            End With

            enableMenu = modelIsUnLocked And nlinksSelected > 0

            .Items.Item("miLink").Enabled = enableMenu
            it = .Items.Item("miLink")
            tsItem = CType(it, ToolStripMenuItem)
            With tsItem.DropDown
                .Items.Item("miAssignLinkProps").Enabled = enableMenu
                .Items.Item("miAssignFrequencyDepLinkProps").Enabled = enableMenu
                .Items.Item("miAssignLinkLocalAxes").Enabled = enableMenu
                .Items.Item("miAssignLinkReverseConnectivity").Enabled = enableMenu
            End With

            ' The load submenus repeat the assignment gating, starting with joints, so a kind that
            ' can take assignments can also take loads.
            enableMenu = modelIsUnLocked And jointsSelected > 0

            .Items.Item("miJointLoads").Enabled = enableMenu
            it = .Items.Item("miJointLoads")
            tsItem = CType(it, ToolStripMenuItem)
            With tsItem.DropDown
                .Items.Item("miForces").Enabled = enableMenu
                .Items.Item("miDisplacements").Enabled = enableMenu
                ' Every load submenu has its own item keyed "sepResponse". The lookup is within
                ' the current submenu's collection, so the same key refers to a different
                ' separator each time. The separator and vehicle-response item are hidden on every
                ' call.
                .Items.Item("sepResponse").Visible = False
                .Items.Item("miJointVehicleResponse").Visible = False
            End With

            enableMenu = modelIsUnLocked And linesSelected > 0

            ' Frame loads reuse the frame and curved flags computed above rather than the line
            ' count.
            .Items.Item("miFrameLoads").Enabled = frameEnabled Or curvedEnabled
            it = .Items.Item("miFrameLoads")
            tsItem = CType(it, ToolStripMenuItem)
            With tsItem.DropDown
                .Items.Item("miFrameGravity").Enabled = frameEnabled Or curvedEnabled
                .Items.Item("miFramePoint").Enabled = frameEnabled Or curvedEnabled
                .Items.Item("miFrameDistributed").Enabled = frameEnabled Or curvedEnabled
                .Items.Item("miFrameTemperature").Enabled = frameEnabled Or curvedEnabled
                .Items.Item("miFrameStrain").Enabled = frameEnabled Or curvedEnabled
                .Items.Item("miFrameDeformation").Enabled = frameEnabled Or curvedEnabled
                .Items.Item("miFrameTargetForce").Enabled = frameEnabled Or curvedEnabled
                .Items.Item("miFrameAutoWaveParameters").Enabled = frameEnabled Or curvedEnabled
                .Items.Item("miFrameOpenStructureWindParameters").Enabled = frameEnabled Or curvedEnabled
                ' Hides this submenu's separator and vehicle-response item, as in each other load
                ' submenu.
                .Items.Item("sepResponse").Visible = False
                .Items.Item("miFrameVehicleResponse").Visible = False
            End With

            .Items.Item("miCableLoads").Enabled = cableEnabled
            it = .Items.Item("miCableLoads")
            tsItem = CType(it, ToolStripMenuItem)
            With tsItem.DropDown
                .Items.Item("miCableGravity").Enabled = cableEnabled
                .Items.Item("miCableDistributed").Enabled = cableEnabled
                .Items.Item("miCableTemperature").Enabled = cableEnabled
                .Items.Item("miCableStrain").Enabled = cableEnabled
                .Items.Item("miCableDeformation").Enabled = cableEnabled
                .Items.Item("miCableTargetForce").Enabled = cableEnabled
                .Items.Item("sepResponse").Visible = False
                .Items.Item("miCableVehicleResponse").Visible = False
            End With

            .Items.Item("miTendonLoads").Enabled = tendonEnabled
            it = .Items.Item("miTendonLoads")
            tsItem = CType(it, ToolStripMenuItem)
            With tsItem.DropDown
                .Items.Item("miTendonGravity").Enabled = tendonEnabled
                .Items.Item("miTendonForce/Stress").Enabled = tendonEnabled
                .Items.Item("miTendonTemperature").Enabled = tendonEnabled
                .Items.Item("miTendonStrain").Enabled = tendonEnabled
                .Items.Item("miTendonDeformation").Enabled = tendonEnabled
                .Items.Item("miTendonTargetForce").Enabled = tendonEnabled
                .Items.Item("sepResponse").Visible = False
                .Items.Item("miTendonVehicleResponse").Visible = False
            End With

            enableMenu = modelIsUnLocked And areasSelected > 0

            .Items.Item("miAreaLoads").Enabled = enableMenu
            it = .Items.Item("miAreaLoads")
            tsItem = CType(it, ToolStripMenuItem)
            With tsItem.DropDown
                .Items.Item("miAreaGravity").Enabled = enableMenu
                .Items.Item("miAreaUniform").Enabled = enableMenu
                .Items.Item("miUniformToFrame").Enabled = enableMenu
                .Items.Item("miSurfacePressure").Enabled = enableMenu
                .Items.Item("miPorePressure").Enabled = enableMenu
                .Items.Item("miAreaTemperature").Enabled = enableMenu
                .Items.Item("miAreaStrain").Enabled = enableMenu
                .Items.Item("miAreaRotate").Enabled = enableMenu
                .Items.Item("miWindPressureCoefficients").Enabled = enableMenu
                .Items.Item("sepResponse").Visible = False
                .Items.Item("miAreaVehicleResponse").Visible = False
            End With

            enableMenu = modelIsUnLocked And solidsSelected > 0

            .Items.Item("miSolidLoads").Enabled = enableMenu
            it = .Items.Item("miSolidLoads")
            tsItem = CType(it, ToolStripMenuItem)
            With tsItem.DropDown
                .Items.Item("miSolidGravity").Enabled = enableMenu
                .Items.Item("miSolidSurfacePressure").Enabled = enableMenu
                .Items.Item("miSolidPorePressure").Enabled = enableMenu
                .Items.Item("miSolidTemperature").Enabled = enableMenu
                .Items.Item("miSolidStrain").Enabled = enableMenu
                .Items.Item("sepResponse").Visible = False
                .Items.Item("miSolidVehicleResponse").Visible = False
            End With

            ' Link loads keep only the gravity item live. The separator, deformation-load and
            ' target-force items are hidden on every call regardless of selection.
            enableMenu = modelIsUnLocked And nlinksSelected > 0

            .Items.Item("miLinkLoads").Enabled = enableMenu
            it = .Items.Item("miLinkLoads")
            tsItem = CType(it, ToolStripMenuItem)
            With tsItem.DropDown
                .Items.Item("miLinkGravity").Enabled = enableMenu
                .Items.Item("sepLinkLoad1").Visible = False
                .Items.Item("miLinkDefLoad").Visible = False
                .Items.Item("miLinkTargetForce").Visible = False
                .Items.Item("sepResponse").Visible = False
                .Items.Item("miLinkVehicleResponse").Visible = False
            End With

            enableMenu = modelIsUnLocked And (cSapDataStructures.CheckAnyAlive("PointObjects") Or cSapDataStructures.CheckAnyAlive("LineObjects") _
                                                                                          Or cSapDataStructures.CheckAnyAlive("AreaObjects") Or cSapDataStructures.CheckAnyAlive("SolidObjects"))
            .Items.Item("miGroupLoads").Enabled = enableMenu
            ' After these assignments the group-loads entry ends hidden and disabled on every
            ' call, whatever the alive-object check returned.
            .Items.Item("miGroupLoads").Visible = False
            .Items.Item("miGroupLoads").Enabled = False
            Dim showHeatTransfer As Boolean
            showHeatTransfer = False

            If showHeatTransfer Then

                .Items.Item("miAssignJointHeatProps").Visible = True
                .Items.Item("miAssignJointHeatLoads").Visible = True
                .Items.Item("miAssignFrameHeatLoads").Visible = True
                .Items.Item("miAssignAreaHeatLoads").Visible = True
                .Items.Item("miAssignSolidHeatLoads").Visible = True

                enableMenu = modelIsUnLocked And jointsSelected > 0
                .Items.Item("miAssignJointHeatProps").Enabled = enableMenu And cSapDataStructures.CheckAnyAlive("Heat Transfer")
                .Items.Item("miAssignJointHeatLoads").Enabled = enableMenu And cSapDataStructures.CheckAnyAlive("Heat Transfer")
                enableMenu = modelIsUnLocked And linesSelected > 0

                .Items.Item("miAssignFrameHeatLoads").Enabled = enableMenu And cSapDataStructures.CheckAnyAlive("Heat Transfer")

                enableMenu = modelIsUnLocked And areasSelected > 0

                .Items.Item("miAssignAreaHeatLoads").Enabled = enableMenu And cSapDataStructures.CheckAnyAlive("Heat Transfer")

                enableMenu = modelIsUnLocked And solidsSelected > 0

                .Items.Item("miAssignSolidHeatLoads").Enabled = enableMenu And cSapDataStructures.CheckAnyAlive("Heat Transfer")
            Else
                ' With showHeatTransfer set to False above, this branch runs and all five
                ' heat-transfer items are hidden.
                .Items.Item("miAssignJointHeatProps").Visible = False
                .Items.Item("miAssignJointHeatLoads").Visible = False
                .Items.Item("miAssignFrameHeatLoads").Visible = False
                .Items.Item("miAssignAreaHeatLoads").Visible = False
                .Items.Item("miAssignSolidHeatLoads").Visible = False

            End If

            ' Joint patterns and clearing the assign display stay enabled even when the model is
            ' locked or nothing is selected.
            .Items.Item("miAssignJointPatterns").Enabled = True

            it = .Items.Item("miAssignJointPatterns")

            ' Depends only on isShowingSelects, not on the lock state.
            .Items.Item("miAssigntoGroup").Enabled = isShowingSelects
            it = .Items.Item("miAssigntoGroup")

            ' Independent of the selection: enabled whenever the model is unlocked and
            ' frameHingeDimed is True.
            .Items.Item("miUpdateAllGeneratedHingeProperties").Enabled = modelIsUnLocked And frameHingeDimed
            it = .Items.Item("miUpdateAllGeneratedHingeProperties")


            .Items.Item("miClearDisplayofAssigns").Enabled = True
            it = .Items.Item("miClearDisplayofAssigns")

            .Items.Item("miCopyAssigns").Enabled = modelIsUnLocked And isShowingSelects
            it = .Items.Item("miCopyAssigns")

            ' True if any object type has copied assignments ready. For example, only linesOK True
            ' still makes Paste Assigns available when the other conditions hold.
            Dim copyObjectOK As Boolean = jointsOK Or linesOK Or linkOK Or areasOK Or solidOK

            ' Parent needs an unlocked model, a showing selection and at least one copy flag.
            .Items.Item("miPasteAssigns").Enabled = modelIsUnLocked And isShowingSelects And copyObjectOK
            it = .Items.Item("miPasteAssigns")
            tsItem = CType(it, ToolStripMenuItem)
            With tsItem.DropDown
                ' Each child pairs one selection count with its copy flag and does not check the
                ' lock state itself, relying on the parent gate. For example, 2 areas selected
                ' with areasOK True enables Paste Area, while 2 areas with areasOK False disables
                ' it.
                .Items.Item("miPasteJoint").Enabled = jointsSelected > 0 And jointsOK
                .Items.Item("miPasteFrame/Cable/Tendon").Enabled = linesSelected > 0 And linesOK
                .Items.Item("miPasteArea").Enabled = areasSelected > 0 And areasOK
                .Items.Item("miPasteSolid").Enabled = solidsSelected > 0 And solidOK
                .Items.Item("miPasteLink").Enabled = nlinksSelected > 0 And linkOK
            End With
        End With

    End Function

    ''' <summary>
    ''' Reads five analysis status flags through the ribbon callback object and sets the Analyze
    ''' menu items from them. Analysis options and the cases-to-run item are always enabled. The
    ''' other items follow their flag, and Auto Run is also checked or unchecked to mirror the
    ''' current setting.
    ''' </summary>
    Public Shared Function SetMenuAnalyze() As Boolean

        Dim lPath As String
        lPath = xApplication.ResourceDirectory

        Dim mnu As ToolStripMenuItem
        mnu = xApplication.MDIMe.mnuAnalyze

        Dim isModelReady As Boolean
        Dim isDisplayOnly As Boolean
        Dim isAutoRun As Boolean
        Dim lastRunDetails As Boolean

        Dim isModifyEnabled As Boolean
        isModifyEnabled = False

        ' The five reads run in order inside one Try. If one throws, the reads after it are
        ' skipped and those locals keep their default False. For example, a failure on
        ' GetDisplayOnly leaves isDisplayOnly False, so Run Analysis stays enabled, and Auto Run
        ' ends unchecked.
        Try

            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnalysisModelReady", isModelReady)
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetDisplayOnly", isDisplayOnly)
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAutoRunAnalysis", isAutoRun)
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetLastRunDetails", lastRunDetails)
            xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetModifyGeometry", isModifyEnabled)

        Catch ex As Exception
            ' The exception is shown only when ProgramForRelease is False. Otherwise it is
            ' swallowed and the menu is still updated from whatever values were read.
            If xApplication.ProgramForRelease = False Then
                xGlobal.PgmMsgBox(ex)
            End If
        End Try

        ' Runs even after a caught exception, so the menu always receives a state.
        With mnu.DropDown


            .Items.Item("miSetAnalysisOptions").Enabled = True
            ' Creating the analysis model is offered only while it is not ready. Once
            ' GetAnalysisModelReady reports True, the item is disabled.
            .Items.Item("miCreateAnalysisModel").Enabled = Not (isModelReady)
            .Items.Item("miSetAnalysisCasesToRun").Enabled = True

            ' Display-only mode blocks both running and toggling auto-run, but Auto Run's check
            ' mark below still reflects the stored setting.
            .Items.Item("miRunAnalysis").Enabled = Not isDisplayOnly
            .Items.Item("miAutoRunAnalysis").Enabled = Not isDisplayOnly
            Dim it As ToolStripItem
            Dim tsItem As ToolStripMenuItem
            ' Checked exists only on ToolStripMenuItem, so the item is cast before setting it. A
            ' different item type under this key would throw.
            it = .Items.Item("miAutoRunAnalysis")
            tsItem = CType(it, ToolStripMenuItem)
            tsItem.Checked = isAutoRun
            ' Follows GetModifyGeometry directly. It stays False if the reads failed before
            ' reaching it.
            .Items.Item("miModifyUndeformedGeometry").Enabled = isModifyEnabled
            it = .Items.Item("miModifyUndeformedGeometry")

            ' Enabled exactly when GetLastRunDetails reported True.
            Dim lastRunEnabled As Boolean
            lastRunEnabled = False
            lastRunEnabled = lastRunDetails
            .Items.Item("miShowLastRunDetails").Enabled = lastRunEnabled


        End With

    End Function

End Class
