' Decides which toolbar and drop-down menu items appear and are enabled, and lays out the main
' form's tool strips from saved per-side arrangements. SetDesignToolbar asks the ribbon callbacks
' for selection counts and design-state flags, then sets the Enabled and Visible state of each
' material design drop-down on tsDesign. SetToolBarFirstTime removes the default strips from the
' toolbar manager, then either loads the default layout or re-docks strips from the shared Top,
' Left, Bottom and Right arrangement arrays, grouping them into rows.
' SetToolBarFirstTimeForFloatingToolbars places the floating strips afterwards.
' HideOrShowToolStripItem and AtleastOneToolbarButtonVisible apply each arrangement's list of tool
' names to its strip.
Option Strict Off
Option Explicit On

Imports System.Math

Partial Public Class xMdi

#Region "ToolStrip Stuff"

    ''' <summary>
    ''' Each dock side has a count and an array of saved arrangements; the layout loops read entries
    ''' 1 through the count, so slot 0 is never read here.
    ''' </summary>
    Private Shared NumberTopToolStrips As Integer
    Private Shared TopToolStrips() As ToolStripArrangement
    Private Shared NumberLeftToolStrips As Integer
    Private Shared LeftToolStrips() As ToolStripArrangement
    Private Shared NumberBottomToolStrips As Integer
    Private Shared BottomToolStrips() As ToolStripArrangement
    Private Shared NumberRightToolStrips As Integer
    Private Shared RightToolStrips() As ToolStripArrangement
    Private Shared NumberFloatingToolStrips As Integer
    Private Shared FloatingToolStrips() As ToolStripArrangement


