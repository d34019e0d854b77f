' Refreshes the Enabled and Visible states of the Display and Design dropdown menus on the main
' MDI window from the current model, selection and analysis state. Each shared function first
' gathers flags and counts, either through named calls on xApplication.CallBackObjectRibbon, which
' fill a ByRef local, or through cSapDataStructures.CheckAnyAlive and shared properties. It then
' walks the menu tree by item Name keys: top menu, then submenu, then leaf. The two functions
' share no state with each other. Each call recomputes every state it touches, so the menus
' reflect only the conditions at the moment of the call.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Math

Partial Public Class xMdi

#Region "MenuDisplayRibbonSets"
    ''' <summary>
    ''' Sets the Display menu in three tiers. Pure model views are always enabled, or depend on
    ''' whether objects of a kind exist. Result views depend on the analysis-ready flag and on the
    ''' case-type flags. Heat-transfer and debug entries are shown or hidden as whole groups.
    ''' </summary>
    Public Shared Function SetMenuDisplay() As Boolean
        Dim ribbonMenu As ToolStripMenuItem
        Dim ret As Boolean
        Dim menuItem As System.Windows.Forms.ToolStripItem
        Dim lvl1, lvl2 As System.Windows.Forms.ToolStripMenuItem
        Dim lvl3 As System.Windows.Forms.ToolStripItem

        ' resDir is read from the resource directory but is not used in the rest of this function.
        Dim resDir As String = xApplication.ResourceDirectory

        ribbonMenu = xApplication.MDIMe.mnuDisplay
        Dim SapResultsOK As Boolean
        ' Each RibbonCallBackBoolean call fills its Boolean local by the query name. The locals
        ' start False, either by the VB default or by the explicit assignments below, so a query
        ' that leaves its argument untouched disables the items that depend on it.
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetSapResultsReady", SapResultsOK)
        Dim InfluenceOK As Boolean
        InfluenceOK = False
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetInfluenceLinesOKToEnable", InfluenceOK)
        Dim PushOK As Boolean
        PushOK = False
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnySPCCases", PushOK)
        Dim PlotOK As Boolean
        PlotOK = False
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAnyPlotCases", PlotOK)

        Dim mnuValue As Boolean
        With ribbonMenu
            ' Every Items("...") lookup uses the item Name as the key. If no item has that name,
            ' the collection returns Nothing and the property set throws, so each key here must
            ' match the designer names exactly.
            .DropDown.Items("miShowUndeformedShape").Enabled = True
            .DropDown.Items("miShowLoadAssigns").Enabled = True

            menuItem = ribbonMenu.DropDown.Items("miShowLoadAssigns")
            ' This CType needs miShowLoadAssigns to be a ToolStripMenuItem, because only that type
            ' exposes the DropDown that holds the per-object load entries. Any other item type
            ' makes the cast throw InvalidCastException.
            lvl2 = CType(menuItem, ToolStripMenuItem)
            With lvl2
                ' Each load entry is tied to the object family it displays. For example, a model
                ' with frames but no solids enables Frame Loads and disables Solid Loads, while
                ' both stay visible.
                .DropDown.Items("miShowJointLoads").Enabled = cSapDataStructures.CheckAnyAlive("PointObjects")
                lvl3 = .DropDown.Items("miShowJointLoads")
                lvl3.Visible = True
                .DropDown.Items("miShowFrameLoads").Enabled = cSapDataStructures.CheckAnyAlive("LineObjects")
                lvl3 = .DropDown.Items("miShowFrameLoads")
                lvl3.Visible = True
                .DropDown.Items("miShowAreaLoads").Enabled = cSapDataStructures.CheckAnyAlive("AreaObjects")
                lvl3 = .DropDown.Items("miShowAreaLoads")
                lvl3.Visible = True
                .DropDown.Items("miShowSolidLoads").Enabled = cSapDataStructures.CheckAnyAlive("SolidObjects")
                lvl3 = .DropDown.Items("miShowSolidLoads")
                lvl3.Visible = True
                .DropDown.Items("miShowLinkLoads").Enabled = cSapDataStructures.CheckAnyAlive("NLLinkObjects")
                lvl3 = .DropDown.Items("miShowLinkLoads")
                lvl3.Visible = True

                ' The separator and the group-loads entry are hidden outright, not just disabled.
                ' With sep1 hidden, no divider remains above the hidden entry.
                .DropDown.Items("sep1").Visible = False
                .DropDown.Items("miShowGroupLoads").Enabled = False
                lvl3 = .DropDown.Items("miShowGroupLoads")
                lvl3.Visible = False

            End With

            .DropDown.Items("miShowMiscAssigns").Enabled = True

            menuItem = ribbonMenu.DropDown.Items("miShowMiscAssigns")
            lvl2 = CType(menuItem, ToolStripMenuItem)
            With lvl2
                ' This mirrors the load-assign submenu: the same five object families, each keyed
                ' by the same CheckAnyAlive name.
                .DropDown.Items("miShowJointAssigns").Enabled = cSapDataStructures.CheckAnyAlive("PointObjects")
                lvl3 = .DropDown.Items("miShowJointAssigns")
                lvl3.Visible = True
                .DropDown.Items("miShowFrameAssigns").Enabled = cSapDataStructures.CheckAnyAlive("LineObjects")
                lvl3 = .DropDown.Items("miShowFrameAssigns")
                lvl3.Visible = True
                .DropDown.Items("miShowAreaAssigns").Enabled = cSapDataStructures.CheckAnyAlive("AreaObjects")
                lvl3 = .DropDown.Items("miShowAreaAssigns")
                lvl3.Visible = True
                .DropDown.Items("miShowSolidAssigns").Enabled = cSapDataStructures.CheckAnyAlive("SolidObjects")
                lvl3 = .DropDown.Items("miShowSolidAssigns")
                lvl3.Visible = True
                .DropDown.Items("miShowLinkAssigns").Enabled = cSapDataStructures.CheckAnyAlive("NLLinkObjects")
                lvl3 = .DropDown.Items("miShowLinkAssigns")
                lvl3.Visible = True
            End With

            ' Lanes can be shown only when at least one live Lane object exists.
            .DropDown.Items("miShowLanes").Enabled = cSapDataStructures.CheckAnyAlive("Lane")


            ' Deformed shape and the force/stress parent depend only on SapResultsOK. When
            ' analysis results are not ready, the whole force/stress submenu is unreachable,
            ' whatever its children are set to below.
            .DropDown.Items("miShowDeformedShape").Enabled = SapResultsOK
            .DropDown.Items("miShowElementForces/Stresses").Enabled = SapResultsOK

            menuItem = ribbonMenu.DropDown.Items("miShowElementForces/Stresses")
            lvl2 = CType(menuItem, ToolStripMenuItem)
            With lvl2

                ' Joint forces are always enabled inside this submenu because every model has
                ' joints to report. The other children check their own object families. Note that
                ' area forces use the "ShellObjects" key, not "AreaObjects".
                .DropDown.Items("miShowJointForces").Enabled = True
                lvl3 = .DropDown.Items("miShowJointForces")
                lvl3.Visible = True
                .DropDown.Items("miShowFrameForces").Enabled = cSapDataStructures.CheckAnyAlive("LineObjects")
                lvl3 = .DropDown.Items("miShowFrameForces")
                lvl3.Visible = True
                .DropDown.Items("miShowAreasForces/Stresses").Enabled = cSapDataStructures.CheckAnyAlive("ShellObjects")
                lvl3 = .DropDown.Items("miShowAreasForces/Stresses")
                lvl3.Visible = True
                .DropDown.Items("miShowPlaneStresses").Enabled = cSapDataStructures.CheckAnyAlive("PlaneObjects")
                lvl3 = .DropDown.Items("miShowPlaneStresses")
                lvl3.Visible = True
                .DropDown.Items("miShowAsolidStresses").Enabled = cSapDataStructures.CheckAnyAlive("AsolidObjects")
                lvl3 = .DropDown.Items("miShowAsolidStresses")
                lvl3.Visible = True
                .DropDown.Items("miShowSolidStresses").Enabled = cSapDataStructures.CheckAnyAlive("SolidObjects")
                lvl3 = .DropDown.Items("miShowSolidStresses")
                lvl3.Visible = True
                .DropDown.Items("miShowLinkForces").Enabled = cSapDataStructures.CheckAnyAlive("NLLinkObjects")
                lvl3 = .DropDown.Items("miShowLinkForces")
                lvl3.Visible = True

            End With

            ' VB And does not short-circuit, so CheckAnyLinkedBridgeObjectsExist is evaluated even
            ' when results are not ready. The entry is enabled only when both are True.
            .DropDown.Items("miShowBridgeForces/Stresses").Enabled = CheckAnyLinkedBridgeObjectsExist And SapResultsOK
            menuItem = ribbonMenu.DropDown.Items("miShowBridgeForces/Stresses")
            ' Visibility and enabled state are independent here. When BridgeModelerOption is False
            ' the entry is hidden, and when it is True the entry is shown but may still be
            ' disabled.
            menuItem.Visible = BridgeModelerOption
            ' The virtual work diagram needs both ready results and at least one virtual-work
            ' case. Bridge, virtual-work, response-spectrum and hinge flags come from shared
            ' members of this class, while influence, plot and pushover flags come from the
            ' callbacks queried above.
            .DropDown.Items("miShowVirtualWorkDiagram").Enabled = SapResultsOK And CheckAnyVirtualWorkCases
            .DropDown.Items("miShowInfluenceLines").Enabled = InfluenceOK
            .DropDown.Items("miShowResponseSpectrumCurves").Enabled = CheckAnyRSCcases

            .DropDown.Items("miShowPlotFunctions").Enabled = PlotOK
            .DropDown.Items("miShowStaticPushoverCurve").Enabled = PushOK
            .DropDown.Items("miShowHingeResults").Enabled = CheckAnyHingeCases

            .DropDown.Items("miShowTables").Enabled = True
            .DropDown.Items("miSaveNamedDisplay").Enabled = True
            ' A saved named display is what enables both the display and view entries. The
            ' named-view entry copies the Enabled value just set, so the two always agree.
            .DropDown.Items("miShowNamedDisplay").Enabled = cSapDataStructures.CheckAnyAlive("NamedDisplay")
            .DropDown.Items("miShowNamedView").Enabled = .DropDown.Items("miShowNamedDisplay").Enabled
            ' heat transfer menu, June 18, 2014
            ' always disabled
            mnuValue = False
            ' The separator is hidden before the branch. The True branch turns it back on, and the
            ' Else branch sets it hidden again.
            .DropDown.Items("sepLast").Visible = False
            ' Only the True branch enables the heat-transfer leaves and sub-leaves, and it changes
            ' no Visible property. The Else branch hides the separator and all six heat-transfer
            ' parents, which removes their submenus from view.
            If mnuValue Then
                .DropDown.Items("sepLast").Visible = True
                .DropDown.Items("miShowHTLoads").Enabled = True
                menuItem = ribbonMenu.DropDown.Items("miShowHTLoads")
                lvl2 = CType(menuItem, ToolStripMenuItem)
                With lvl2

                    .DropDown.Items("miShowJointHTLoads").Enabled = True
                    .DropDown.Items("miShowFrameHTLoads").Enabled = True
                    .DropDown.Items("miShowAreaHTLoads").Enabled = True
                    .DropDown.Items("miShowSolidHTLoads").Enabled = True


                End With
                .DropDown.Items("miShowHTAssigns").Enabled = True
                menuItem = ribbonMenu.DropDown.Items("miShowHTAssigns")
                lvl2 = CType(menuItem, ToolStripMenuItem)
                With lvl2

                    .DropDown.Items("miShowJointHTAssigns").Enabled = True
                    .DropDown.Items("miShowFrameHTAssigns").Enabled = True
                    .DropDown.Items("miShowAreaHTAssigns").Enabled = True
                    .DropDown.Items("miShowSolidHTAssigns").Enabled = True

                End With
                .DropDown.Items("miShowHTTemp").Enabled = True
                .DropDown.Items("miShowHTFlux").Enabled = True
                .DropDown.Items("miShowHTPlotFunctions").Enabled = True
                .DropDown.Items("miShowMulti-StepAnimation").Enabled = True
            Else
                .DropDown.Items("sepLast").Visible = False
                .DropDown.Items("miShowHTLoads").Visible = False
                .DropDown.Items("miShowHTAssigns").Visible = False
                .DropDown.Items("miShowHTTemp").Visible = False
                .DropDown.Items("miShowHTFlux").Visible = False
                .DropDown.Items("miShowHTPlotFunctions").Visible = False
                .DropDown.Items("miShowMulti-StepAnimation").Visible = False
            End If
            ' In a release build both debug entries are hidden. Otherwise they are shown and
            ' enabled.
            If xApplication.ProgramForRelease Then
                .DropDown.Items("miDummy1").Visible = False
                .DropDown.Items("miDummy2").Visible = False
            Else
                .DropDown.Items("miDummy1").Visible = True
                .DropDown.Items("miDummy2").Visible = True
                .DropDown.Items("miDummy1").Enabled = True
                .DropDown.Items("miDummy2").Enabled = True

            End If

        End With

        ' Drops the local reference to the menu. The menu itself stays owned by the MDI form.
        ribbonMenu = Nothing
        Return ret

    End Function


#End Region
#Region "MenuDesignRibbonSets"
    ''' <summary>
    ''' Sets the Design menu for steel, concrete, aluminum, cold-formed, concrete shell and bridge
    ''' design. Each design family's entries depend on whether members of that material exist,
    ''' whether results are available, and whether straight frames are selected.
    ''' </summary>
    Public Shared Function SetMenuDesign() As Boolean
        Dim ribbonMenu As ToolStripMenuItem
        Dim SteelDesignOK As Boolean
        Dim ConcreteDesignOK As Boolean
        Dim AluminumDesignOK As Boolean
        Dim ColdDesignOK As Boolean
        Dim menuItem As System.Windows.Forms.ToolStripItem
        Dim lvl1, lvl2 As System.Windows.Forms.ToolStripMenuItem
        Dim lvl3 As System.Windows.Forms.ToolStripItem
        Dim mnuValue As Boolean

        Dim nSelectFrameStraightObjects As Integer
        Dim nSelectFrameCurvedObjects As Integer
        Dim nSelectCableObjects As Integer
        Dim nSelectTendonObjects As Integer
        Dim nSelectLineObjects As Integer
        Dim nSelectFrameObjects As Integer
        Dim nSelectPointObjects As Integer
        Dim nSelectAreaObjects As Integer
        Dim nSelectSolidObjects As Integer
        Dim nSelectNLLinkObjects As Integer

        ' The selection counts start at zero, so any count the callback does not fill reads as
        ' "nothing selected". The "> 0" tests below then disable the selection-driven entries.
        nSelectPointObjects = 0
        nSelectLineObjects = 0
        nSelectFrameObjects = 0
        nSelectFrameStraightObjects = 0
        nSelectFrameCurvedObjects = 0
        nSelectCableObjects = 0
        nSelectTendonObjects = 0
        nSelectAreaObjects = 0
        nSelectSolidObjects = 0
        nSelectNLLinkObjects = 0

        Dim resDir As String
        Dim ResultsOK, SteelDefaultSet As Boolean
        Dim ResultsReady As Boolean
        Dim PlaneResultsOK, solidResultsAvail As Boolean
        Dim CabResultsOK, TendonResultsOK As Boolean
        Dim SteelMembersPresent, ConcreteMembersPresent, AluminumMembersPresent, ColdMembersPresent As Boolean
        Dim SteelResultsAvailable, ConcreteResultsAvailable, AluminumResultsAvailable, ColdResultsAvailable As Boolean

        ' ResultsReady means analysis results exist. The per-material "ResultsAvailable" flags
        ' below are separate and gate the entries that need finished design results.
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetSapResultsReady", ResultsReady)

        ' The counts arrive through RibbonCallBackInteger by query name. Of these counts, only
        ' nSelectFrameStraightObjects and nSelectAreaObjects are read later in this function.
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedFrameStraightObjects", nSelectFrameStraightObjects)
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedPointObjects", nSelectPointObjects)
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedLineObjects", nSelectLineObjects)
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedFrameObjects", nSelectFrameObjects)
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedFrameStraightObjects", nSelectFrameStraightObjects)
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedFrameCurvedObjects", nSelectFrameCurvedObjects)
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedCableObjects", nSelectCableObjects)
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedTendonObjects", nSelectTendonObjects)
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedAreaObjects", nSelectAreaObjects)
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedSolidObjects", nSelectSolidObjects)
        xApplication.CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedNLLinkObjects", nSelectNLLinkObjects)

        ' For each material, "MembersPresent" gates starting a design and the verify/reset
        ' actions, while "ResultsAvailable" gates interactive design, design info, pass checks and
        ' deleting results.
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetSteelMembersPresent", SteelMembersPresent)
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetSteelResultsAvailable", SteelResultsAvailable)
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetSteelDefaultsSet", SteelDefaultSet)
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetConcreteMembersPresent", ConcreteMembersPresent)
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetConcreteResultsAvailable", ConcreteResultsAvailable)
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAluminumMembersPresent", AluminumMembersPresent)
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetAluminumResultsAvailable", AluminumResultsAvailable)
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetColdFormedMembersPresent", ColdMembersPresent)
        xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetColdFormedResultsAvailable", ColdResultsAvailable)

        Try
            ribbonMenu = xApplication.MDIMe.mnuDesign
            ribbonMenu = Nothing
        Catch ex As Exception
        End Try

        resDir = xApplication.ResourceDirectory

        ' The menu reference is taken again here and is the one used for all the settings below.
        ribbonMenu = xApplication.MDIMe.mnuDesign
        With ribbonMenu

            .DropDown.Items("miSteelFrameDesignX").Enabled = True
            menuItem = ribbonMenu.DropDown.Items("miSteelFrameDesignX")
            lvl2 = CType(menuItem, ToolStripMenuItem)
            With lvl2
                ' Overwrite editing and section changes need at least one selected straight frame.
                ' For example, with 3 selected they are enabled, and with 0 selected (curved
                ' frames or cables only) they are disabled.
                .DropDown.Items("miView/ReviseSteelOverwrites").Enabled = nSelectFrameStraightObjects > 0
                .DropDown.Items("miSelectSteelDesignGroup").Enabled = True
                .DropDown.Items("miSelectSteelDesignCombo").Enabled = True
                ' The lateral displacement and time period targets depend on live objects of the
                ' "StaticLinear" and "Modal" kinds respectively.
                .DropDown.Items("miSetSteelLateralDisplacementTargets").Enabled = cSapDataStructures.CheckAnyAlive("StaticLinear")
                .DropDown.Items("miSetSteelTimePeriodTargets").Enabled = cSapDataStructures.CheckAnyAlive("Modal")
                ' Starting steel design needs both steel members and ready analysis results. For
                ' example, steel members with no run analysis leave this disabled.
                .DropDown.Items("miStartSteelDesign/CheckofStructure").Enabled = SteelMembersPresent And ResultsReady
                .DropDown.Items("miInteractiveSteelFrameDesign").Enabled = SteelResultsAvailable
                'we will not be using this menu
                .DropDown.Items("sep4").Visible = False
                .DropDown.Items("miAPIFatigueDesignParameters").Visible = False
                .DropDown.Items("miStartAPIFatigueCheck").Visible = False
                .DropDown.Items("miAPISteelPunchingLoadJointAssigns").Visible = False
                .DropDown.Items("miStartAPISteelPunchingLoadCheck").Visible = False
                .DropDown.Items("miInteractiveAPISteelPunchingLoadCheck").Visible = False
                .DropDown.Items("sep5").Visible = False

                ' The design code, fatigue analysis type and punching flags are read once from
                ' shared members into locals, and the block below uses them.
                Dim steeldesigncode As String = SteelPreferencesCode
                Dim fatigueType As Integer = APIFatigueParametersFatigueAnalysisType
                Dim punchOK As Boolean = PunchLoadAssignsOKToEnable
                Dim punchInteractiveOK As Boolean = PunchLoadInteractiveOKToEnable

                ' Only these three code strings, matched exactly, reveal the API group. Any other
                ' steel code keeps the whole group hidden.
                If (steeldesigncode = "API RP2A-WSD2000" Or steeldesigncode = "API RP2A-LRFD 97" Or steeldesigncode = "Norsok N-004") Then
                    .DropDown.Items("sep4").Visible = True
                    .DropDown.Items("miAPIFatigueDesignParameters").Enabled = True
                    .DropDown.Items("miAPIFatigueDesignParameters").Visible = False
                    .DropDown.Items("miStartAPIFatigueCheck").Visible = False
                    .DropDown.Items("miAPISteelPunchingLoadJointAssigns").Visible = True
                    .DropDown.Items("miStartAPISteelPunchingLoadCheck").Visible = True
                    .DropDown.Items("miInteractiveAPISteelPunchingLoadCheck").Visible = True
                    .DropDown.Items("miAPIFatigueDesignParameters").Enabled = True
                    ' The fatigue check needs a positive fatigue type plus ready analysis and
                    ' steel design results. For example, type 0 leaves it disabled. Type 2 with
                    ' ResultsReady True but SteelResultsAvailable False also leaves it disabled,
                    ' and then sep5 is hidden too.
                    .DropDown.Items("miStartAPIFatigueCheck").Enabled = (fatigueType > 0) And ResultsReady And SteelResultsAvailable
                    ' sep5 is shown exactly when the fatigue check is enabled, by reading back the
                    ' value just set.
                    .DropDown.Items("sep5").Visible = .DropDown.Items("miStartAPIFatigueCheck").Enabled
                    .DropDown.Items("miAPISteelPunchingLoadJointAssigns").Enabled = punchOK
                    .DropDown.Items("miStartAPISteelPunchingLoadCheck").Enabled = ResultsReady And SteelResultsAvailable
                    .DropDown.Items("miInteractiveAPISteelPunchingLoadCheck").Enabled = punchInteractiveOK
                End If

                ' Steel design info depends on the defaults-set flag, not on the results flag used
                ' by the other material families.
                .DropDown.Items("miDisplaySteelDesignInfo").Enabled = SteelDefaultSet
                .DropDown.Items("miMakeAutoSelectSteelSectionNull").Enabled = nSelectFrameStraightObjects > 0
                .DropDown.Items("miChangeSteelDesignSection").Enabled = nSelectFrameStraightObjects > 0
                .DropDown.Items("miResetSteelDesignSectiontoLastAnalysis").Enabled = nSelectFrameStraightObjects > 0
                .DropDown.Items("miVerifyAnalysisvsSteelDesignSection").Enabled = SteelMembersPresent
                .DropDown.Items("miVerifyallSteelMembersPassed").Enabled = SteelResultsAvailable
                .DropDown.Items("miResetAllSteelOverwrites").Enabled = SteelMembersPresent
                .DropDown.Items("miDeleteSteelDesignResults").Enabled = SteelResultsAvailable
                lvl3 = .DropDown.Items("miDeleteSteelDesignResults")
                ' The caption is reset on every refresh from the "SAPMenus" translation table. The
                ' translated text keeps "&u" as its access key.
                lvl3.Text = GetTranslation("Delete Steel Design Res&ults...", "SAPMenus")
            End With

            .DropDown.Items("miConcreteFrameDesignX").Enabled = True
            menuItem = ribbonMenu.DropDown.Items("miConcreteFrameDesignX")
            lvl2 = CType(menuItem, ToolStripMenuItem)
            With lvl2
                .DropDown.Items("miSelectConcreteDesignCombo").Enabled = True
                ' Unlike steel, concrete overwrites are always enabled here, whatever the
                ' selection.
                .DropDown.Items("miView/ReviseConcreteOverwrites").Enabled = True
                .DropDown.Items("miStartConcreteDesign/CheckofStructure").Enabled = ConcreteMembersPresent And ResultsReady
                .DropDown.Items("miInteractiveConcreteFrameDesign").Enabled = ConcreteResultsAvailable
                .DropDown.Items("miDisplayConcreteDesignInfo").Enabled = ConcreteResultsAvailable
                ' As with steel, section change and reset need a selected straight frame, even
                ' though concrete overwrite review does not.
                .DropDown.Items("miChangeConcreteDesignSection").Enabled = nSelectFrameStraightObjects > 0
                .DropDown.Items("miResetConcreteDesignSectiontoLastAnalysis").Enabled = nSelectFrameStraightObjects > 0
                .DropDown.Items("miVerifyAnalysisvsConcreteDesignSection").Enabled = ConcreteMembersPresent
                .DropDown.Items("miVerifyallMembersPassed").Enabled = ConcreteResultsAvailable
                .DropDown.Items("miResetAllConcreteOverwrites").Enabled = ConcreteMembersPresent
                .DropDown.Items("miDeleteConcreteDesignResults").Enabled = ConcreteResultsAvailable
            End With

            .DropDown.Items("miAluminumFrameDesignX").Enabled = True
            menuItem = ribbonMenu.DropDown.Items("miAluminumFrameDesignX")
            lvl2 = CType(menuItem, ToolStripMenuItem)
            With lvl2
                .DropDown.Items("miAluminumFrameDesignPrefs").Enabled = True
                .DropDown.Items("miView/ReviseAluminumOverwrites").Enabled = nSelectFrameStraightObjects > 0
                .DropDown.Items("miSelectAlumDesignGroup").Enabled = True
                .DropDown.Items("miSelectAluminumDesignCombo").Enabled = True
                ' Aluminum has no displacement or period targets in this menu. Both target entries
                ' and their separator are hidden, not disabled.
                .DropDown.Items("miSetAlumLateralDisplacementTargets").Visible = False
                .DropDown.Items("miSetAlumTimePeriodTargets").Visible = False
                .DropDown.Items("sep3").Visible = False
                .DropDown.Items("miStartAluminumDesign/CheckofStructure").Enabled = AluminumMembersPresent And ResultsReady
                .DropDown.Items("miInteractiveAluminumFrameDesign").Enabled = AluminumResultsAvailable
                .DropDown.Items("miDisplayAluminumDesignInfo").Enabled = AluminumResultsAvailable
                .DropDown.Items("miMakeAutoSelectAlumSectionNull").Enabled = nSelectFrameStraightObjects > 0
                .DropDown.Items("miChangeAluminumDesignSection").Enabled = nSelectFrameStraightObjects > 0
                .DropDown.Items("miResetAluminumDesignSectiontoLastAnalysis").Enabled = nSelectFrameStraightObjects > 0
                .DropDown.Items("miVerifyAnalysisvsAluminumDesignSection").Enabled = AluminumMembersPresent
                .DropDown.Items("miVerifyallAluminumMembersPassed").Enabled = AluminumResultsAvailable
                .DropDown.Items("miResetAllAluminumOverwrites").Enabled = AluminumMembersPresent
                .DropDown.Items("miDeleteAluminumDesignResults").Enabled = AluminumResultsAvailable
            End With

            .DropDown.Items("miCold-FormedSteelFrameDesignX").Enabled = True
            menuItem = ribbonMenu.DropDown.Items("miCold-FormedSteelFrameDesignX")
            lvl2 = CType(menuItem, ToolStripMenuItem)
            With lvl2
                .DropDown.Items("miCold-FormedSteelFrameDesignPrefs").Enabled = True
                ' Cold-formed entries follow the aluminum pattern: the same selection, member and
                ' result gates, and the same hidden targets. The cold-formed submenu has its own
                ' "sep3", separate from the aluminum one.
                .DropDown.Items("miView/ReviseColdOverwrites").Enabled = nSelectFrameStraightObjects > 0
                .DropDown.Items("miSelectColdDesignGroup").Enabled = True
                .DropDown.Items("miSelectColdDesignCombo").Enabled = True
                .DropDown.Items("miSetColdLateralDisplacementTargets").Visible = False
                .DropDown.Items("miSetColdTimePeriodTargets").Visible = False
                ' Each submenu has its own items collection, so this "sep3" is distinct from the
                ' aluminum one hidden above.
                .DropDown.Items("sep3").Visible = False
                .DropDown.Items("miStartColdDesign/CheckofStructure").Enabled = ColdMembersPresent And ResultsReady
                .DropDown.Items("miInteractiveColdDesign").Enabled = ColdResultsAvailable
                .DropDown.Items("miDisplayColdDesignInfo").Enabled = ColdResultsAvailable
                .DropDown.Items("miMakeAutoSelectColdSectionNull").Enabled = nSelectFrameStraightObjects > 0
                .DropDown.Items("miChangeColdDesignSections").Enabled = nSelectFrameStraightObjects > 0
                .DropDown.Items("miResetColdDesignSectionstoLastAnalysis").Enabled = nSelectFrameStraightObjects > 0
                .DropDown.Items("miVerifyAnalysisvsColdDesignSections").Enabled = ColdMembersPresent
                .DropDown.Items("miVerifyAllColdMembersPassed").Enabled = ColdResultsAvailable
                .DropDown.Items("miResetAllColdOverwrites").Enabled = ColdMembersPresent
                .DropDown.Items("miDeleteColdDesignResults").Enabled = ColdResultsAvailable
            End With
            ' the remaining items
            .DropDown.Items("miLateralBracing").Enabled = True
            .DropDown.Items("miOverwriteFrameDesignProcedure").Enabled = True
            ' The concrete shell parent is enabled but then hidden. Its children still get their
            ' states below, with the area selection count gating section definition, design info
            ' and overwrite reset.
            .DropDown.Items("miConcreteShellDesign").Enabled = True
            menuItem = ribbonMenu.DropDown.Items("miConcreteShellDesign")
            menuItem.Visible = False
            lvl2 = CType(menuItem, ToolStripMenuItem)
            With lvl2
                .DropDown.Items("miSelectConcreteSDesignCombo").Enabled = True
                .DropDown.Items("miDefineConcreteSDesignSection").Enabled = nSelectAreaObjects > 0
                .DropDown.Items("miView/ReviseConcreteSOverwrites").Enabled = ResultsReady
                ' Starting shell design depends on ConcreteResultsAvailable here, not on
                ' ResultsReady as for concrete frames.
                .DropDown.Items("miStartConcreteSDesign/CheckofStructure").Enabled = ConcreteResultsAvailable
                .DropDown.Items("miInteractiveConcreteShellDesign").Enabled = ConcreteResultsAvailable
                .DropDown.Items("miDisplayConcreteSDesignInfo").Enabled = nSelectAreaObjects > 0
                .DropDown.Items("miResetAllConcreteSOverwrites").Enabled = nSelectAreaObjects > 0
                .DropDown.Items("miDeleteAllConcreteShellResults").Enabled = True
            End With

            ' All bridge design children are enabled without any condition.
            .DropDown.Items("miBridgeDesign").Enabled = True
            menuItem = ribbonMenu.DropDown.Items("miBridgeDesign")
            lvl2 = CType(menuItem, ToolStripMenuItem)
            With lvl2
                .DropDown.Items("miBridgeDesignPreferences").Enabled = True
                .DropDown.Items("miBridgeSeismicDesignRequests").Enabled = True
                .DropDown.Items("miBridgeDesignSeismic").Enabled = True
                .DropDown.Items("miBridgeSeismicDesignReport").Enabled = True
                .DropDown.Items("miBridgeDesignDefineRequests").Enabled = True
                .DropDown.Items("miBridgeDesignSuper").Enabled = True
            End With
            ' menuItem still refers to miBridgeDesign from the lookup above, so the whole bridge
            ' design submenu is hidden after its children are enabled.
            menuItem.Visible = False

        End With

        ' Drops the local reference only. The menu and its items stay with the MDI form.
        ribbonMenu = Nothing

        Return SteelDesignOK
    End Function



#End Region

End Class
