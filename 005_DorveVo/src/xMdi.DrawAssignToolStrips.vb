' Builds the Draw toolbar and the Assign toolbars for points, lines and areas as image buttons
' whose tooltips come from xForm.GetTranslation. It also adds a "ddb" drop-down button that lists
' a toolbar's buttons as checkable menu entries. Each loader appends ToolStripButtons named "mi…"
' in groups split by separators, then sets white with zero alpha as the transparent image colour
' on every item on the strip. FillTagForToolStrip copies each item's tooltip into its Tag.
' LoadToolStripAddDropDownButton reads that Tag for entry captions and to spot items it already
' lists, so the Tags need to be filled first for the entries to get their text. An entry's Checked
' state decides whether the toolbar button with the same Name is shown.
Imports ZENLELIXForm
Imports ZENLELIXRibbon

Partial Public Class xMdi

    ''' <summary>
    ''' Appends the drawing buttons in six groups split by separators: select and reshape, special
    ''' joint, the four frame/cable items, the three area items, the three extrude items, then
    ''' elevation definition and reference point. ByRef is not needed to add items, because
    ''' ToolStrip is a reference type and the parameter is never reassigned. Always returns True.
    ''' </summary>
    Public Shared Function LoadToolStripDraw(ByRef tsDraw As ToolStrip) As Boolean

        Dim i As Integer
        Dim tsi As ToolStripItem
        Dim tss As ToolStripSeparator
        ' Items.Add("") creates a ToolStripButton with an empty caption, so only the image and the
        ' translated tooltip identify it. The drop-down later matches entries to buttons by Name,
        ' so names need to be unique on a strip.
        tsi = tsDraw.Items.Add("")
        With tsi
            .Name = "miSelectObject"
            .ToolTipText = xForm.GetTranslation("Set Select Mode", "SAPMenus")
            .Image = My.Resources.tsSelectObject
        End With

        tsi = tsDraw.Items.Add("")
        With tsi
            .Name = "miReshapeObject"
            .ToolTipText = xForm.GetTranslation("Set Reshape Element Mode", "SAPMenus")
            .Image = My.Resources.tsReshapeObject
        End With
        ' Separators are added disabled. LoadToolStripAddDropDownButton later shows or hides them
        ' depending on which buttons around them are visible.
        tss = New ToolStripSeparator
        tss.Enabled = False
        tsDraw.Items.Add(CType(tss, ToolStripItem))
        tsi = tsDraw.Items.Add("")
        With tsi
            .Name = "miDrawSpecialJoint"
            .ToolTipText = xForm.GetTranslation("Draw Special Joint", "SAPMenus")
            .Image = My.Resources.tsDrawSpecialJoint
        End With
        tss = New ToolStripSeparator
        tss.Enabled = False
        tsDraw.Items.Add(CType(tss, ToolStripItem))
        tsi = tsDraw.Items.Add("")
        With tsi
            .Name = "miDrawFrame/CableElement"
            .ToolTipText = xForm.GetTranslation("Draw Frame/Cable", "SAPMenus")
            .Image = My.Resources.tsDrawFrameCableElement
        End With
        tsi = tsDraw.Items.Add("")
        With tsi
            .Name = "miQuickDrawFrame/CableElement"
            .ToolTipText = xForm.GetTranslation("Quick Draw Frame/Cable", "SAPMenus")
            .Image = My.Resources.tsQuickDrawFrameCableElement
        End With
        tsi = tsDraw.Items.Add("")
        With tsi
            .Name = "miQuickDrawBraces"
            .ToolTipText = xForm.GetTranslation("Quick Draw Braces", "SAPMenus")
            .Image = My.Resources.tsQuickDrawBraces
        End With
        tsi = tsDraw.Items.Add("")
        With tsi
            .Name = "miQuickDrawSecondaryBeams"
            .ToolTipText = xForm.GetTranslation("Quick Draw Secondary Beams", "SAPMenus")
            .Image = My.Resources.tsQuickDrawSecondaryBeams
        End With
        tss = New ToolStripSeparator
        tss.Enabled = False
        tsDraw.Items.Add(CType(tss, ToolStripItem))
        tsi = tsDraw.Items.Add("")
        With tsi
            .Name = "miDrawQuadAreaElement"
            .ToolTipText = xForm.GetTranslation("Draw Poly Area", "SAPMenus")
            .Image = My.Resources.tsDrawQuadAreaElement
        End With
        tsi = tsDraw.Items.Add("")
        With tsi
            .Name = "miDrawRectangularAreaElement"
            .ToolTipText = xForm.GetTranslation("Draw Rectangular Area", "SAPMenus")
            .Image = My.Resources.tsDrawRectangularAreaElement
        End With
        tsi = tsDraw.Items.Add("")
        With tsi
            .Name = "miQuickDrawAreaElement"
            .ToolTipText = xForm.GetTranslation("Quick Draw Area", "SAPMenus")
            .Image = My.Resources.tsQuickDrawAreaElement
        End With
        tss = New ToolStripSeparator
        tss.Enabled = False
        tsDraw.Items.Add(CType(tss, ToolStripItem))
        tsi = tsDraw.Items.Add("")
        With tsi
            .Name = "miExtrudePointstoFrames/Cables"
            .ToolTipText = xForm.GetTranslation("Extrude Points to Frames...", "SAPMenus")
            .Image = My.Resources.msExtrudePointstoFramesCables
        End With
        tsi = tsDraw.Items.Add("")
        With tsi
            .Name = "miExtrudeLinestoAreas"
            .ToolTipText = xForm.GetTranslation("Extrude Lines to Areas...", "SAPMenus")
            .Image = My.Resources.msExtrudeLinestoAreas
        End With
        tsi = tsDraw.Items.Add("")
        With tsi
            .Name = "miExtrudeAreastoSolids"
            .ToolTipText = xForm.GetTranslation("Extrude Areas to Solids...", "SAPMenus")
            .Image = My.Resources.msExtrudeAreastoSolids
        End With
        tss = New ToolStripSeparator
        tss.Enabled = False
        tsDraw.Items.Add(CType(tss, ToolStripItem))
        tsi = tsDraw.Items.Add("")
        With tsi
            .Name = "miDrawDevelopedElevationDefinition"
            .ToolTipText = xForm.GetTranslation("Draw Developed Elevation Definition...", "SAPMenus")
            .Image = My.Resources.msDrawDevelopedElevationDefinition
        End With
        tsi = tsDraw.Items.Add("")
        With tsi
            .Name = "miDrawReferencePoint"
            .ToolTipText = xForm.GetTranslation("Draw Reference Point", "SAPMenus")
            .Image = My.Resources.msDrawReferencePoint
        End With
        ' The loop covers every item on the strip, including separators and any items that were
        ' there before this call. The empty Catch lets it carry on past an item that throws.
        For i = 0 To tsDraw.Items.Count - 1
            Try
                tsDraw.Items.Item(i).ImageTransparentColor = Color.FromArgb(0, 255, 255, 255)
            Catch ex As Exception
            End Try
        Next
        LoadToolStripDraw = True
    End Function


    ''' <summary>
    ''' Creates or refreshes the "ddb" drop-down on ts, whose checkable entries mirror the strip's
    ''' items; unchecking an entry hides the button with the same Name. When m_ToolBarManager
    ''' exists, the drop-down is rebuilt from scratch with every entry checked. Otherwise an
    ''' existing drop-down keeps its entries, and their check states are applied back onto the
    ''' buttons. In all cases, any button whose Tag is not yet listed is appended as a new checked
    ''' entry. Always returns True.
    ''' </summary>
    Public Shared Function LoadToolStripAddDropDownButton(ByRef MdiMe As Object, ByRef ts As ToolStrip) As Boolean

        '  ts identifies the toolstrip that the ddb menu will be added to
        '// load dropdown button menus for Horizontal_toolbar and the VerticalToolBar
        Dim ddb As ToolStripDropDownButton
        Dim ddbi As ToolStripItem
        Dim mi As ToolStripMenuItem
        Dim ti As ToolStripItem
        ' Items.Item(key) looks the item up by Name and gives Nothing when the strip has no "ddb"
        ' yet. The assignment relies on an implicit cast to ToolStripDropDownButton.
        ddb = ts.Items.Item("ddb")
        Dim i As Integer, k As Integer
        Dim SearchTags() As String
        ' With a toolbar manager present, the old drop-down is removed so its entries and check
        ' states do not survive. The new one is added last, after every existing item.
        If xApplication.MDIMe.m_ToolBarManager Is Nothing = False Then
            If Not ddb Is Nothing Then
                ts.Items.Remove(CType(ddb, ToolStripItem))
            End If
            ddb = New ToolStripDropDownButton("ddb")
            ddb.Name = "ddb"
            ddb.Text = ""
            ts.Items.Add(ddb)
            ' Both margins are turned on so each entry can show a check mark beside the button's
            ' image.
            With CType(ddb.DropDown, ToolStripDropDownMenu)
                .ShowCheckMargin = True
                .ShowImageMargin = True
            End With
            i = 0
            ' Every non-separator item except the drop-down itself becomes an entry, including
            ' item types the final loop would skip. The entry is created with the tooltip as its
            ' text, and then Text is replaced by the Tag, so an item whose Tag was never filled
            ' gets a blank caption.
            For Each ti In ts.Items
                If TypeOf ti Is ToolStripSeparator Then
                Else
                    If ti.Name <> "ddb" Then
                        ddbi = ddb.DropDownItems.Add(ti.ToolTipText)
                        mi = CType(ddbi, ToolStripMenuItem)
                        mi.Name = ti.Name
                        mi.Text = ti.Tag
                        If Not ti.Image Is Nothing Then mi.Image = ti.Image
                        mi.CheckOnClick = True
                        mi.Checked = True
                        FindEventsByName(mi, MdiMe, True, "MenuItemOn", "_ts")
                    End If
                End If
                i = i + 1
            Next
        End If
        ' SearchTags holds, at indexes 1 to k, the Tag of each toolbar item already represented by
        ' an entry; index 0 is never filled or compared. The final loop uses it so that no Tag is
        ' listed twice.
        ReDim SearchTags(0)
        k = 0
        ' ddb is still Nothing only when there is no toolbar manager and the strip had no
        ' drop-down. A new empty one is made here, and the final loop fills it.
        If ddb Is Nothing Then
            ddb = New ToolStripDropDownButton("ddb")
            ddb.Name = "ddb"
            ddb.Text = ""
            ts.Items.Add(ddb)
            With CType(ddb.DropDown, ToolStripDropDownMenu)
                .ShowCheckMargin = True
                .ShowImageMargin = True
            End With
        Else
            Dim SepCount As Integer
            SepCount = 0
            ' For each entry in order, the strip is rescanned from the start up to the button with
            ' the same Name, and that button is shown or hidden by the entry's check state.
            ' Because later entries scan further, the last scan that passes a separator decides
            ' its visibility. Example: strip A, B, |1, C, |2, D, with B and C unchecked. The scan
            ' for C shows |1 because A was counted. The scan for D shows |1 again and hides |2
            ' because C is now hidden, giving A | D.
            For Each ddbi In ddb.DropDownItems
                mi = CType(ddbi, ToolStripMenuItem)
                k = k + 1
                ' k counts entries, so SearchTags(k) belongs to the current entry. It stays empty
                ' if no item has the entry's Name.
                ReDim Preserve SearchTags(k)
                SepCount = 0
                For Each ti In ts.Items
                    If ti.Name <> "ddb" Then
                        If TypeOf ti Is ToolStripSeparator Then
                            ' A separator is shown only when at least one shown item was passed
                            ' since the previous separator. Each menu entry rescans the toolbar
                            ' from the start, so this counter restarts with every scan and is
                            ' reset at every separator.
                            If SepCount > 0 Then
                                ti.Visible = True
                            Else
                                ti.Visible = False
                            End If
                            SepCount = 0
                        ElseIf ti.Name <> ddbi.Name AndAlso ti.Available Then
                            SepCount = SepCount + 1
                        End If
                        ' The first item with the entry's Name ends the scan, so with duplicate
                        ' names only the first such button follows the entry.
                        If ti.Name = ddbi.Name Then
                            SearchTags(k) = ti.Tag
                            If mi.Checked Then
                                ti.Visible = True
                                SepCount = SepCount + 1
                            Else
                                ti.Visible = False
                            End If
                            ' Separators after the last entry's button are never reached, so they
                            ' keep their current visibility.
                            Exit For
                        End If
                    End If
                Next
            Next
        End If
        ' Both lookups run for the drop-down on every call, whichever branch created it, and they
        ' pass xApplication.MDIMe rather than the MdiMe argument.
        FindEventsByName(ddb, xApplication.MDIMe, True, "MenuItemOn", "_DropDown")
        FindEventsByName(ddb, xApplication.MDIMe, True, "MenuItemOn", "_DropDown1")
        Dim Marker As Boolean
        Dim z As Integer
        ' Appends entries for items not yet listed. Only ToolStripButton, ToolStripSplitButton and
        ' ToolStripDropDownButton items pass the type test; separators and other item types jump
        ' to SkipTsi.
        For Each ti In ts.Items
            If TypeOf ti Is ToolStripButton Then
            ElseIf TypeOf ti Is ToolStripSplitButton Then
            ElseIf TypeOf ti Is ToolStripDropDownButton Then
            ElseIf TypeOf ti Is ToolStripSplitButton Then
            Else : GoTo SkipTsi
            End If
            If ti.Name <> "ddb" Then
                Marker = False  'New toolstrip items added later
                '                           without a tag or with
                '                           a duplicate tag will
                '                           not be included
                For z = 1 To k
                    ' CStr(Nothing) is "", and VB string equality treats "" and Nothing as equal.
                    ' So once one untagged item is listed, every other untagged item matches it
                    ' and is skipped. After a rebuild, every entry's Tag is already recorded, so
                    ' this loop only adds buttons whose Tag differs from the one recorded for
                    ' their Name.
                    If CStr(ti.Tag) = SearchTags(z) Then
                        Marker = True : Exit For
                    End If
                Next z
                If Marker = False Then
                    ' The Tag is recorded before the entry is added, so a later button in this
                    ' same loop with the same Tag is skipped.
                    k = k + 1
                    ReDim Preserve SearchTags(k)
                    SearchTags(k) = ti.Tag
                    ddbi = ddb.DropDownItems.Add(ti.ToolTipText)
                    mi = CType(ddbi, ToolStripMenuItem)
                    mi.Name = ti.Name
                    mi.Text = ti.Tag
                    If Not ti.Image Is Nothing Then mi.Image = ti.Image
                    mi.CheckOnClick = True
                    ' New entries start checked, so a button added to the strip after the
                    ' drop-down was first built stays visible until its entry is unchecked.
                    mi.Checked = True
                    FindEventsByName(mi, MdiMe, True, "MenuItemOn", "_ts")
                End If
            End If
