' Docks the main form's twelve tool strips through MDIMe.m_ToolBarManager, sets their default
' buttons, and keeps each dock holder's per-item flags and each strip's "ddb" drop-down checks in
' step with which buttons are visible. LoadAndHideDefaultToolbar drives the sequence: it docks
' each strip and makes all its items visible. For the last six strips it then hides a fixed set of
' buttons, tidies separators and resizes the holder. SetDefaultAllToolStripItemShow then copies
' the final visibility into the holders and drop-downs, so it must run after every hiding step.
' The shared state throughout is MDIMe's strips and the holders its manager returns for them.
Imports AxFlexCell
Imports ZenleLixForm.Common.Utilities

Partial Public Class xMdi

#Region "Init tool startip and dock control"
    ''' <summary>
    ''' Docks strips in three top rows (AssignPoint/Line/Area, View/Edit/Define,
    ''' Main/Display/Design) and one left column (Draw, Snap, Select), then hides the first six
    ''' strips again.
    ''' </summary>
    Shared Function LoadAndHideDefaultToolbar() As Boolean
        Dim j As Integer
        Dim oTs As ToolStrip
        ' Filled from index 1 because nLines is incremented before each ReDim, so slot 0 is never
        ' used and the closing loop runs 1 To nLines.
        Dim oTsLines() As ToolStrip
        Dim nLines As Integer = 0
        Dim tsi As ToolStripItem
        ' Docking with only a side and key starts a new row, while the overload that takes the
        ' previous strip plus DockStyle.Right places the strip beside it.
        MDIMe.m_ToolBarManager.AddControl(MDIMe.tsAssignPoint, DockStyle.Top, "Top")
        oTs = MDIMe.tsAssignPoint
        ' Every item is shown first so later hiding always starts from the full set of buttons.
        For Each tsi In oTs.Items
            tsi.Visible = True
        Next
        nLines += 1
        ' ReDim Preserve grows the array by one and keeps earlier entries; after three strips it
        ' has length 4 with entries at 1..3.
        ReDim Preserve oTsLines(nLines)
        oTsLines(nLines) = oTs

        MDIMe.m_ToolBarManager.AddControl(MDIMe.tsAssignLine, DockStyle.Top, oTs, DockStyle.Right, "Top")
        oTs = MDIMe.tsAssignLine
        For Each tsi In oTs.Items
            tsi.Visible = True
        Next
        nLines += 1
        ReDim Preserve oTsLines(nLines)
        oTsLines(nLines) = oTs

        MDIMe.m_ToolBarManager.AddControl(MDIMe.tsAssignArea, DockStyle.Top, oTs, DockStyle.Right, "Top")
        oTs = MDIMe.tsAssignArea
        For Each tsi In oTs.Items
            tsi.Visible = True
        Next
        nLines += 1
        ReDim Preserve oTsLines(nLines)
        oTsLines(nLines) = oTs


        MDIMe.m_ToolBarManager.AddControl(MDIMe.tsView, DockStyle.Top, "Top")
        oTs = MDIMe.tsView
        For Each tsi In oTs.Items
            tsi.Visible = True
        Next
        nLines += 1
        ReDim Preserve oTsLines(nLines)
        oTsLines(nLines) = oTs


        MDIMe.m_ToolBarManager.AddControl(MDIMe.tsEdit, DockStyle.Top, oTs, DockStyle.Right, "Top")
        oTs = MDIMe.tsEdit
        For Each tsi In oTs.Items
            tsi.Visible = True
        Next
        nLines += 1
        ReDim Preserve oTsLines(nLines)
        oTsLines(nLines) = oTs


        MDIMe.m_ToolBarManager.AddControl(MDIMe.tsDefine, DockStyle.Top, oTs, DockStyle.Right, "Top")
        oTs = MDIMe.tsDefine
        For Each tsi In oTs.Items
            tsi.Visible = True
        Next
        nLines += 1
        ReDim Preserve oTsLines(nLines)
        oTsLines(nLines) = oTs


        ' tsMain starts the third top row and is not added to oTsLines, so it and the strips after
        ' it remain shown at the end.
        MDIMe.m_ToolBarManager.AddControl(MDIMe.tsMain, DockStyle.Top, "Top")
        oTs = MDIMe.tsMain
        For Each tsi In oTs.Items
            tsi.Visible = True
        Next

        ' HideDefaultToolStripsButtons is called again after each later strip's show-all loop
        ' because that loop undoes its hiding. For example, the tsDraw loop re-shows items hidden
        ' here, and the call after it hides them again.
        HideDefaultToolStripsButtons()
        ' Separators are tidied after the hiding so they reflect the buttons actually left
        ' visible, and only then is the holder resized.
        HideOneToolStripSeparators(oTs)
        AdjustOneToolStripSize(oTs)


        MDIMe.m_ToolBarManager.AddControl(MDIMe.tsDisplay, DockStyle.Top, oTs, DockStyle.Right, "Top")
        oTs = MDIMe.tsDisplay
        For Each tsi In oTs.Items
            tsi.Visible = True
        Next
        HideDefaultToolStripsButtons()
        HideOneToolStripSeparators(oTs)
        AdjustOneToolStripSize(oTs)

        MDIMe.m_ToolBarManager.AddControl(MDIMe.tsDesign, DockStyle.Top, oTs, DockStyle.Right, "Top")
        oTs = MDIMe.tsDesign
        For Each tsi In oTs.Items
            tsi.Visible = True
        Next
        HideDefaultToolStripsButtons()
        HideOneToolStripSeparators(oTs)
        AdjustOneToolStripSize(oTs)

        ' The left column starts with tsDraw; tsSnap and tsSelect are then stacked under the
        ' previous strip with DockStyle.Bottom.
        MDIMe.m_ToolBarManager.AddControl(MDIMe.tsDraw, DockStyle.Left, "Left")
        oTs = MDIMe.tsDraw
        For Each tsi In oTs.Items
            tsi.Visible = True
        Next
        HideDefaultToolStripsButtons()
        HideOneToolStripSeparators(oTs)
        AdjustOneToolStripSize(oTs)

        MDIMe.m_ToolBarManager.AddControl(MDIMe.tsSnap, DockStyle.Left, oTs, DockStyle.Bottom, "Left")
        oTs = MDIMe.tsSnap
        For Each tsi In oTs.Items
            tsi.Visible = True
        Next
        HideDefaultToolStripsButtons()
        HideOneToolStripSeparators(oTs)
        AdjustOneToolStripSize(oTs)

        MDIMe.m_ToolBarManager.AddControl(MDIMe.tsSelect, DockStyle.Left, oTs, DockStyle.Bottom, "Left")
        oTs = MDIMe.tsSelect
        For Each tsi In oTs.Items
            tsi.Visible = True
        Next
        HideDefaultToolStripsButtons()
        HideOneToolStripSeparators(oTs)
        AdjustOneToolStripSize(oTs)

        ' Runs after all hiding so the holder flags and drop-down checks capture the final
        ' visibility.
        SetDefaultAllToolStripItemShow()
        '2005_02_11----->
        'to make sure they are hide     
        For j = 1 To nLines
            ' Hides the six strips of the first two rows; the rest stay shown because
            ' AdjustOneToolStripSize last showed them.
            MDIMe.ShowOrHideControlFromHolder(oTsLines(j), False)
        Next
        '<-----2005_02_11

    End Function
    ''' <summary>
    ''' set all toolstrip item show immediately
    ''' </summary>
    Shared Function SetDefaultAllToolStripItemShow() As Boolean
        ' Applies the single-strip snapshot to all twelve strips.
        SetDefaultOneToolStripItemShow(MDIMe.tsAssignArea)
        SetDefaultOneToolStripItemShow(MDIMe.tsAssignLine)
        SetDefaultOneToolStripItemShow(MDIMe.tsAssignPoint)
        SetDefaultOneToolStripItemShow(MDIMe.tsDefine)
        SetDefaultOneToolStripItemShow(MDIMe.tsDesign)
        SetDefaultOneToolStripItemShow(MDIMe.tsDisplay)
        SetDefaultOneToolStripItemShow(MDIMe.tsDraw)
        SetDefaultOneToolStripItemShow(MDIMe.tsEdit)
        SpecialCheckForLockUnLock(MDIMe.tsMain)
        SetDefaultOneToolStripItemShow(MDIMe.tsMain)
        SpecialCheckForLockUnLock(MDIMe.tsMain)
        SetDefaultOneToolStripItemShow(MDIMe.tsSelect)
        SetDefaultOneToolStripItemShow(MDIMe.tsSnap)
        SetDefaultOneToolStripItemShow(MDIMe.tsView)
    End Function
    ''' <summary>
    ''' Set default bars to show
    ''' </summary>
    ''' <param name="ts"></param>
    ''' <returns></returns>
    Shared Function SetDefaultOneToolStripItemShow(ByVal ts As ToolStrip) As Boolean
        Dim oHolder As ToolBarDockHolder
        Dim tsi As ToolStripItem
        Dim tsi_ddb As ToolStripDropDownButton

        ' The holder is looked up by the strip object here, unlike AdjustOneToolStripSize, which
        ' looks it up by the strip's Text.
        oHolder = MDIMe.m_ToolBarManager.GetHolder(ts)
        tsi_ddb = Nothing
        ' A strip without a "ddb" item, or whose "ddb" is not a drop-down button, still gets its
        ' holder flags, but no menu entries are checked.
        tsi = ts.Items("ddb")
        If tsi IsNot Nothing Then
            If TypeOf (tsi) Is ToolStripDropDownButton Then
                tsi_ddb = CType(tsi, ToolStripDropDownButton)
            End If
        End If
        ' When no holder exists, nothing changes, not even drop-down checks.
        If oHolder IsNot Nothing Then
            ' Clears all flags first so that only currently visible items end up marked.
            oHolder.SetToolStripItemShow(False)
            Dim nIndex As Integer = 0
            For Each tsi In ts.Items
                If tsi.Visible Then
                    ' The holder index is the item's position in ts.Items, hidden items included.
                    ' For items [A shown, B hidden, C shown], flags 0 and 2 become True.
                    oHolder(nIndex) = True
                    tsi.Visible = True
                    If tsi_ddb IsNot Nothing Then
                        For Each tsi_one_ddb As ToolStripItem In tsi_ddb.DropDownItems
                            If (tsi.Name = tsi_one_ddb.Name) Then
                                ' A drop-down entry whose Name matches a visible item must be a
                                ' ToolStripMenuItem, or this cast throws.
                                Dim tsmi_one_ddb As ToolStripMenuItem = CType(tsi_one_ddb, ToolStripMenuItem)
                                tsmi_one_ddb.Checked = True
                                Exit For
                            End If
                        Next
                    End If
                End If
                ' Incremented for every item so indices stay aligned with ts.Items.
                nIndex = nIndex + 1
            Next
        End If
    End Function
    ''' <summary>
    ''' Hides a separator when no visible non-separator item has appeared since the previous
    ''' separator or the start of the strip. Any other separator is shown.
    ''' </summary>
    Shared Function HideOneToolStripSeparators(ByRef psTs As ToolStrip) As Boolean
        Dim ItemInBetween As Integer = 0
        Dim tsi As ToolStripItem
        Dim nX As Integer = 0
        Dim nY As Integer = 0

        'first removes the seperators, making visible buttons grouped together If the whole group is hidden, then hide the whole group 
        '(easier than hiding individual separator) for one toolstrip
        For Each tsi In psTs.Items
            If TypeOf tsi Is ToolStripSeparator Then
                ' For [Sep, A hidden, Sep, B shown, Sep], the first two separators are hidden and
                ' the third is shown, because B raised the count to 1.
                If ItemInBetween = 0 Then
                    tsi.Visible = False
                Else
                    tsi.Visible = True
                    nX = nX + tsi.Width
                    nY = nY + tsi.Height
                End If
                ' The count restarts at each separator, so every group between separators is
                ' judged on its own.
                ItemInBetween = 0
            Else
                If tsi.Visible Then
                    ItemInBetween = ItemInBetween + 1
                    nX = nX + tsi.Width
                    nY = nY + tsi.Height
                End If
            End If
        Next
        Return True
    End Function
    Shared Function AdjustOneToolStripSize(ByRef psTs As ToolStrip) As Boolean
        Dim oHolderTool As ToolBarDockHolder
        ' The holder must be registered under the strip's Text; if no holder is found, the strip
        ' is neither resized nor shown.
        oHolderTool = MDIMe.m_ToolBarManager.GetHolder(psTs.Text)
        If Not oHolderTool Is Nothing Then
            oHolderTool.AdjustSizeForToolStrip2()
            ' Hiding and then showing the strip leaves it visible after resizing, even if it was
            ' hidden before.
            MDIMe.ShowOrHideControlFromHolder(psTs, False)
            MDIMe.ShowOrHideControlFromHolder(psTs, True)
        End If
    End Function

    ''' <summary>
    ''' Because each call ends by showing the strip, this also reveals the strips
    ''' LoadAndHideDefaultToolbar hid, whenever their holder is found.
    ''' </summary>
    Shared Function AdjustToolStripSizeForAll() As Boolean
        '09_06
        AdjustOneToolStripSize(MDIMe.tsMain)
        AdjustOneToolStripSize(MDIMe.tsDisplay)
        AdjustOneToolStripSize(MDIMe.tsDesign)
        AdjustOneToolStripSize(MDIMe.tsDefine)
        AdjustOneToolStripSize(MDIMe.tsDraw)
        AdjustOneToolStripSize(MDIMe.tsEdit)
        AdjustOneToolStripSize(MDIMe.tsSelect)
        AdjustOneToolStripSize(MDIMe.tsSnap)
        AdjustOneToolStripSize(MDIMe.tsView)
        AdjustOneToolStripSize(MDIMe.tsAssignPoint)
        AdjustOneToolStripSize(MDIMe.tsAssignLine)
        AdjustOneToolStripSize(MDIMe.tsAssignArea)
    End Function
    ''' <summary>
    ''' True handles the nine strips docked on top; False handles the three strips docked on the
    ''' left (tsDraw, tsSelect, tsSnap).
    ''' </summary>
    Shared Function HideDefaultToolstripsSeparatorsForAll(ByVal SetNonMenu As Boolean) As Boolean
        '09_06
        If SetNonMenu Then
            HideOneToolStripSeparators(MDIMe.tsMain)
            HideOneToolStripSeparators(MDIMe.tsDisplay)
            HideOneToolStripSeparators(MDIMe.tsDesign)
            HideOneToolStripSeparators(MDIMe.tsDefine)

            HideOneToolStripSeparators(MDIMe.tsEdit)
            HideOneToolStripSeparators(MDIMe.tsView)
            HideOneToolStripSeparators(MDIMe.tsAssignPoint)
            HideOneToolStripSeparators(MDIMe.tsAssignLine)
            HideOneToolStripSeparators(MDIMe.tsAssignArea)
        Else
            HideOneToolStripSeparators(MDIMe.tsDraw)
            HideOneToolStripSeparators(MDIMe.tsSelect)
            HideOneToolStripSeparators(MDIMe.tsSnap)
        End If

    End Function
    ''' <summary>
    ''' Hides a fixed list of buttons on tsMain, tsDraw, tsDesign, tsAssignPoint and tsDisplay and
    ''' unchecks the same-named entries in each strip's "ddb" drop-down. This is the reverse of what
    ''' SetDefaultOneToolStripItemShow checks for visible items. Each name must exist both on the
    ''' strip and in its drop-down; otherwise the lookup yields Nothing and the member access
    ''' throws.
    ''' </summary>
    Shared Function HideDefaultToolStripsButtons() As Boolean
        Dim tsMain As ToolStrip
        Dim tsi_ddb As ToolStripDropDownButton
        Dim tsmi_ddb As ToolStripMenuItem
        '////////////////////////////////////
        tsMain = MDIMe.tsMain
        With tsMain
            .Items("miUnLockModel").Visible = False
            .Items("tiSetRT_View").Visible = False
            .Items("tiSetRZ_View").Visible = False
            .Items("tiSetTZ_View").Visible = False
            ' The CType requires the strip's "ddb" item to be a ToolStripDropDownButton.
            tsi_ddb = CType(tsMain.Items("ddb"), ToolStripDropDownButton)
            With tsi_ddb
                tsmi_ddb = CType(.DropDownItems("miUnLockModel"), ToolStripMenuItem)
                tsmi_ddb.Checked = False
                tsmi_ddb = CType(.DropDownItems("tiSetRT_View"), ToolStripMenuItem)
                tsmi_ddb.Checked = False
                tsmi_ddb = CType(.DropDownItems("tiSetRZ_View"), ToolStripMenuItem)
                tsmi_ddb.Checked = False
                tsmi_ddb = CType(.DropDownItems("tiSetTZ_View"), ToolStripMenuItem)
                tsmi_ddb.Checked = False
            End With
        End With
        '/////////////////////////////////////////////////
        tsMain = MDIMe.tsDraw
        With tsMain
            .Items("miExtrudePointstoFrames/Cables").Visible = False
            .Items("miExtrudeLinestoAreas").Visible = False
            .Items("miExtrudeAreastoSolids").Visible = False
            .Items("miDrawDevelopedElevationDefinition").Visible = False
            .Items("miDrawReferencePoint").Visible = False
            tsi_ddb = CType(tsMain.Items("ddb"), ToolStripDropDownButton)
            With tsi_ddb
                tsmi_ddb = CType(.DropDownItems("miExtrudePointstoFrames/Cables"), ToolStripMenuItem)
                tsmi_ddb.Checked = False
                tsmi_ddb = CType(.DropDownItems("miExtrudeLinestoAreas"), ToolStripMenuItem)
                tsmi_ddb.Checked = False
                tsmi_ddb = CType(.DropDownItems("miExtrudeAreastoSolids"), ToolStripMenuItem)
                tsmi_ddb.Checked = False
                tsmi_ddb = CType(.DropDownItems("miDrawDevelopedElevationDefinition"), ToolStripMenuItem)
                tsmi_ddb.Checked = False
                tsmi_ddb = CType(.DropDownItems("miDrawReferencePoint"), ToolStripMenuItem)
                tsmi_ddb.Checked = False
            End With
        End With
        '11_04
        tsMain = MDIMe.tsDesign
        With tsMain
            .Items("tiAluminumFrameDesign").Visible = False
            .Items("tiCold-FormedSteelFrameDesign").Visible = False
            tsi_ddb = CType(tsMain.Items("ddb"), ToolStripDropDownButton)
            With tsi_ddb
                tsmi_ddb = CType(.DropDownItems("tiAluminumFrameDesign"), ToolStripMenuItem)
                tsmi_ddb.Checked = False
                tsmi_ddb = CType(.DropDownItems("tiCold-FormedSteelFrameDesign"), ToolStripMenuItem)
                tsmi_ddb.Checked = False
            End With
        End With

        ' tsAssignPoint's show-all loop runs before the first call to this method, so its hidden
        ' item stays hidden.
        tsMain = MDIMe.tsAssignPoint
        With tsMain
            .Items("miPanelZones").Visible = False
            tsi_ddb = CType(tsMain.Items("ddb"), ToolStripDropDownButton)
            With tsi_ddb
                tsmi_ddb = CType(.DropDownItems("miPanelZones"), ToolStripMenuItem)
                tsmi_ddb.Checked = False
            End With
        End With

        tsMain = MDIMe.tsDisplay
        ' //////////////////////////
        With tsMain
            ' These names are also hidden on every repeated call, and the tsDisplay show-all loop
            ' re-shows them, so the call after that loop is the one that keeps them hidden.
            .Items("tiShowJointLoads").Visible = False
            .Items("tiShowFrameLoads").Visible = False
            .Items("tiShowAreaLoads").Visible = False
            .Items("miShowTables").Visible = False
            .Items("tiShowEnergy/VirtualWorkDiagram").Visible = False
            .Items("tiShowResponseSpectrumCurves").Visible = False
            .Items("tiShowPlotFunctions").Visible = False
            .Items("tiShowStaticPushoverCurve").Visible = False
            tsi_ddb = CType(tsMain.Items("ddb"), ToolStripDropDownButton)
            With tsi_ddb
                tsmi_ddb = CType(.DropDownItems("tiShowJointLoads"), ToolStripMenuItem)
                tsmi_ddb.Checked = False
                tsmi_ddb = CType(.DropDownItems("tiShowFrameLoads"), ToolStripMenuItem)
                tsmi_ddb.Checked = False
                tsmi_ddb = CType(.DropDownItems("tiShowAreaLoads"), ToolStripMenuItem)
                tsmi_ddb.Checked = False
                tsmi_ddb = CType(.DropDownItems("miShowTables"), ToolStripMenuItem)
                tsmi_ddb.Checked = False
                tsmi_ddb = CType(.DropDownItems("tiShowEnergy/VirtualWorkDiagram"), ToolStripMenuItem)
                tsmi_ddb.Checked = False
                tsmi_ddb = CType(.DropDownItems("tiShowResponseSpectrumCurves"), ToolStripMenuItem)
                tsmi_ddb.Checked = False
                tsmi_ddb = CType(.DropDownItems("tiShowPlotFunctions"), ToolStripMenuItem)
                tsmi_ddb.Checked = False
                tsmi_ddb = CType(.DropDownItems("tiShowStaticPushoverCurve"), ToolStripMenuItem)
                tsmi_ddb.Checked = False
            End With
        End With
    End Function
#End Region
End Class
