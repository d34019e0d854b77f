' Builds the bridge-object ribbon content by adding two panels to the tab passed in. The first
' panel gets the shared editing controls from AddEditingDataToPanel, a run of large buttons, and
' three drop-down buttons that AddGeneralDropDownButton builds from parallel arrays. The second
' panel holds the Update and Auto Update buttons. Visible text and tooltips go through
' GetTranslation with the "Ribbon" context, while each element's Name and command strings stay
' fixed untranslated identifiers. The function keeps no state of its own beyond the tab it fills.
Imports ZENLELIXForm.modUtility
Imports ZENLELIXForm.xForm
Imports ZENLELIXForm.xForm.xFormBridge
Imports ZENLELIXRibbon

Partial Public Class xMDIBridge
    ' this is a partial class
    Private Shared Function LoadTabBridge(ByVal tab As RibbonTab) As Boolean
        ' initialize
        Dim ok As Boolean = Nothing
        ' Assigning Nothing to value types gives their defaults, so ok starts False and idx starts
        ' at 0 until a drop-down sets its item count.
        Dim idx As Integer = Nothing
        Dim panel As RibbonPanel = Nothing
        Dim item1 As RibbonButton = Nothing
        Dim item2 As RibbonButton = Nothing
        Dim haveItems() As Boolean = Nothing
        Dim itemTxts() As String = Nothing
        Dim itemInitials() As String = Nothing
        Dim cmds() As String = Nothing
        Dim texts() As String = Nothing
        Dim imgs() As Image = Nothing
        Dim tips() As String = Nothing
        ' Declared with upper bound 7, so indices 0 through 7 exist; only slots 1 to 6 are filled
        ' below and the rest stay Nothing.
        Dim tiptitle(7) As String
        Dim cmd As String = Nothing

        ' create the panel
        panel = New RibbonPanel
        ' The With block only shortens the panel's own property settings; the buttons are built
        ' through item1 and added explicitly with panel.Items.Add.
        With panel
            .Text = GetTranslation("Bridge Objects", "Ribbon")
            .Name = "BridgeObjects"
            .AltKey = "EB"
            .ButtonMoreToolTipTitle = GetTranslation("Bridge Objects", "Ribbon")
            .ButtonMoreToolTip = GetTranslation("Show the Define Bridge Objects form.", "Ribbon")
            .Image = My.Resources.miBridgeObject32
            ' add the item buttons
            tiptitle(1) = GetTranslation("Add new bridge object.", "Ribbon")
            tiptitle(2) = GetTranslation("Copy specified bridge object.", "Ribbon")
            tiptitle(3) = GetTranslation("Modify/show specified bridge object.", "Ribbon")
            tiptitle(4) = GetTranslation("Delete specified bridge object.", "Ribbon")
            tiptitle(5) = GetTranslation("Current Bridge Object", "Ribbon")
            tiptitle(6) = GetTranslation("The Copy, Modify and Delete commands are applied to the bridge object specified here.  Also the Item and Update buttons apply to this bridge object.", "Ribbon")
            ' The "B" and "R" letters and the small item image are passed straight to the shared
            ' helper, which adds the editing controls before the large buttons below.
            AddEditingDataToPanel(panel, tiptitle, "B", "R", My.Resources.miItemBridgeObject)

            ' create the Span button
            item1 = New RibbonButton
            item1.Text = GetTranslation("Spans", "Ribbon")
            item1.Name = "Spans"
            item1.AltKey = "S"
            item1.MinSizeMode = RibbonElementSizeMode.Large
            item1.Image = My.Resources.miBridgeObjectSpan32
            item1.ToolTipTitle = GetTranslation("Spans", "Ribbon")
            item1.ToolTip = GetTranslation("Modify/show bridge object span data.", "Ribbon")
            panel.Items.Add(item1)

            ' initialize the span items arrays
            cmd = GetTranslation("Span Items", "Ribbon")
            ' idx is both the upper bound for every parallel array and the item count handed to
            ' AddGeneralDropDownButton; with idx = 3 each array has slots 0 to 3, and only 1 to 3
            ' are filled.
            idx = 3
            ' ReDim without Preserve creates new empty arrays, so values from an earlier drop-down
            ' never carry into this one. tips is always recreated this way and never assigned, so
            ' every entry stays Nothing.
            ReDim haveItems(idx)
            ReDim itemTxts(idx)
            ReDim cmds(idx)
            ReDim itemInitials(idx)
            ReDim tips(idx)
            ReDim texts(idx)
            ReDim imgs(idx)
            ' add the sub-items of the span items button
            itemTxts(1) = GetTranslation("Diaphragms", "Ribbon")
            cmds(1) = "Diaphragms"
            itemInitials(1) = "D"
            texts(1) = GetTranslation("Modify/show bridge object in-span cross diaphragm data.", "Ribbon")
            imgs(1) = My.Resources.miBridgeObjectDiaphragm16
            itemTxts(2) = GetTranslation("Hinges", "Ribbon")
            cmds(2) = "Hinges"
            itemInitials(2) = "H"
            texts(2) = GetTranslation("Modify/show bridge object in-span hinge data.", "Ribbon")
            imgs(2) = My.Resources.miBridgeObjectHinge16
            itemTxts(3) = GetTranslation("User Points", "Ribbon")
            cmds(3) = "UserPoints"
            itemInitials(3) = "P"
            texts(3) = GetTranslation("Modify/show bridge object user discretization point data.", "Ribbon")
            imgs(3) = My.Resources.miBridgeObjectUserPoints16
            ' The first argument is the translated caption, while "SpanItems" is the fixed name.
            ' The full parallel arrays plus idx tell the helper how many entries to read.
            AddGeneralDropDownButton(panel, cmd, "SpanItems", "I", _
                GetTranslation("Span Items", "Ribbon"), _
                GetTranslation("Click this button to modify/show bridge object span items.", "Ribbon"), _
                My.Resources.miBridgeObjectSpanItem32, idx, haveItems, _
                itemTxts, cmds, itemInitials, tips, texts, imgs, False)

            ' add the sub-items of the supports button
            cmd = GetTranslation("Supports", "Ribbon")
            ' The supports drop-down has two entries, so the arrays are rebuilt with slots 0 to 2.
            idx = 2
            ReDim haveItems(idx)
            ReDim itemTxts(idx)
            ReDim cmds(idx)
            ReDim itemInitials(idx)
            ReDim tips(idx)
            ReDim texts(idx)
            ReDim imgs(idx)
            itemTxts(1) = GetTranslation("Abutments", "Ribbon")
            cmds(1) = "Abutments"
            itemInitials(1) = "A"
            texts(1) = GetTranslation("Modify/show bridge object in-span cross abutments data.", "Ribbon")
            imgs(1) = My.Resources.miBridgeObjectAbutment16
            itemTxts(2) = GetTranslation("Bents", "Ribbon")
            cmds(2) = "Bents"
            itemInitials(2) = "B"
            texts(2) = GetTranslation("Modify/show bridge object in-span bents data.", "Ribbon")
            imgs(2) = My.Resources.miBridgeObjectBent16
            AddGeneralDropDownButton(panel, cmd, "Supports", "P", _
                GetTranslation("Supports", "Ribbon"), _
                GetTranslation("Click this button to modify/show bridge object support items.", "Ribbon"), _
                My.Resources.miBridgeObjectSupport32, idx, haveItems, _
                itemTxts, cmds, itemInitials, tips, texts, imgs, False)

            ' create and add the superelevation button
            item1 = New RibbonButton
            item1.Text = GetTranslation("Super Elevation", "Ribbon")
            item1.Name = "Superelevation"
            item1.AltKey = "V"
            item1.MinSizeMode = RibbonElementSizeMode.Large
            item1.Image = My.Resources.miBridgeObjectSuperelevation32
            item1.ToolTipTitle = GetTranslation("Superelevation", "Ribbon")
            item1.ToolTip = GetTranslation("Modify/show bridge object superelevation data.", "Ribbon")
            panel.Items.Add(item1)

            ' create and add the prestress tendons button
            item1 = New RibbonButton
            item1.Text = GetTranslation("Prestress Tendons", "Ribbon")
            item1.Name = "PrestressTendons"
            item1.AltKey = "T"
            item1.MinSizeMode = RibbonElementSizeMode.Large
            item1.Image = My.Resources.miBridgeObjectTendons32
            item1.ToolTipTitle = GetTranslation("Prestress Tendons", "Ribbon")
            item1.ToolTip = GetTranslation("Modify/show bridge object prestress tendon data.", "Ribbon")
            panel.Items.Add(item1)

            ' create and add the girder rebar button
            item1 = New RibbonButton
            item1.Text = GetTranslation("Girder Rebar", "Ribbon")
            item1.Name = "GirderRebar"
            item1.AltKey = "R"
            item1.MinSizeMode = RibbonElementSizeMode.Large
            item1.Image = My.Resources.miBridgeObjectGirderRebar32
            item1.ToolTipTitle = GetTranslation("Girder Rebar", "Ribbon")
            item1.ToolTip = GetTranslation("Modify/show bridge object girder rebar data.", "Ribbon")
            panel.Items.Add(item1)

            ' add the sub-items of the loads button
            cmd = GetTranslation("Loads", "Ribbon")
            ' The loads drop-down has five slots, but slot 4 carries no label, command or image.
            idx = 5
            ReDim haveItems(idx)
            ReDim itemTxts(idx)
            ReDim cmds(idx)
            ReDim itemInitials(idx)
            ReDim tips(idx)
            ReDim texts(idx)
            ReDim imgs(idx)
            itemTxts(1) = GetTranslation("Point Load", "Ribbon")
            cmds(1) = "PointLoad"
            itemInitials(1) = "P"
            texts(1) = GetTranslation("Modify/show bridge object point load assignment data.", "Ribbon")
            imgs(1) = My.Resources.miLoadDefinitionPoint16
            itemTxts(2) = GetTranslation("Line Load", "Ribbon")
            cmds(2) = "LineLoad"
            itemInitials(2) = "L"
            texts(2) = GetTranslation("Modify/show bridge object line load assignment data.", "Ribbon")
            imgs(2) = My.Resources.miLoadDefinitionLine16
            itemTxts(3) = GetTranslation("Area Load", "Ribbon")
            cmds(3) = "AreaLoad"
            itemInitials(3) = "A"
            texts(3) = GetTranslation("Modify/show bridge object area load assignment data.", "Ribbon")
            imgs(3) = My.Resources.miLoadDefinitionArea16
            ' Slot 4 only sets its haveItems flag and leaves every other array entry at Nothing.
            ' The other filled slots keep haveItems False, so the helper receives this one flagged
            ' position among the loads entries.
            haveItems(4) = True
            ' Temperature load sits at index 5, after the flagged slot, so its order in the
            ' drop-down follows slot 5 rather than 4.
            itemTxts(5) = GetTranslation("Temperature Load", "Ribbon")
            cmds(5) = "TemperatureLoad"
            itemInitials(5) = "T"
            texts(5) = GetTranslation("Modify/show bridge object temperature load assignment data.", "Ribbon")
            imgs(5) = My.Resources.miLoadDefinitionTemperature16
            ' This call is the last use of the parallel arrays, so later code does not depend on
            ' their contents.
            AddGeneralDropDownButton(panel, cmd, "Loads", "L", _
                GetTranslation("Loads", "Ribbon"), _
                GetTranslation("Click this button to modify/show bridge object load assignments.", "Ribbon"), _
                My.Resources.miBridgeObjectLoads32, idx, haveItems, itemTxts, cmds, itemInitials, tips, texts, imgs, False)

            ' create and add the groups button
            item1 = New RibbonButton
            item1.Text = GetTranslation("Groups", "Ribbon")
            item1.Name = "Groups"
            item1.AltKey = "G"
            item1.MinSizeMode = RibbonElementSizeMode.Large
            item1.Image = My.Resources.miBridgeObjectGroup32
            item1.ToolTipTitle = GetTranslation("Groups", "Ribbon")
            item1.ToolTip = GetTranslation("Modify/show bridge object staged construction group data.", "Ribbon")
            panel.Items.Add(item1)

        End With
        ' add this panel to the tab
        tab.Panels.Add(panel)

        ' create a new panel
        panel = New RibbonPanel
        With panel
            .Text = GetTranslation("Update", "Ribbon")
            .Name = "Update"
            ' Unlike the first panel, this one hides its "more" button and gives no tooltip for
            ' it.
            .ButtonMoreVisible = False
            .Image = My.Resources.miBridgeObjectUpdate32

            ' create and add the update button
            item1 = New RibbonButton
            item1.Text = GetTranslation("Update", "Ribbon")
            item1.Name = "Update"
            item1.AltKey = "U"
            item1.MinSizeMode = RibbonElementSizeMode.Large
            item1.Image = My.Resources.miBridgeObjectUpdate32
            item1.ToolTipTitle = GetTranslation("Update", "Ribbon")
            item1.ToolTip = GetTranslation("Update bridge objects.", "Ribbon")
            panel.Items.Add(item1)

            ' create and add the auto update button
            item2 = New RibbonButton
            item2.Text = GetTranslation("Auto Update", "Ribbon")
            item2.Name = "AutoUpdate"
            item2.AltKey = "A"
            item2.MinSizeMode = RibbonElementSizeMode.Large
            item2.Image = My.Resources.miBridgeObjectAutoUpdate32
            item2.ToolTipTitle = GetTranslation("Auto Update", "Ribbon")
            item2.ToolTip = GetTranslation("This is a toggle that specifies that bridge objects are to be automatically updated every time a change is made that affects them.", "Ribbon")
            ' The toggle starts checked, so automatic updating is shown as on when the ribbon is
            ' first built.
            item2.Checked = True
            panel.Items.Add(item2)
        End With
        ' add this panel to the tab
        tab.Panels.Add(panel)

        ' No step here checks for failure, so the function returns True whenever it reaches this
        ' point without an exception.
        ok = True
        Return ok
    End Function

End Class