SkipTsi:
        Next
        LoadToolStripAddDropDownButton = True
    End Function
    ''' <summary>
    ''' Appends the joint assignment buttons: restraints, springs, masses and panel zones, then a
    ''' separator, then forces and ground displacements. It then sets the transparent colour on
    ''' every item. The strip is taken ByVal, which works the same as the ByRef loaders because the
    ''' strip object is changed, not replaced. Always returns True.
    ''' </summary>
    Public Shared Function LoadToolStripAssignPoint(ByVal tsAssignPoint As ToolStrip) As Boolean
        Dim i As Integer
        Dim tsi As ToolStripItem
        Dim tss As ToolStripSeparator
        tsi = tsAssignPoint.Items.Add("")
        With tsi
            .Name = "miRestraints"
            .ToolTipText = xForm.GetTranslation("Assign Joint Restraints...", "SAPMenus")
            .Image = My.Resources.tsRestraints
        End With
        tsi = tsAssignPoint.Items.Add("")
        With tsi
            .Name = "miSprings"
            .ToolTipText = xForm.GetTranslation("Assign Joint Springs...", "SAPMenus")
            .Image = My.Resources.tsSprings
        End With
        tsi = tsAssignPoint.Items.Add("")
        With tsi
            .Name = "miMasses"
            .ToolTipText = xForm.GetTranslation("Assign Joint Masses...", "SAPMenus")
            .Image = My.Resources.tsMasses
        End With
        tsi = tsAssignPoint.Items.Add("")
        With tsi
            .Name = "miPanelZones"
            .ToolTipText = xForm.GetTranslation("Assign Joint Panel Zones...", "SAPMenus")
            .Image = My.Resources.tsPanelZones
        End With
        tss = New ToolStripSeparator
        tss.Enabled = False
        tsAssignPoint.Items.Add(CType(tss, ToolStripItem))
        tsi = tsAssignPoint.Items.Add("")
        With tsi
            .Name = "miForces"
            .ToolTipText = xForm.GetTranslation("Assign Joint Forces...", "SAPMenus")
            .Image = My.Resources.tsForces
        End With
        tsi = tsAssignPoint.Items.Add("")
        With tsi
            .Name = "miDisplacements"
            .ToolTipText = xForm.GetTranslation("Assign Ground Displacements...", "SAPMenus")
            .Image = My.Resources.tsDisplacements
        End With
        For i = 0 To tsAssignPoint.Items.Count - 1
            Try
                tsAssignPoint.Items.Item(i).ImageTransparentColor = Color.FromArgb(0, 255, 255, 255)
            Catch ex As Exception
            End Try
        Next
        LoadToolStripAssignPoint = True
    End Function
    ''' <summary>
    ''' Copies each item's tooltip into its Tag, overwriting any earlier Tag. Since the loaders set
    ''' translated tooltips, Tags end up holding translated text. LoadToolStripAddDropDownButton
    ''' uses that text as entry captions and as the key for spotting items it already lists, so the
    ''' two can stay in step only if this runs after the tooltips are set.
    ''' </summary>
    Public Shared Function FillTagForToolStrip(ByVal ts As ToolStrip) As Boolean
        Dim i As Integer
        For i = 0 To ts.Items.Count - 1
            Try
                ts.Items.Item(i).Tag = ts.Items.Item(i).ToolTipText
            Catch ex As Exception
            End Try
        Next
    End Function
    ''' <summary>
    ''' Appends the frame assignment buttons in three groups: section, releases, end offsets, output
    ''' stations and local axes; line springs and line mass; then point, distributed and temperature
    ''' loads. It sets the transparent colour on every item and always returns True.
    ''' </summary>
    Public Shared Function LoadToolStripAssignLine(ByRef tsAssignLine As ToolStrip) As Boolean
        Dim i As Integer
        Dim tsi As ToolStripItem
        Dim tss As ToolStripSeparator
        tsi = tsAssignLine.Items.Add("")
        With tsi
            .Name = "miFrameProperty"
            .ToolTipText = xForm.GetTranslation("Assign Frame Sections...", "SAPMenus")
            .Image = My.Resources.tsFrameSection
        End With
        tsi = tsAssignLine.Items.Add("")
        With tsi
            .Name = "miFrameReleases/PartialFixity"
            .ToolTipText = xForm.GetTranslation("Assign Frame Releases/Partial Fixity...", "SAPMenus")
            .Image = My.Resources.tsFrameReleasesPartialFixity
        End With
        tsi = tsAssignLine.Items.Add("")
        With tsi
            .Name = "miFrameEndOffsets"
            .ToolTipText = xForm.GetTranslation("Assign Frame End (Length) Offsets...", "SAPMenus")
            .Image = My.Resources.tsFrameEndOffsets
        End With
        tsi = tsAssignLine.Items.Add("")
        With tsi
            .Name = "miFrameOutputStations"
            .ToolTipText = xForm.GetTranslation("Assign Frame Output Stations...", "SAPMenus")
            .Image = My.Resources.tsFrameOutputStations
        End With
        tsi = tsAssignLine.Items.Add("")
        With tsi
            .Name = "miFrameLocalAxes"
            .ToolTipText = xForm.GetTranslation("Assign Frame Local Axes...", "SAPMenus")
            .Image = My.Resources.tsFrameLocalAxes
        End With
        tss = New ToolStripSeparator
        tss.Enabled = False
        tsAssignLine.Items.Add(CType(tss, ToolStripItem))
        tsi = tsAssignLine.Items.Add("")
        With tsi
            .Name = "miFrameLineSprings"
            .ToolTipText = xForm.GetTranslation("Assign Line Springs...", "SAPMenus")
            .Image = My.Resources.tsLineSprings
        End With
        tsi = tsAssignLine.Items.Add("")
        With tsi
            .Name = "miFrameLineMass"
            .ToolTipText = xForm.GetTranslation("Assign Line Mass...", "SAPMenus")
            .Image = My.Resources.tsLineMass
        End With
        tss = New ToolStripSeparator
        tss.Enabled = False
        tsAssignLine.Items.Add(CType(tss, ToolStripItem))
        tsi = tsAssignLine.Items.Add("")
        With tsi
            .Name = "miFramePoint"
            .ToolTipText = xForm.GetTranslation("Assign Frame Point Loads...", "SAPMenus")
            .Image = My.Resources.tsPoint
        End With
        tsi = tsAssignLine.Items.Add("")
        With tsi
            .Name = "miFrameDistributed"
            .ToolTipText = xForm.GetTranslation("Assign Frame Distributed Loads...", "SAPMenus")
            .Image = My.Resources.tsDistributed
        End With
        tsi = tsAssignLine.Items.Add("")
        With tsi
            .Name = "miFrameMatTemps"
            .ToolTipText = xForm.GetTranslation("Assign Frame Temperature Loads...", "SAPMenus")
            .Image = My.Resources.tsFrameTemperature
        End With
        For i = 0 To tsAssignLine.Items.Count - 1
            Try
                tsAssignLine.Items.Item(i).ImageTransparentColor = Color.FromArgb(0, 255, 255, 255)
            Catch ex As Exception
            End Try
        Next
        LoadToolStripAssignLine = True
    End Function
    ''' <summary>
    ''' Appends the area assignment buttons in three groups: sections, stiffness modifiers and local
    ''' axes; springs and mass; then uniform loads and temperatures. It sets the transparent colour
    ''' on every item and always returns True.
    ''' </summary>
    Public Shared Function LoadToolStripAssignArea(ByRef tsAssignArea As ToolStrip) As Boolean
        Dim i As Integer
        Dim tsi As ToolStripItem
        Dim tss As ToolStripSeparator
        tsi = tsAssignArea.Items.Add("")
        With tsi
            .Name = "miAssignAreaSections"
            .ToolTipText = xForm.GetTranslation("Assign Area Sections...", "SAPMenus")
            .Image = My.Resources.tsAssignAreaSections
        End With
        tsi = tsAssignArea.Items.Add("")
        With tsi
            .Name = "miAreaStiffnessModifiers"
            .ToolTipText = xForm.GetTranslation("Assign Area Stiffness Modifiers...", "SAPMenus")
            .Image = My.Resources.tsAreaStiffnessModifiers
        End With
        tsi = tsAssignArea.Items.Add("")
        With tsi
            .Name = "miAreaLocalAxes"
            .ToolTipText = xForm.GetTranslation("Assign Area Local Axes...", "SAPMenus")
            .Image = My.Resources.tsAreaLocalAxes
        End With
        tss = New ToolStripSeparator
        tss.Enabled = False
        tsAssignArea.Items.Add(CType(tss, ToolStripItem))
        tsi = tsAssignArea.Items.Add("")
        With tsi
            .Name = "miAreaSprings"
            .ToolTipText = xForm.GetTranslation("Assign Area Springs...", "SAPMenus")
            .Image = My.Resources.tsAreaSprings
        End With
        tsi = tsAssignArea.Items.Add("")
        With tsi
            .Name = "miAreaMass"
            .ToolTipText = xForm.GetTranslation("Assign Area Mass...", "SAPMenus")
            .Image = My.Resources.tsAreaMass
        End With
        tss = New ToolStripSeparator
        tss.Enabled = False
        tsAssignArea.Items.Add(CType(tss, ToolStripItem))
        tsi = tsAssignArea.Items.Add("")
        With tsi
            .Name = "miAreaUniform"
            .ToolTipText = xForm.GetTranslation("Assign Area Uniform Loads...", "SAPMenus")
            .Image = My.Resources.tsAreaUniform
        End With
        tsi = tsAssignArea.Items.Add("")
        With tsi
            .Name = "miAreaTemperature"
            .ToolTipText = xForm.GetTranslation("Assign Area Temperatures...", "SAPMenus")
            .Image = My.Resources.tsAreaTemperature
        End With
        For i = 0 To tsAssignArea.Items.Count - 1
            Try
                tsAssignArea.Items.Item(i).ImageTransparentColor = Color.FromArgb(0, 255, 255, 255)
            Catch ex As Exception
            End Try
        Next
        LoadToolStripAssignArea = True
    End Function

End Class