#Region "Set Design ToolBar"

    ''' <summary>
    ''' Each flag is read through a ribbon callback, and each material drop-down is updated only
    ''' while its split button is enabled. A disabled drop-down keeps whatever item states it had
    ''' before.
    ''' </summary>
    Public Shared Function SetDesignToolbar() As Boolean
        Dim AnySteelFrameObjectsSelected As Integer = 0
        Dim AnyLineObjectsSelected As Integer = 0
        Dim AnyFrameObjectsSelected As Integer = 0
        Dim AnySquareframeObjectsSelected As Integer = 0
        Dim AnyCurvedFrameObjectsSelected As Integer = 0
        Dim AnyTendonObjectsSelected As Integer = 0
        Dim AnyCableObjectsSelected As Integer = 0
        Dim AnyPointObjectsSelected As Integer = 0
        Dim AnyAreaObjectsSelected As Integer = 0
        Dim AnySolidObjectsSelected As Integer = 0
        Dim AnyNLLinkObjectsSelected As Integer = 0
        Dim dir As String
        Dim ColdDropDown As ToolStripSplitButton
        Dim SteelDropDown As ToolStripSplitButton
        Dim ConcreteDropDown As ToolStripSplitButton
        Dim AluminumDropDown As ToolStripSplitButton
        Dim SapResultsReady As Boolean
        Dim SteelMembersPresent As Boolean
        Dim SteelDefaultsSet As Boolean
        Dim SteelResultsAvailable As Boolean
        Dim ConcreteMembersPresent As Boolean
        Dim ConcreteResultsAvailable As Boolean
        Dim AluminumMembersPresent As Boolean
        Dim AluminumResultsAvailable As Boolean
        Dim ColdFormedMembersPresent As Boolean
        Dim ColdFormedResultsAvailable As Boolean
        Dim eType1 As Integer, Pref As String
        Dim OKToEnablePunchLoadAssigns As Boolean
        Dim OKToEnablePunchLoadCheck As Boolean
        SteelMembersPresent = False
        SteelResultsAvailable = False
        SteelDefaultsSet = False
        ConcreteMembersPresent = False
        ConcreteResultsAvailable = False
        AluminumMembersPresent = False
        AluminumResultsAvailable = False
        ColdFormedMembersPresent = False
        ColdFormedResultsAvailable = False

        ' Each callback is given a query name and a local, and the local is read afterwards as the
        ' answer; the False defaults set above stand when nothing is written.
        CallBackObjectRibbon.RibbonCallBackBoolean("GetSapResultsReady", SapResultsReady)
        ' The straight-frame selection count is the one every selection-dependent item below
        ' tests, in all four material menus.
        CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedFrameStraightObjects", AnySteelFrameObjectsSelected)

        CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedPointObjects", AnyPointObjectsSelected)
        CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedLineObjects", AnyLineObjectsSelected)
        CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedFrameObjects", AnyFrameObjectsSelected)
        CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedFrameStraightObjects", AnySquareframeObjectsSelected)
        CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedFrameCurvedObjects", AnyCurvedFrameObjectsSelected)
        CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedCableObjects", AnyCableObjectsSelected)
        CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedTendonObjects", AnyTendonObjectsSelected)
        CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedAreaObjects", AnyAreaObjectsSelected)
        CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedSolidObjects", AnySolidObjectsSelected)
        CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedNLLinkObjects", AnyNLLinkObjectsSelected)

        CallBackObjectRibbon.RibbonCallBackBoolean("GetSteelMembersPresent", SteelMembersPresent)
        CallBackObjectRibbon.RibbonCallBackBoolean("GetSteelResultsAvailable", SteelResultsAvailable)
        CallBackObjectRibbon.RibbonCallBackBoolean("GetSteelDefaultsSet", SteelDefaultsSet)
        CallBackObjectRibbon.RibbonCallBackBoolean("GetConcreteMembersPresent", ConcreteMembersPresent)
        CallBackObjectRibbon.RibbonCallBackBoolean("GetConcreteResultsAvailable", ConcreteResultsAvailable)
        CallBackObjectRibbon.RibbonCallBackBoolean("GetAluminumMembersPresent", AluminumMembersPresent)
        CallBackObjectRibbon.RibbonCallBackBoolean("GetAluminumResultsAvailable", AluminumResultsAvailable)
        CallBackObjectRibbon.RibbonCallBackBoolean("GetColdFormedMembersPresent", ColdFormedMembersPresent)
        CallBackObjectRibbon.RibbonCallBackBoolean("GetColdFormedResultsAvailable", ColdFormedResultsAvailable)

        ' The resource directory is copied into dir, but nothing below reads it.
        dir = ResourceDirectory
        With xApplication.MDIMe.tsDesign
            SteelDropDown = .Items("miSteelFrameDesign")
            ' Steel items depend on three kinds of input: selection count, ribbon flags, and
            ' analysis cases found alive by cSapDataStructures.
            If SteelDropDown.Enabled Then
                With SteelDropDown
                    .DropDown.Items("miSelectSteelDesignGroup").Enabled = True
                    .DropDown.Items("miSelectSteelDesignCombo").Enabled = True
                    .DropDown.Items("miView/ReviseSteelOverwrites").Enabled = AnySteelFrameObjectsSelected > 0
                    ' Lateral displacement targets need a live "StaticLinear" case, and time
                    ' period targets need a live "Modal" case.
                    .DropDown.Items("miSetSteelLateralDisplacementTargets").Enabled = cSapDataStructures.CheckAnyAlive("StaticLinear")
                    .DropDown.Items("miSetSteelTimePeriodTargets").Enabled = cSapDataStructures.CheckAnyAlive("Modal")
                    ' Starting a design needs both steel members and analysis results; the
                    ' interactive design only needs steel results.
                    .DropDown.Items("miStartSteelDesign/CheckofStructure").Enabled = SteelMembersPresent And SapResultsReady
                    .DropDown.Items("miInteractiveSteelFrameDesign").Enabled = SteelResultsAvailable
                    ' The API fatigue and punching-load items and their two separators start
                    ' hidden. Only the preference codes tested below show any of them again.
                    .DropDown.Items("sepSteel4").Visible = False
                    .DropDown.Items("miAPIFatigueDesignParameters").Visible = False
                    .DropDown.Items("miStartAPIFatigueCheck").Visible = False
                    .DropDown.Items("miAPISteelPunchingLoadJointAssigns").Visible = False
                    .DropDown.Items("miStartAPISteelPunchingLoadCheck").Visible = False
                    .DropDown.Items("miInteractiveAPISteelPunchingLoadCheck").Visible = False
                    .DropDown.Items("sepSteel5").Visible = False
                    ' The preference code, fatigue analysis type and the two punch-load
                    ' permissions are read once here and only used inside the branch below.
                    Pref = cSapDataStructures.SteelPreferencesCode
                    eType1 = cSapDataStructures.APIFatigueParametersFatigueAnalysisType
                    OKToEnablePunchLoadAssigns = cSapDataStructures.PunchLoadAssignsOKToEnable
                    OKToEnablePunchLoadCheck = cSapDataStructures.PunchLoadInteractiveOKToEnable
                    ' For any of these three codes, the punching-load items and sepSteel4 are
                    ' shown. The fatigue items stay hidden but still get an enabled state. For
                    ' example, with "Norsok N-004" and eType1 = 0, the fatigue check is disabled
                    ' and sepSteel5 stays hidden.
                    If Pref = "API RP2A-WSD2000" Or Pref = "API RP2A-LRFD 97" Or Pref = "Norsok N-004" Then
                        .DropDown.Items("sepSteel4").Visible = True
                        .DropDown.Items("miAPIFatigueDesignParameters").Enabled = True
                        .DropDown.Items("miAPIFatigueDesignParameters").Visible = False
                        .DropDown.Items("miStartAPIFatigueCheck").Visible = False
                        .DropDown.Items("miAPISteelPunchingLoadJointAssigns").Visible = True
                        .DropDown.Items("miStartAPISteelPunchingLoadCheck").Visible = True
                        .DropDown.Items("miInteractiveAPISteelPunchingLoadCheck").Visible = True
                        .DropDown.Items("miAPIFatigueDesignParameters").Enabled = True
                        ' Enabled only when a fatigue analysis type above zero is set and both
                        ' analysis and steel design results exist.
                        .DropDown.Items("miStartAPIFatigueCheck").Enabled = eType1 > 0 And SapResultsReady And SteelResultsAvailable
                        ' sepSteel5 is shown exactly when the fatigue check item ended up enabled.
                        .DropDown.Items("sepSteel5").Visible = .DropDown.Items("miStartAPIFatigueCheck").Enabled
                        .DropDown.Items("miAPISteelPunchingLoadJointAssigns").Enabled = OKToEnablePunchLoadAssigns
                        .DropDown.Items("miStartAPISteelPunchingLoadCheck").Enabled = SapResultsReady And SteelResultsAvailable
                        .DropDown.Items("miInteractiveAPISteelPunchingLoadCheck").Enabled = OKToEnablePunchLoadCheck
                    End If

                    ' Design info depends on steel defaults being set, not on results. The
                    ' section-change and reset items need at least one straight frame selected.
                    .DropDown.Items("miDisplaySteelDesignInfo").Enabled = SteelDefaultsSet
                    .DropDown.Items("miMakeAutoSelectSteelSectionNull").Enabled = AnySteelFrameObjectsSelected > 0
                    .DropDown.Items("miChangeSteelDesignSection").Enabled = AnySteelFrameObjectsSelected > 0
                    .DropDown.Items("miResetSteelDesignSectiontoLastAnalysis").Enabled = AnySteelFrameObjectsSelected > 0
                    .DropDown.Items("miVerifyAnalysisvsSteelDesignSection").Enabled = SteelMembersPresent
                    .DropDown.Items("miVerifyallSteelMembersPassed").Enabled = SteelResultsAvailable
                    .DropDown.Items("miResetAllSteelOverwrites").Enabled = SteelMembersPresent
                    .DropDown.Items("miDeleteSteelDesignResults").Enabled = SteelResultsAvailable
                End With
            End If

            ' Concrete follows the steel pattern without groups, targets or API items. Its combo
            ' and overwrite items are always enabled.
            ConcreteDropDown = .Items("miConcreteFrameDesign")
            If ConcreteDropDown.Enabled Then
                With ConcreteDropDown
                    .DropDown.Items("miSelectConcreteDesignCombo").Enabled = True
                    .DropDown.Items("miView/ReviseConcreteOverwrites").Enabled = True
                    .DropDown.Items("miStartConcreteDesign/CheckofStructure").Enabled = ConcreteMembersPresent And SapResultsReady
                    .DropDown.Items("miInteractiveConcreteFrameDesign").Enabled = ConcreteResultsAvailable
                    .DropDown.Items("miDisplayConcreteDesignInfo").Enabled = ConcreteResultsAvailable
                    ' The concrete section items are gated by the straight-frame selection count,
                    ' as in the steel menu.
                    .DropDown.Items("miChangeConcreteDesignSection").Enabled = AnySteelFrameObjectsSelected > 0
                    .DropDown.Items("miResetConcreteDesignSectiontoLastAnalysis").Enabled = AnySteelFrameObjectsSelected > 0
                    .DropDown.Items("miVerifyAnalysisvsConcreteDesignSection").Enabled = ConcreteMembersPresent
                    .DropDown.Items("miVerifyallMembersPassed").Enabled = ConcreteResultsAvailable
                    .DropDown.Items("miResetAllConcreteOverwrites").Enabled = ConcreteMembersPresent
                    .DropDown.Items("miDeleteConcreteDesignResults").Enabled = ConcreteResultsAvailable
                End With
            End If

            ' Aluminum mirrors steel except that its displacement and time-period target items and
            ' sep3 are always hidden.
            AluminumDropDown = .Items("tiAluminumFrameDesign")
            If AluminumDropDown.Enabled Then
                With AluminumDropDown
                    .DropDown.Items("miAluminumFrameDesignPrefs").Enabled = True
                    .DropDown.Items("miView/ReviseAluminumOverwrites").Enabled = AnySteelFrameObjectsSelected > 0
                    .DropDown.Items("miSelectAlumDesignGroup").Enabled = True
                    .DropDown.Items("miSelectAluminumDesignCombo").Enabled = True
                    ' These target items are hidden outright, not just disabled, so they never
                    ' show in the aluminum menu.
                    .DropDown.Items("miSetAlumLateralDisplacementTargets").Visible = False
                    .DropDown.Items("miSetAlumTimePeriodTargets").Visible = False
                    .DropDown.Items("sep3").Visible = False
                    .DropDown.Items("miStartAluminumDesign/CheckofStructure").Enabled = AluminumMembersPresent And SapResultsReady
                    .DropDown.Items("miInteractiveAluminumFrameDesign").Enabled = AluminumResultsAvailable
                    .DropDown.Items("miDisplayAluminumDesignInfo").Enabled = AluminumResultsAvailable
                    .DropDown.Items("miMakeAutoSelectAlumSectionNull").Enabled = AnySteelFrameObjectsSelected > 0
                    .DropDown.Items("miChangeAluminumDesignSection").Enabled = AnySteelFrameObjectsSelected > 0
                    .DropDown.Items("miResetAluminumDesignSectiontoLastAnalysis").Enabled = AnySteelFrameObjectsSelected > 0
                    .DropDown.Items("miVerifyAnalysisvsAluminumDesignSection").Enabled = AluminumMembersPresent
                    .DropDown.Items("miVerifyallAluminumMembersPassed").Enabled = AluminumResultsAvailable
                    .DropDown.Items("miResetAllAluminumOverwrites").Enabled = AluminumMembersPresent
                    .DropDown.Items("miDeleteAluminumDesignResults").Enabled = AluminumResultsAvailable
                End With
            End If


            ' The cold-formed menu follows the same pattern as aluminum, with its own item names
            ' and its own sep3.
            ColdDropDown = .Items("tiCold-FormedSteelFrameDesign")
            If ColdDropDown.Enabled Then
                With ColdDropDown
                    .DropDown.Items("miCold-FormedSteelFrameDesignPrefs").Enabled = True
                    .DropDown.Items("miView/ReviseColdOverwrites").Enabled = AnySteelFrameObjectsSelected > 0
                    .DropDown.Items("miSelectColdDesignGroup").Enabled = True
                    .DropDown.Items("miSelectColdDesignCombo").Enabled = True
                    .DropDown.Items("miSetColdLateralDisplacementTargets").Visible = False
                    .DropDown.Items("miSetColdTimePeriodTargets").Visible = False
                    .DropDown.Items("sep3").Visible = False
                    .DropDown.Items("miStartColdDesign/CheckofStructure").Enabled = ColdFormedMembersPresent And SapResultsReady
                    .DropDown.Items("miInteractiveColdDesign").Enabled = ColdFormedResultsAvailable
                    .DropDown.Items("miDisplayColdDesignInfo").Enabled = ColdFormedResultsAvailable
                    .DropDown.Items("miMakeAutoSelectColdSectionNull").Enabled = AnySteelFrameObjectsSelected > 0
                    .DropDown.Items("miChangeColdDesignSections").Enabled = AnySteelFrameObjectsSelected > 0
                    .DropDown.Items("miResetColdDesignSectionstoLastAnalysis").Enabled = AnySteelFrameObjectsSelected > 0
                    .DropDown.Items("miVerifyAnalysisvsColdDesignSections").Enabled = ColdFormedMembersPresent
                    .DropDown.Items("miVerifyAllColdMembersPassed").Enabled = ColdFormedResultsAvailable
                    .DropDown.Items("miResetAllColdOverwrites").Enabled = ColdFormedMembersPresent
                    .DropDown.Items("miDeleteColdDesignResults").Enabled = ColdFormedResultsAvailable
                End With
            End If

            ' The ddb item is always shown and enabled, whatever the state of the material
            ' drop-downs.
            .Items("ddb").Visible = True
            .Items("ddb").Enabled = True
        End With
    End Function

#End Region   ' Set Design Toolbar
#Region "Set Toolbar First Time"

    ''' <summary>
    ''' A count of zero requests the default layout; any other count rebuilds the saved layout.
    ''' Layout runs once per session unless count is zero, which forces it to run again.
    ''' </summary>
    Public Shared Function SetToolBarFirstTime(ByVal count As Integer) As Boolean
        ' Done is a Static local, so it persists across calls and is shared by every caller of
        ' this shared function.
        Static Done As Boolean
        If Not Done OrElse count = 0 Then
            Dim I As Integer
            ' Done is set before the program-name check, so for "ZenleLixBridge" nothing is laid
            ' out, and later non-zero calls return at once as well.
            Done = True
            If xApplication.MDIMe.ProgramName = "ZenleLixBridge" Then Exit Function

            'Remove default toolstrips
            xApplication.MDIMe.m_ToolBarManager.RemoveControl(xApplication.MDIMe.tsMain)
            ' All twelve default strips are detached first, so each strip is re-added to the
            ' manager exactly once by the branch below.
            xApplication.MDIMe.m_ToolBarManager.RemoveControl(xApplication.MDIMe.tsDisplay)
            xApplication.MDIMe.m_ToolBarManager.RemoveControl(xApplication.MDIMe.tsDesign)
            xApplication.MDIMe.m_ToolBarManager.RemoveControl(xApplication.MDIMe.tsDefine)
            xApplication.MDIMe.m_ToolBarManager.RemoveControl(xApplication.MDIMe.tsDraw)
            xApplication.MDIMe.m_ToolBarManager.RemoveControl(xApplication.MDIMe.tsEdit)
            xApplication.MDIMe.m_ToolBarManager.RemoveControl(xApplication.MDIMe.tsSelect)
            xApplication.MDIMe.m_ToolBarManager.RemoveControl(xApplication.MDIMe.tsSnap)
            xApplication.MDIMe.m_ToolBarManager.RemoveControl(xApplication.MDIMe.tsView)
            xApplication.MDIMe.m_ToolBarManager.RemoveControl(xApplication.MDIMe.tsAssignPoint)
            xApplication.MDIMe.m_ToolBarManager.RemoveControl(xApplication.MDIMe.tsAssignLine)
            xApplication.MDIMe.m_ToolBarManager.RemoveControl(xApplication.MDIMe.tsAssignArea)
            If count = 0 Then
                ' With count zero, no saved arrangement is read and the default toolbar layout is
                ' loaded instead.
                LoadAndHideDefaultToolbar()
            Else
                ' Strips that have no saved entry are loaded and hidden before the saved ones are
                ' docked. Separators are then processed with both flag values, False first.
                LoadAndHideToolStripsWhichAreNotInINIFile()
                HideDefaultToolstripsSeparatorsForAll(False)
                HideDefaultToolstripsSeparatorsForAll(True)
                ' SameRow tells whether the next strip joins the current row. y holds that row's
                ' stored coordinate, and tsToAddSep is the strip the next one is placed beside.
                Dim SameRow As Boolean = False
                Dim ToolTabName As String
                Dim tsToAddSep As ToolStrip
                Dim tsSetPosAfter As ToolStrip
                Dim y As Integer = 0
                Dim ts As ToolStrip
                Dim Loc As Drawing.Size
                ' Top strips are grouped by their stored y. The first strip of a row docks on its
                ' own; later strips with the same y dock to the right of the previous one. For
                ' example, y values 0, 0, 25 give two strips on the first row and one on a new
                ' row.
                For I = 1 To NumberTopToolStrips
                    ' GetToolStripFromName also returns the tab name that becomes the strip's
                    ' Text. Unknown names give Nothing and are skipped without touching the row
                    ' state.
                    ts = GetToolStripFromName((TopToolStrips(I).name), ToolTabName)
                    If Not (ts Is Nothing) Then
                        ' A change in y ends the row, so the strip falls into the new-row branch
                        ' below.
                        If SameRow AndAlso TopToolStrips(I).y <> y Then
                            SameRow = False
                        End If
                        ts.Text = ToolTabName
                        Loc = ts.Size
                        If Not SameRow Then
                            y = TopToolStrips(I).y
                            xApplication.MDIMe.m_ToolBarManager.AddControl(ts, DockStyle.Top, "Top")
                            SameRow = True
                        Else
                            ' The previous strip in the same row is the anchor, and the new strip
                            ' is placed on its right side.
                            xApplication.MDIMe.m_ToolBarManager.AddControl(ts, DockStyle.Top, tsToAddSep, DockStyle.Right, "Top")
                        End If
                        ' The anchor is only updated after a strip is docked, so skipped entries
                        ' never become anchors.
                        tsToAddSep = ts
                        ' Item visibility is applied per arrangement before the strip's separators
                        ' are processed.
                        HideOrShowToolStripItem(TopToolStrips(I))
                        HideOneToolStripSeparators(ts)
                    End If
                Next I

                ' SameRow is reset for each side, so the first found strip on every side always
                ' starts a new row, even though y carries over.
                SameRow = False
                ' Left strips are grouped by their stored x, held in the same y variable. Later
                ' strips in a column are docked below the previous one.
                For I = 1 To NumberLeftToolStrips
                    ts = GetToolStripFromName((LeftToolStrips(I).name), ToolTabName)
                    If Not (ts Is Nothing) Then
                        ' A different x from the current column's value starts a new column.
                        If SameRow AndAlso LeftToolStrips(I).x <> y Then
                            SameRow = False
                        End If
                        ts.Text = ToolTabName
                        Loc = ts.Size
                        If Not SameRow Then
                            y = LeftToolStrips(I).x
                            xApplication.MDIMe.m_ToolBarManager.AddControl(ts, DockStyle.Left, "Left")
                            SameRow = True
                        Else
                            xApplication.MDIMe.m_ToolBarManager.AddControl(ts, DockStyle.Left, tsToAddSep, DockStyle.Bottom, "Left")
                        End If
                        tsToAddSep = ts
                        HideOrShowToolStripItem(LeftToolStrips(I))
                        HideOneToolStripSeparators(ts)
                    End If
                Next I

                ' Bottom strips use the same row logic as the top side, comparing y and docking
                ' later strips to the right.
                SameRow = False
                For I = 1 To NumberBottomToolStrips
                    ts = GetToolStripFromName((BottomToolStrips(I).name), ToolTabName)
                    If Not (ts Is Nothing) Then
                        If SameRow AndAlso BottomToolStrips(I).y <> y Then
                            SameRow = False
                        End If
                        ts.Text = ToolTabName
                        Loc = ts.Size
                        If Not SameRow Then
                            y = BottomToolStrips(I).y
                            xApplication.MDIMe.m_ToolBarManager.AddControl(ts, DockStyle.Bottom, "Bottom")
                            SameRow = True
                        Else
                            xApplication.MDIMe.m_ToolBarManager.AddControl(ts, DockStyle.Bottom, tsToAddSep, DockStyle.Right, "Bottom")
                        End If
                        tsToAddSep = ts
                        HideOrShowToolStripItem(BottomToolStrips(I))
                        HideOneToolStripSeparators(ts)
                    End If
                Next I

                ' Right strips use the same column logic as the left side, comparing x and docking
                ' later strips below.
                SameRow = False
                For I = 1 To NumberRightToolStrips
                    ts = GetToolStripFromName((RightToolStrips(I).name), ToolTabName)
                    If Not (ts Is Nothing) Then
                        If SameRow AndAlso RightToolStrips(I).x <> y Then
                            SameRow = False
                        End If
                        ts.Text = ToolTabName
                        Loc = ts.Size
                        If Not SameRow Then
                            y = RightToolStrips(I).x
                            xApplication.MDIMe.m_ToolBarManager.AddControl(ts, DockStyle.Right, "Right")
                            SameRow = True
                        Else
                            xApplication.MDIMe.m_ToolBarManager.AddControl(ts, DockStyle.Right, tsToAddSep, DockStyle.Bottom, "Right")
                        End If
                        tsToAddSep = ts
                        HideOrShowToolStripItem(RightToolStrips(I))
                        HideOneToolStripSeparators(ts)
                    End If
                Next I
            End If
        End If 'Not Done
    End Function

    ''' <summary>
    ''' Intended to run after the docked layout. Each floating strip is added with no dock and its
    ''' float form is moved to the stored x and y.
    ''' </summary>
    Public Shared Function SetToolBarFirstTimeForFloatingToolbars() As Boolean
        Dim I As Integer
        Dim ToolTabName As String
        Dim ts As ToolStrip
        Dim hold As ToolBarDockHolder
        Try
            ' Any exception ends the loop and is swallowed. Strips placed before the failure stay
            ' where they are, and the function returns False.
            For I = 1 To NumberFloatingToolStrips
                ts = GetToolStripFromName((FloatingToolStrips(I).name), ToolTabName)
                If Not ts Is Nothing Then
                    ' AddControl with DockStyle.None returns the holder whose FloatForm is
                    ' positioned next.
                    hold = xApplication.MDIMe.m_ToolBarManager.AddControl(ts, DockStyle.None, "Floating")
                    hold.FloatForm.Left = FloatingToolStrips(I).x
                    hold.FloatForm.Top = FloatingToolStrips(I).y
                    HideOrShowToolStripItem(FloatingToolStrips(I))
                End If
            Next I
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Shows only the tools named in the arrangement. If no listed name matches an item on the
    ''' strip, all tools are shown instead. Separators are never hidden or shown here.
    ''' </summary>
    Private Shared Function HideOrShowToolStripItem(ByVal inInf As ToolStripArrangement) As Boolean
        Dim S As Integer
        Dim ToolTabName As String
        Dim cNum As Integer
        Dim tool As ToolBarDockHolder
        Dim ts As ToolStrip
        ' The strip is looked up again by the arrangement's name; the tab name returned here is
        ' not used.
        ts = GetToolStripFromName(inInf.name, ToolTabName)

        ' S is the upper bound of the tools array, and the loops below run over 0 to S inclusive.
        S = UBound(inInf.tools)
        'Hide all tools (except separators).
        For Each _de As ToolStripItem In ts.Items
            If TypeOf (_de) Is ToolStripSeparator Then
                'Do nothing.
            Else
                _de.Visible = False
            End If
        Next

        'Now set visible property of the correct tools
        tool = xApplication.MDIMe.m_ToolBarManager.GetHolder(ts) 'Get the holder class
        ' Without a holder, every non-separator item stays hidden from the loop above.
        If Not tool Is Nothing Then
            ' The holder's own per-item show flags are cleared first, then set again only for the
            ' tools that match a name.
            tool.SetToolStripItemShow(False) 'Hide all tools at start
            ' Without this check, an arrangement whose names all fail to match would leave an
            ' empty strip.
            If AtleastOneToolbarButtonVisible(S, ts, inInf) Then
                For cNum = 0 To S
                    ' Blank or space-only entries are skipped, and names are compared after
                    ' trimming on both checks.
                    If Trim(inInf.tools(cNum)) <> "" Then
                        ' j counts every item, separators included, so it matches the item's
                        ' position in ts.Items. For example, with items tbOpen, a separator and
                        ' tbSave, a match on tbSave sets tool(2).
                        Dim j As Integer = 0
                        For Each item As ToolStripItem In ts.Items
                            If item.Name = Trim(inInf.tools(cNum)) Then
                                tool(j) = True  'Show tools to be Shown
                                item.Visible = True
                                Exit For
                            End If
                            j += 1
                        Next
                    End If
                Next
            Else 'They are all supressed, so set them to show.
                ' No listed tool exists on this strip, so every non-separator item is made visible
                ' again.
                For Each _de As ToolStripItem In ts.Items
                    If TypeOf (_de) Is ToolStripSeparator Then
                        'Do nothing.
                    Else
                        _de.Visible = True
                    End If
                Next
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns True at the first trimmed, non-blank tool name that equals the name of an item on
    ''' ts. tot is the inclusive upper index into inInf.tools.
    ''' </summary>
    Public Shared Function AtleastOneToolbarButtonVisible(ByVal tot As Integer, ByVal ts As ToolStrip, ByVal inInf As ToolStripArrangement) As Boolean
        ' The scan stops at the first match; later names are not checked.
        For cNum As Integer = 0 To tot
            If Trim(inInf.tools(cNum)) <> "" Then
                For Each item As ToolStripItem In ts.Items
                    If item.Name = Trim(inInf.tools(cNum)) Then
                        Return True
                    End If
                Next
            End If
        Next
        ' Reached when every entry is blank or unmatched, including when the strip has no items.
        Return False
    End Function

#End Region

#End Region

End Class
