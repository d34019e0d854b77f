' Fills the Edit and View drop-downs of the main window's menu strip with their commands. Each
' command gets a translated caption and a Name, and some also get an icon and a keyboard shortcut.
' Both functions look up an existing top-level item by key, then append entries to its DropDown in
' display order, building second-level sub-menus inside nested With blocks. Captions go through
' xForm.GetTranslation with the English text as key and "SAPMenus" as the second argument. Only
' the entries of the Edit sub-menus are passed on to FindEventsByName. Nothing is cleared first,
' so each function expects to run once per menu strip; a second call appends a second copy of
' every entry.
#Region "Imported Namespaces"

#End Region

Partial Public Class xMdi

#Region "Private Shared Functions"

    ''' <summary>
    ''' Builds the Edit drop-down beneath the strip's mnuEdit item. msMain must already hold a
    ''' ToolStripMenuItem under that key. Items.Item returns Nothing for an unknown key, and the
    ''' .Text assignment on the same line then throws. An item of another ToolStripItem type makes
    ''' the DirectCast throw InvalidCastException instead.
    ''' </summary>
    Private Shared Function LoadMenuItemEdit(ByVal MdiMe As MainForm, ByRef msMain As System.Windows.Forms.MenuStrip) As Boolean

        'Keeps track of successful completion of this Sub
        Dim rVal As Boolean

        Dim ResourceDirectory As String

        ' The top-level Edit item; items added through its DropDown appear in the order of the Add
        ' calls.
        Dim tsmiPopUp As ToolStripMenuItem
        ' Holds each freshly added item as the base ToolStripItem returned by Items.Add(String),
        ' so Text, Name and Image can be set before any cast to a menu item.
        Dim tsiPopUpItem As ToolStripItem
        ' Typed view of the latest item, used for ShortcutKeys and as the With target whenever an
        ' item becomes a sub-menu parent.
        Dim tsmiPopUpCmmd As ToolStripMenuItem
        ' Latest item added to one of the sub-menus; these are the items handed to
        ' FindEventsByName.
        Dim tsiPopUpItemCmmd As ToolStripItem
        ' A separator can sit in one collection only, so a New instance is made for every group
        ' boundary and this variable is simply reused.
        Dim tssPopUpSeparator As ToolStripSeparator

        'Get the resource directory
        ResourceDirectory = xApplication.ResourceDirectory

        '*************************************************************************
        'EDIT Menu
        '*************************************************************************
        tsmiPopUp = DirectCast(msMain.Items.Item("mnuEdit"), ToolStripMenuItem) : tsmiPopUp.Text = xForm.GetTranslation("&Edit", "SAPMenus")
        ' The With target is fixed here, so .DropDown inside refers to the Edit drop-down even
        ' while tsmiPopUpCmmd is reassigned for shortcuts and sub-menus.
        With tsmiPopUp

            ' Pattern for every entry: Add(String) creates the item with the English caption, then
            ' that same English text is passed to GetTranslation and the result replaces the
            ' caption. The English literal therefore doubles as the lookup key and must match the
            ' translation data exactly. Name identifies the item when it is later looked up by
            ' key, and magenta pixels in the icon are drawn transparent.
            tsiPopUpItem = .DropDown.Items.Add("&Undo") : tsiPopUpItem.Text = xForm.GetTranslation("&Undo", "SAPMenus") : tsiPopUpItem.Name = "miUndo" : tsiPopUpItem.Image = My.Resources.msUndo : tsiPopUpItem.ImageTransparentColor = Color.Magenta
            ' The DirectCast holds because a menu drop-down's Add(String) creates a
            ' ToolStripMenuItem for any text other than "-". Keys packs modifier flags and a key
            ' code into one value, so Or combines them: Keys.Control is &H20000 and Keys.Z is
            ' &H5A, giving &H2005A. ShortcutKeyDisplayString replaces the text WinForms would
            ' generate and is not translated with the caption.
            tsmiPopUpCmmd = DirectCast(tsiPopUpItem, ToolStripMenuItem) : tsmiPopUpCmmd.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z : tsmiPopUpCmmd.ShortcutKeyDisplayString = "Ctrl+Z"

            tsiPopUpItem = .DropDown.Items.Add("&Redo") : tsiPopUpItem.Text = xForm.GetTranslation("&Redo", "SAPMenus") : tsiPopUpItem.Name = "miRedo" : tsiPopUpItem.Image = My.Resources.msRedo : tsiPopUpItem.ImageTransparentColor = Color.Magenta
            tsmiPopUpCmmd = DirectCast(tsiPopUpItem, ToolStripMenuItem) : tsmiPopUpCmmd.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y : tsmiPopUpCmmd.ShortcutKeyDisplayString = "Ctrl+Y"

            ' Separators are built and added directly instead of through Add(String); this one
            ' ends the Undo/Redo group.
            tssPopUpSeparator = New ToolStripSeparator : tssPopUpSeparator.Enabled = False : .DropDown.Items.Add(tssPopUpSeparator)

            tsiPopUpItem = .DropDown.Items.Add("Cu&t") : tsiPopUpItem.Text = xForm.GetTranslation("Cu&t", "SAPMenus") : tsiPopUpItem.Name = "miCut" : tsiPopUpItem.Image = My.Resources.msCut : tsiPopUpItem.ImageTransparentColor = Color.Magenta
            tsmiPopUpCmmd = DirectCast(tsiPopUpItem, ToolStripMenuItem) : tsmiPopUpCmmd.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X : tsmiPopUpCmmd.ShortcutKeyDisplayString = "Ctrl+X"

            tsiPopUpItem = .DropDown.Items.Add("&Copy") : tsiPopUpItem.Text = xForm.GetTranslation("&Copy", "SAPMenus") : tsiPopUpItem.Name = "miCopy" : tsiPopUpItem.Image = My.Resources.msCopy : tsiPopUpItem.ImageTransparentColor = Color.Magenta
            tsmiPopUpCmmd = DirectCast(tsiPopUpItem, ToolStripMenuItem) : tsmiPopUpCmmd.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C : tsmiPopUpCmmd.ShortcutKeyDisplayString = "Ctrl+C"

            tsiPopUpItem = .DropDown.Items.Add("&Paste...") : tsiPopUpItem.Text = xForm.GetTranslation("&Paste...", "SAPMenus") : tsiPopUpItem.Name = "miPaste" : tsiPopUpItem.Image = My.Resources.msPaste : tsiPopUpItem.ImageTransparentColor = Color.Magenta
            tsmiPopUpCmmd = DirectCast(tsiPopUpItem, ToolStripMenuItem) : tsmiPopUpCmmd.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V : tsmiPopUpCmmd.ShortcutKeyDisplayString = "Ctrl+V"

            tsiPopUpItem = .DropDown.Items.Add("&Delete") : tsiPopUpItem.Text = xForm.GetTranslation("&Delete", "SAPMenus") : tsiPopUpItem.Name = "miDelete" : tsiPopUpItem.Image = My.Resources.msDelete : tsiPopUpItem.ImageTransparentColor = Color.Magenta
            ' Delete is assigned with no modifier flag, so its value is just the key code and its
            ' display string is the key name alone.
            tsmiPopUpCmmd = DirectCast(tsiPopUpItem, ToolStripMenuItem) : tsmiPopUpCmmd.ShortcutKeys = System.Windows.Forms.Keys.Delete : tsmiPopUpCmmd.ShortcutKeyDisplayString = "Delete"

            tssPopUpSeparator = New ToolStripSeparator : tssPopUpSeparator.Enabled = False : .DropDown.Items.Add(tssPopUpSeparator)

            ' Entries with neither image nor shortcut stop after the Name assignment; no cast is
            ' needed because only ToolStripItem members are set.
            tsiPopUpItem = .DropDown.Items.Add("Add to Model &From Template...") : tsiPopUpItem.Text = xForm.GetTranslation("Add to Model &From Template...", "SAPMenus") : tsiPopUpItem.Name = "miAddtoModelFromTemplate"

            ' This entry has a shortcut but no icon, so the cast still follows directly after the
            ' Name assignment.
            tsiPopUpItem = .DropDown.Items.Add("Interactive Data&base Editing...") : tsiPopUpItem.Text = xForm.GetTranslation("Interactive Data&base Editing...", "SAPMenus") : tsiPopUpItem.Name = "miInteractiveDatabaseEditing"
            'Insert Shortcut Keys for CTRL + E
            tsmiPopUpCmmd = DirectCast(tsiPopUpItem, ToolStripMenuItem) : tsmiPopUpCmmd.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E : tsmiPopUpCmmd.ShortcutKeyDisplayString = "Ctrl+E"

            tssPopUpSeparator = New ToolStripSeparator : tssPopUpSeparator.Enabled = False : .DropDown.Items.Add(tssPopUpSeparator)

            tsiPopUpItem = .DropDown.Items.Add("R&eplicate...") : tsiPopUpItem.Text = xForm.GetTranslation("R&eplicate...", "SAPMenus") : tsiPopUpItem.Name = "miReplicate" : tsiPopUpItem.Image = My.Resources.msReplicate : tsiPopUpItem.ImageTransparentColor = Color.Magenta
            tsmiPopUpCmmd = DirectCast(tsiPopUpItem, ToolStripMenuItem) : tsmiPopUpCmmd.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R : tsmiPopUpCmmd.ShortcutKeyDisplayString = "Ctrl+R" 'Note the letters must be entered as uppercase here

            ' Extrude becomes a sub-menu parent: the same statement casts it to tsmiPopUpCmmd so
            ' the nested With can reach its own DropDown. It has no shortcut or icon of its own.
            tsiPopUpItem = .DropDown.Items.Add("Extrude") : tsiPopUpItem.Text = xForm.GetTranslation("Extrude", "SAPMenus") : tsiPopUpItem.Name = "miExtrude" : tsmiPopUpCmmd = DirectCast(tsiPopUpItem, ToolStripMenuItem)
            ' Inside this With, .DropDown is the Extrude item's drop-down, not the Edit drop-down.
            ' End With returns to the outer target, so the next .DropDown.Items.Add after it goes
            ' back to the Edit level.
            With tsmiPopUpCmmd

                ' Names keep characters such as "/" as they stand
                ' (miExtrudePointstoFrames/Cables); anything looking the item up by Name must use
                ' the identical string.
                tsiPopUpItemCmmd = .DropDown.Items.Add("Extrude &Points to Frames/Cables...") : tsiPopUpItemCmmd.Text = xForm.GetTranslation("Extrude &Points to Frames/Cables...", "SAPMenus") : tsiPopUpItemCmmd.Name = "miExtrudePointstoFrames/Cables" : tsiPopUpItemCmmd.Image = My.Resources.msExtrudePointstoFramesCables : tsiPopUpItemCmmd.ImageTransparentColor = Color.Magenta
                ' Every sub-menu item is passed to FindEventsByName straight after creation,
                ' together with xApplication.MDIMe, True, "MenuItemOn" and "_General". Because the
                ' call comes after Text, Name and Image are set, the item already carries its
                ' final values when it runs.
                Call FindEventsByName(tsiPopUpItemCmmd, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsiPopUpItemCmmd = .DropDown.Items.Add("Extrude Lines to &Areas...") : tsiPopUpItemCmmd.Text = xForm.GetTranslation("Extrude Lines to &Areas...", "SAPMenus") : tsiPopUpItemCmmd.Name = "miExtrudeLinestoAreas" : tsiPopUpItemCmmd.Image = My.Resources.msExtrudeLinestoAreas : tsiPopUpItemCmmd.ImageTransparentColor = Color.Magenta
                Call FindEventsByName(tsiPopUpItemCmmd, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsiPopUpItemCmmd = .DropDown.Items.Add("Convert Lines To A&reas") : tsiPopUpItemCmmd.Text = xForm.GetTranslation("Convert Lines To A&reas", "SAPMenus") : tsiPopUpItemCmmd.Name = "miConvertLinesToAreas"
                Call FindEventsByName(tsiPopUpItemCmmd, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsiPopUpItemCmmd = .DropDown.Items.Add("Convert Lines To &Solids") : tsiPopUpItemCmmd.Text = xForm.GetTranslation("Convert Lines To &Solids", "SAPMenus") : tsiPopUpItemCmmd.Name = "miConvertLinesToSolids"
                Call FindEventsByName(tsiPopUpItemCmmd, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsiPopUpItemCmmd = .DropDown.Items.Add("Extrude Areas to S&olids...") : tsiPopUpItemCmmd.Text = xForm.GetTranslation("Extrude Areas to S&olids...", "SAPMenus") : tsiPopUpItemCmmd.Name = "miExtrudeAreastoSolids" : tsiPopUpItemCmmd.Image = My.Resources.msExtrudeAreastoSolids : tsiPopUpItemCmmd.ImageTransparentColor = Color.Magenta
                Call FindEventsByName(tsiPopUpItemCmmd, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsiPopUpItemCmmd = .DropDown.Items.Add("Con&vert Areas To Solids") : tsiPopUpItemCmmd.Text = xForm.GetTranslation("Con&vert Areas To Solids", "SAPMenus") : tsiPopUpItemCmmd.Name = "miConvertAreasToSolids"
                Call FindEventsByName(tsiPopUpItemCmmd, xApplication.MDIMe, True, "MenuItemOn", "_General")

                ' Caption and Name diverge here: "Add Solids between Areas..." is named
                ' miExtrudeAreaToArea, and the last entry below is named miExtrudeLineToLine. Code
                ' matching on Name must use these names.
                tsiPopUpItemCmmd = .DropDown.Items.Add("Add Solids between Areas...") : tsiPopUpItemCmmd.Text = xForm.GetTranslation("Add Solids between Areas...", "SAPMenus") : tsiPopUpItemCmmd.Name = "miExtrudeAreaToArea"
                Call FindEventsByName(tsiPopUpItemCmmd, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsiPopUpItemCmmd = .DropDown.Items.Add("Add Areas between Lines") : tsiPopUpItemCmmd.Text = xForm.GetTranslation("Add Areas between Lines", "SAPMenus") : tsiPopUpItemCmmd.Name = "miExtrudeLineToLine"
                Call FindEventsByName(tsiPopUpItemCmmd, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With

            ' Move returns to the Edit level. Across the Edit menu, Ctrl is combined with Z, Y, X,
            ' C, V, E, R and M, plus bare Delete. A new shortcut should avoid these and the View
            ' menu's combinations so that each key combination belongs to one item.
            tsiPopUpItem = .DropDown.Items.Add("&Move...") : tsiPopUpItem.Text = xForm.GetTranslation("&Move...", "SAPMenus") : tsiPopUpItem.Name = "miMove" : tsmiPopUpCmmd = DirectCast(tsiPopUpItem, ToolStripMenuItem)
            'Note the letters must be entered as uppercase here
            tsmiPopUpCmmd.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M : tsmiPopUpCmmd.ShortcutKeyDisplayString = "Ctrl+M"

            tssPopUpSeparator = New ToolStripSeparator : tssPopUpSeparator.Enabled = False : .DropDown.Items.Add(tssPopUpSeparator)

            ' Edit Points uses the same cast-then-With pattern as Extrude. Its separators are
            ' added inside the nested With, so they land in the sub-menu rather than in Edit.
            tsiPopUpItem = .DropDown.Items.Add("Edit Po&ints") : tsiPopUpItem.Text = xForm.GetTranslation("Edit Po&ints", "SAPMenus") : tsiPopUpItem.Name = "miEditPoints" : tsmiPopUpCmmd = DirectCast(tsiPopUpItem, ToolStripMenuItem)
            With tsmiPopUpCmmd

                ' First Edit Points entry; like every item in the four Edit sub-menus, it is
                ' followed by a FindEventsByName call.
                tsiPopUpItemCmmd = .DropDown.Items.Add("Add &Grid at Selected Points...") : tsiPopUpItemCmmd.Text = xForm.GetTranslation("Add &Grid at Selected Points...", "SAPMenus") : tsiPopUpItemCmmd.Name = "miAddGridAtSelectedPoints"
                Call FindEventsByName(tsiPopUpItemCmmd, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tssPopUpSeparator = New ToolStripSeparator : tssPopUpSeparator.Enabled = False : .DropDown.Items.Add(tssPopUpSeparator)

                tsiPopUpItemCmmd = .DropDown.Items.Add("Merge Joi&nts...") : tsiPopUpItemCmmd.Text = xForm.GetTranslation("Merge Joi&nts...", "SAPMenus") : tsiPopUpItemCmmd.Name = "miMergeJoints" : tsiPopUpItemCmmd.Image = My.Resources.msMergeJoints : tsiPopUpItemCmmd.ImageTransparentColor = Color.Magenta
                Call FindEventsByName(tsiPopUpItemCmmd, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsiPopUpItemCmmd = .DropDown.Items.Add("&Align Points...") : tsiPopUpItemCmmd.Text = xForm.GetTranslation("&Align Points...", "SAPMenus") : tsiPopUpItemCmmd.Name = "miAlignPoints" : tsiPopUpItemCmmd.Image = My.Resources.msAlignPoints : tsiPopUpItemCmmd.ImageTransparentColor = Color.Magenta
                Call FindEventsByName(tsiPopUpItemCmmd, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tssPopUpSeparator = New ToolStripSeparator : tssPopUpSeparator.Enabled = False : .DropDown.Items.Add(tssPopUpSeparator)

                tsiPopUpItemCmmd = .DropDown.Items.Add("Di&sconnect") : tsiPopUpItemCmmd.Text = xForm.GetTranslation("Di&sconnect", "SAPMenus") : tsiPopUpItemCmmd.Name = "miDisconnect"
                Call FindEventsByName(tsiPopUpItemCmmd, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsiPopUpItemCmmd = .DropDown.Items.Add("Co&nnect") : tsiPopUpItemCmmd.Text = xForm.GetTranslation("Co&nnect", "SAPMenus") : tsiPopUpItemCmmd.Name = "miConnect"
                Call FindEventsByName(tsiPopUpItemCmmd, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With

            ' Edit Lines repoints tsmiPopUpCmmd at the new parent before the nested With captures
            ' it; the Edit Points With has already ended, so that drop-down is unaffected.
            tsiPopUpItem = .DropDown.Items.Add("Edit Li&nes") : tsiPopUpItem.Text = xForm.GetTranslation("Edit Li&nes", "SAPMenus") : tsiPopUpItem.Name = "miEditLines" : tsmiPopUpCmmd = DirectCast(tsiPopUpItem, ToolStripMenuItem)
            With tsmiPopUpCmmd

                tsiPopUpItemCmmd = .DropDown.Items.Add("&Divide Frames...") : tsiPopUpItemCmmd.Text = xForm.GetTranslation("&Divide Frames...", "SAPMenus") : tsiPopUpItemCmmd.Name = "miDivideFrames" : tsiPopUpItemCmmd.Image = My.Resources.msDivideFrames : tsiPopUpItemCmmd.ImageTransparentColor = Color.Magenta
                Call FindEventsByName(tsiPopUpItemCmmd, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsiPopUpItemCmmd = .DropDown.Items.Add("&Join Frames") : tsiPopUpItemCmmd.Text = xForm.GetTranslation("&Join Frames", "SAPMenus") : tsiPopUpItemCmmd.Name = "miJoinFrames" : tsiPopUpItemCmmd.Image = My.Resources.msJoinFrames : tsiPopUpItemCmmd.ImageTransparentColor = Color.Magenta
                Call FindEventsByName(tsiPopUpItemCmmd, xApplication.MDIMe, True, "MenuItemOn", "_General")

                ' This Name keeps its slash (miTrim/ExtendFrames), and the entry has no icon,
                ' unlike the two entries above it.
                tsiPopUpItemCmmd = .DropDown.Items.Add("Trim/E&xtend Frames...") : tsiPopUpItemCmmd.Text = xForm.GetTranslation("Trim/E&xtend Frames...", "SAPMenus") : tsiPopUpItemCmmd.Name = "miTrim/ExtendFrames"
                Call FindEventsByName(tsiPopUpItemCmmd, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tssPopUpSeparator = New ToolStripSeparator : tssPopUpSeparator.Enabled = False : .DropDown.Items.Add(tssPopUpSeparator)

                tsiPopUpItemCmmd = .DropDown.Items.Add("Edit Curved &Frame Geometry...") : tsiPopUpItemCmmd.Text = xForm.GetTranslation("Edit Curved &Frame Geometry...", "SAPMenus") : tsiPopUpItemCmmd.Name = "miEditCurvedFrameGeometry"
                Call FindEventsByName(tsiPopUpItemCmmd, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsiPopUpItemCmmd = .DropDown.Items.Add("Edit &Cable Geometry...") : tsiPopUpItemCmmd.Text = xForm.GetTranslation("Edit &Cable Geometry...", "SAPMenus") : tsiPopUpItemCmmd.Name = "miEditCableGeometry"
                Call FindEventsByName(tsiPopUpItemCmmd, xApplication.MDIMe, True, "MenuItemOn", "_General")

                ' The caption speaks of a tendon profile while the Name is miEditPTTendon; only
                ' the Name identifies the item to code that searches by key.
                tsiPopUpItemCmmd = .DropDown.Items.Add("Edit &Tendon Profile...") : tsiPopUpItemCmmd.Text = xForm.GetTranslation("Edit &Tendon Profile...", "SAPMenus") : tsiPopUpItemCmmd.Name = "miEditPTTendon"
                Call FindEventsByName(tsiPopUpItemCmmd, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With

            ' Edit Areas is the last sub-menu in Edit. Its five entries follow the same pattern,
            ' with two separators splitting them into three groups.
            tsiPopUpItem = .DropDown.Items.Add("Edit &Areas") : tsiPopUpItem.Text = xForm.GetTranslation("Edit &Areas", "SAPMenus") : tsiPopUpItem.Name = "miEditAreas" : tsmiPopUpCmmd = DirectCast(tsiPopUpItem, ToolStripMenuItem)
            With tsmiPopUpCmmd

                tsiPopUpItemCmmd = .DropDown.Items.Add("&Divide Areas...") : tsiPopUpItemCmmd.Text = xForm.GetTranslation("&Divide Areas...", "SAPMenus") : tsiPopUpItemCmmd.Name = "miDivideAreas" : tsiPopUpItemCmmd.Image = My.Resources.msDivideAreas : tsiPopUpItemCmmd.ImageTransparentColor = Color.Magenta
                Call FindEventsByName(tsiPopUpItemCmmd, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsiPopUpItemCmmd = .DropDown.Items.Add("&Merge Areas") : tsiPopUpItemCmmd.Text = xForm.GetTranslation("&Merge Areas", "SAPMenus") : tsiPopUpItemCmmd.Name = "miMergeAreas"
                Call FindEventsByName(tsiPopUpItemCmmd, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tssPopUpSeparator = New ToolStripSeparator : tssPopUpSeparator.Enabled = False : .DropDown.Items.Add(tssPopUpSeparator)

                tsiPopUpItemCmmd = .DropDown.Items.Add("E&xpand/Shrink Areas...") : tsiPopUpItemCmmd.Text = xForm.GetTranslation("E&xpand/Shrink Areas...", "SAPMenus") : tsiPopUpItemCmmd.Name = "miExpandShrinkAreas"
                Call FindEventsByName(tsiPopUpItemCmmd, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tssPopUpSeparator = New ToolStripSeparator : tssPopUpSeparator.Enabled = False : .DropDown.Items.Add(tssPopUpSeparator)

                tsiPopUpItemCmmd = .DropDown.Items.Add("&Add Point To Area Edge") : tsiPopUpItemCmmd.Text = xForm.GetTranslation("&Add Point To Area Edge", "SAPMenus") : tsiPopUpItemCmmd.Name = "miAddPointToAreaEdge"
                Call FindEventsByName(tsiPopUpItemCmmd, xApplication.MDIMe, True, "MenuItemOn", "_General")

                tsiPopUpItemCmmd = .DropDown.Items.Add("&Remove Points From Area") : tsiPopUpItemCmmd.Text = xForm.GetTranslation("&Remove Points From Area", "SAPMenus") : tsiPopUpItemCmmd.Name = "miRemovePointsFromArea"
                Call FindEventsByName(tsiPopUpItemCmmd, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With

            ' Divide Solids sits at the Edit level, after the Edit Areas With has closed, so it
            ' gets no FindEventsByName call; it also has no shortcut.
            tsiPopUpItem = .DropDown.Items.Add("Divide So&lids...") : tsiPopUpItem.Text = xForm.GetTranslation("Divide So&lids...", "SAPMenus") : tsiPopUpItem.Name = "miDivideSolids"

            tssPopUpSeparator = New ToolStripSeparator : tssPopUpSeparator.Enabled = False : .DropDown.Items.Add(tssPopUpSeparator)

            ' Show Duplicates and Merge Duplicates form one group between separators; both carry a
            ' caption and a Name only.
            tsiPopUpItem = .DropDown.Items.Add("&Show Duplicates") : tsiPopUpItem.Text = xForm.GetTranslation("&Show Duplicates", "SAPMenus") : tsiPopUpItem.Name = "miShowDuplicates"
            tsiPopUpItem = .DropDown.Items.Add("Merge Dupl&icates...") : tsiPopUpItem.Text = xForm.GetTranslation("Merge Dupl&icates...", "SAPMenus") : tsiPopUpItem.Name = "miMergeDuplicates"

            tssPopUpSeparator = New ToolStripSeparator : tssPopUpSeparator.Enabled = False : .DropDown.Items.Add(tssPopUpSeparator)

            ' Change Labels is the last Edit entry; anything appended after it must go before End
            ' With to land in this drop-down.
            tsiPopUpItem = .DropDown.Items.Add("C&hange Labels...") : tsiPopUpItem.Text = xForm.GetTranslation("C&hange Labels...", "SAPMenus") : tsiPopUpItem.Name = "miChangeLabels"

        End With

        Return rVal

    End Function

    ''' <summary>
    ''' Builds the View drop-down under the mnuView item with the same add-translate-name pattern as
    ''' the Edit menu. It has the same requirement that msMain already holds a ToolStripMenuItem
    ''' under that key. It has no sub-menus and makes no FindEventsByName calls, so it declares no
    ''' sub-menu item variable.
    ''' </summary>
    Private Shared Function LoadMenuItemView(ByVal MdiMe As MainForm, ByRef msMain As System.Windows.Forms.MenuStrip) As Boolean

        'Keeps track of successful completion of this Sub
        Dim rVal As Boolean

        Dim ResourceDirectory As String

        Dim tsmiPopUp As ToolStripMenuItem
        Dim tsiPopUpItem As ToolStripItem
        Dim tsmiPopUpCmmd As ToolStripMenuItem
        Dim tssPopUpSeparator As ToolStripSeparator

        'Get the resource directory
        ResourceDirectory = xApplication.ResourceDirectory

        '**************************************************************************
        'View Menu
        '**************************************************************************
        tsmiPopUp = DirectCast(msMain.Items.Item("mnuView"), ToolStripMenuItem) : tsmiPopUp.Text = xForm.GetTranslation("&View", "SAPMenus")
        ' All entries land directly on the View drop-down, in the order of the Add calls.
        With tsmiPopUp

            tsiPopUpItem = .DropDown.Items.Add("Set &3D View...") : tsiPopUpItem.Text = xForm.GetTranslation("Set &3D View...", "SAPMenus") : tsiPopUpItem.Name = "miSet3DView"
            ' Three-part combination: Keys.Control (&H20000) Or Keys.F3 (&H72) Or Keys.Shift
            ' (&H10000) gives &H30072. That differs from bare F3 (&H72) on Restore Full View and
            ' from Shift+F3 (&H10072) on Zoom Out One Step, so all three can coexist.
            tsmiPopUpCmmd = DirectCast(tsiPopUpItem, ToolStripMenuItem) : tsmiPopUpCmmd.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F3 Or System.Windows.Forms.Keys.Shift : tsmiPopUpCmmd.ShortcutKeyDisplayString = "Ctrl+Shift+F3"
            tsiPopUpItem = .DropDown.Items.Add("Set &2D View...") : tsiPopUpItem.Text = xForm.GetTranslation("Set &2D View...", "SAPMenus") : tsiPopUpItem.Name = "miSet2DView"
            tsmiPopUpCmmd = DirectCast(tsiPopUpItem, ToolStripMenuItem) : tsmiPopUpCmmd.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F2 Or System.Windows.Forms.Keys.Shift : tsmiPopUpCmmd.ShortcutKeyDisplayString = "Ctrl+Shift+F2"

            tssPopUpSeparator = New ToolStripSeparator : tssPopUpSeparator.Enabled = False : .DropDown.Items.Add(tssPopUpSeparator)

            tsiPopUpItem = .DropDown.Items.Add("Set Li&mits...") : tsiPopUpItem.Text = xForm.GetTranslation("Set Li&mits...", "SAPMenus") : tsiPopUpItem.Name = "miSetLimits"

            ' The caption reads Set Display Options while the Name is miSetElements, matching its
            ' icon msSetElements; lookups by Name use the latter.
            tsiPopUpItem = .DropDown.Items.Add("S&et Display Options...") : tsiPopUpItem.Text = xForm.GetTranslation("S&et Display Options...", "SAPMenus") : tsiPopUpItem.Name = "miSetElements" : tsiPopUpItem.Image = My.Resources.msSetElements : tsiPopUpItem.ImageTransparentColor = Color.Magenta
            tsmiPopUpCmmd = DirectCast(tsiPopUpItem, ToolStripMenuItem) : tsmiPopUpCmmd.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W : tsmiPopUpCmmd.ShortcutKeyDisplayString = "Ctrl+W"

            tssPopUpSeparator = New ToolStripSeparator : tssPopUpSeparator.Enabled = False : .DropDown.Items.Add(tssPopUpSeparator)

            tsiPopUpItem = .DropDown.Items.Add("Rubber Band &Zoom") : tsiPopUpItem.Text = xForm.GetTranslation("Rubber Band &Zoom", "SAPMenus") : tsiPopUpItem.Name = "miRubberBandZoom" : tsiPopUpItem.Image = My.Resources.msRubberBandZoom : tsiPopUpItem.ImageTransparentColor = Color.Magenta
            ' F2 and F3 are assigned here with no modifier. The zoom-step items below reuse the
            ' same function keys with Shift, and the 3D/2D view items use them with Ctrl+Shift, so
            ' the modifier bits alone keep them apart.
            tsmiPopUpCmmd = DirectCast(tsiPopUpItem, ToolStripMenuItem) : tsmiPopUpCmmd.ShortcutKeys = System.Windows.Forms.Keys.F2 : tsmiPopUpCmmd.ShortcutKeyDisplayString = "F2"

            tsiPopUpItem = .DropDown.Items.Add("&Restore Full View") : tsiPopUpItem.Text = xForm.GetTranslation("&Restore Full View", "SAPMenus") : tsiPopUpItem.Name = "miRestoreFullView" : tsiPopUpItem.Image = My.Resources.msRestoreFullView : tsiPopUpItem.ImageTransparentColor = Color.Magenta
            tsmiPopUpCmmd = DirectCast(tsiPopUpItem, ToolStripMenuItem) : tsmiPopUpCmmd.ShortcutKeys = System.Windows.Forms.Keys.F3 : tsmiPopUpCmmd.ShortcutKeyDisplayString = "F3"

            ' Previous Zoom has an icon but no shortcut, so no cast follows it.
            tsiPopUpItem = .DropDown.Items.Add("Pre&vious Zoom") : tsiPopUpItem.Text = xForm.GetTranslation("Pre&vious Zoom", "SAPMenus") : tsiPopUpItem.Name = "miPreviousZoom" : tsiPopUpItem.Image = My.Resources.msPreviousZoom : tsiPopUpItem.ImageTransparentColor = Color.Magenta

            tsiPopUpItem = .DropDown.Items.Add("Zoom &In One Step") : tsiPopUpItem.Text = xForm.GetTranslation("Zoom &In One Step", "SAPMenus") : tsiPopUpItem.Name = "miZoomInOneStep" : tsiPopUpItem.Image = My.Resources.msZoomInOneStep : tsiPopUpItem.ImageTransparentColor = Color.Magenta
            tsmiPopUpCmmd = DirectCast(tsiPopUpItem, ToolStripMenuItem) : tsmiPopUpCmmd.ShortcutKeys = System.Windows.Forms.Keys.F2 Or System.Windows.Forms.Keys.Shift : tsmiPopUpCmmd.ShortcutKeyDisplayString = "Shift+F2"
            ' Name is set before Text here, unlike the other entries; both are plain property
            ' assignments, so the order has no effect.
            tsiPopUpItem = .DropDown.Items.Add("Zoom &Out One Step") : tsiPopUpItem.Name = "miZoomOutOneStep" : tsiPopUpItem.Text = xForm.GetTranslation("Zoom &Out One Step", "SAPMenus") : tsiPopUpItem.Image = My.Resources.msZoomOutOneStep : tsiPopUpItem.ImageTransparentColor = Color.Magenta
            tsmiPopUpCmmd = DirectCast(tsiPopUpItem, ToolStripMenuItem) : tsmiPopUpCmmd.ShortcutKeys = System.Windows.Forms.Keys.F3 Or System.Windows.Forms.Keys.Shift : tsmiPopUpCmmd.ShortcutKeyDisplayString = "Shift+F3"

            tssPopUpSeparator = New ToolStripSeparator : tssPopUpSeparator.Enabled = False : .DropDown.Items.Add(tssPopUpSeparator)

            tsiPopUpItem = .DropDown.Items.Add("&Pan") : tsiPopUpItem.Text = xForm.GetTranslation("&Pan", "SAPMenus") : tsiPopUpItem.Name = "miPan" : tsiPopUpItem.Image = My.Resources.msPan : tsiPopUpItem.ImageTransparentColor = Color.Magenta
            ' Shift+F4 continues the Shift plus function key series used for zooming above.
            tsmiPopUpCmmd = DirectCast(tsiPopUpItem, ToolStripMenuItem) : tsmiPopUpCmmd.ShortcutKeys = System.Windows.Forms.Keys.F4 Or System.Windows.Forms.Keys.Shift : tsmiPopUpCmmd.ShortcutKeyDisplayString = "Shift+F4"

            tssPopUpSeparator = New ToolStripSeparator : tssPopUpSeparator.Enabled = False : .DropDown.Items.Add(tssPopUpSeparator)

            tsiPopUpItem = .DropDown.Items.Add("Show &Grid") : tsiPopUpItem.Text = xForm.GetTranslation("Show &Grid", "SAPMenus") : tsiPopUpItem.Name = "miShowGrid" : tsiPopUpItem.Image = My.Resources.msShowGrid : tsiPopUpItem.ImageTransparentColor = Color.Magenta
            ' Ctrl+D here and Ctrl+W above share the menu strip with the Edit menu's Ctrl
            ' shortcuts; none of the letters repeat between the two menus.
            tsmiPopUpCmmd = DirectCast(tsiPopUpItem, ToolStripMenuItem) : tsmiPopUpCmmd.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D : tsmiPopUpCmmd.ShortcutKeyDisplayString = "Ctrl+D"
            tsiPopUpItem = .DropDown.Items.Add("Show A&xes") : tsiPopUpItem.Text = xForm.GetTranslation("Show A&xes", "SAPMenus") : tsiPopUpItem.Name = "miShowAxes" : tsiPopUpItem.Image = My.Resources.msShowAxes : tsiPopUpItem.ImageTransparentColor = Color.Magenta

            tssPopUpSeparator = New ToolStripSeparator : tssPopUpSeparator.Enabled = False : .DropDown.Items.Add(tssPopUpSeparator)

            tsiPopUpItem = .DropDown.Items.Add("Show &Selection Only") : tsiPopUpItem.Text = xForm.GetTranslation("Show &Selection Only", "SAPMenus") : tsiPopUpItem.Name = "miShowSelectionOnly" : tsiPopUpItem.Image = My.Resources.msShowSelectionOnly : tsiPopUpItem.ImageTransparentColor = Color.Magenta
            tsmiPopUpCmmd = DirectCast(tsiPopUpItem, ToolStripMenuItem) : tsmiPopUpCmmd.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.J Or System.Windows.Forms.Keys.Shift : tsmiPopUpCmmd.ShortcutKeyDisplayString = "Ctrl+Shift+J"
            ' The three selection-history items have neither icon nor shortcut, so no cast is made
            ' for them.
            tsiPopUpItem = .DropDown.Items.Add("Inver&t View Selection") : tsiPopUpItem.Text = xForm.GetTranslation("Inver&t View Selection", "SAPMenus") : tsiPopUpItem.Name = "miInvertViewSelection"
            tsiPopUpItem = .DropDown.Items.Add("Remove Sele&ction From View") : tsiPopUpItem.Text = xForm.GetTranslation("Remove Sele&ction From View", "SAPMenus") : tsiPopUpItem.Name = "miRemoveSelectionFromView"
            tsiPopUpItem = .DropDown.Items.Add("Restore Previo&us Selection To View") : tsiPopUpItem.Text = xForm.GetTranslation("Restore Previo&us Selection To View", "SAPMenus") : tsiPopUpItem.Name = "miRestorePreviousSelection"

            tsiPopUpItem = .DropDown.Items.Add("Show &All") : tsiPopUpItem.Text = xForm.GetTranslation("Show &All", "SAPMenus") : tsiPopUpItem.Name = "miShowAll" : tsiPopUpItem.Image = My.Resources.msShowAll : tsiPopUpItem.ImageTransparentColor = Color.Magenta
            ' Ctrl+Shift+A carries the Shift flag, so it is a different value from any plain Ctrl
            ' letter combination.
            tsmiPopUpCmmd = DirectCast(tsiPopUpItem, ToolStripMenuItem) : tsmiPopUpCmmd.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A Or System.Windows.Forms.Keys.Shift : tsmiPopUpCmmd.ShortcutKeyDisplayString = "Ctrl+Shift+A"

            tssPopUpSeparator = New ToolStripSeparator : tssPopUpSeparator.Enabled = False : .DropDown.Items.Add(tssPopUpSeparator)

            tsiPopUpItem = .DropDown.Items.Add("Refresh &Window") : tsiPopUpItem.Text = xForm.GetTranslation("Refresh &Window", "SAPMenus") : tsiPopUpItem.Name = "miRefreshWindow" : tsiPopUpItem.Image = My.Resources.msRefreshWindow : tsiPopUpItem.ImageTransparentColor = Color.Magenta
            ' Refresh Window takes Ctrl+Shift+W. The Shift flag (&H10000) keeps it distinct from
            ' Set Display Options on Ctrl+W.
            tsmiPopUpCmmd = DirectCast(tsiPopUpItem, ToolStripMenuItem) : tsmiPopUpCmmd.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W Or System.Windows.Forms.Keys.Shift : tsmiPopUpCmmd.ShortcutKeyDisplayString = "Ctrl+Shift+W"
            tsiPopUpItem = .DropDown.Items.Add("Re&fresh View") : tsiPopUpItem.Text = xForm.GetTranslation("Re&fresh View", "SAPMenus") : tsiPopUpItem.Name = "miRefreshView"
            ' Ctrl+Shift+V differs from Paste's Ctrl+V in the Edit menu only by the Shift flag, so
            ' both shortcuts can sit on the same strip; this is the last View entry before End
            ' With.
            tsmiPopUpCmmd = DirectCast(tsiPopUpItem, ToolStripMenuItem) : tsmiPopUpCmmd.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V Or System.Windows.Forms.Keys.Shift : tsmiPopUpCmmd.ShortcutKeyDisplayString = "Ctrl+Shift+V"

        End With

        Return rVal

    End Function

#End Region

End Class
