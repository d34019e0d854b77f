Option Strict Off
Option Explicit On

Imports ZENLELIXRibbon

Imports VB = Microsoft.VisualBasic

Partial Public Class xMDIBridge

    ''' <summary>
    ''' Builds the Edit, Define, Draw, Assign, Assign Loads, Analyze, Frame Design and Tools panels
    ''' in that order and adds each to tab once it is complete. Panels are appended, so their
    ''' left-to-right order on the tab follows the order of the tab.Panels.Add calls below. The
    ''' plug-in arguments are only forwarded to LoadTabAdvancedPlugIns for the Tools button.
    ''' </summary>
    Private Shared Function LoadTabAdvanced( _
        ByVal tab As RibbonTab, _
        ByRef NumberPlugIns As Integer, _
        ByRef PlugInText() As String _
        ) _
        As Boolean

        ' One blank 16x16 bitmap (a new Bitmap starts with all pixels zero) is shared as the item
        ' image by every entry that has no icon of its own. All of those entries hold the same
        ' instance, so drawing on it or disposing it would change every one of them at once.
        Dim b As New System.Drawing.Bitmap(16, 16)
        ' One button variable serves two panels. The Draw panel assigns it a new compact button
        ' twelve times, and the Tools panel assigns it the single drop-down that goes to
        ' LoadTabAdvancedPlugIns. Edit, Define, Assign, Assign Loads, Analyze and Frame Design
        ' never touch bb. Their buttons come only from AddGeneralDropDownButton calls fed by the
        ' item arrays.
        Dim bb As RibbonButton
        ' Category holds the access key of the drop-down being described. Most drop-downs use one
        ' letter. The Draw More drop-down uses DM, and the four Assign Loads drop-downs use NJ,
        ' NF, NA and NM, following the two-letter prefix of their panel. The value is overwritten
        ' at the start of each drop-down block, never appended to.
        Dim Category As String
        ' CategoryImage is the large image of the drop-down button, and every value comes from
        ' My.Resources. Seven drop-downs reuse the image already given to their own panel: Edit
        ' More, Define, Draw More, Assign More, Assign Loads More, Analyze and Frame Design More.
        ' Swapping a panel image therefore does not change these drop-downs unless both lines are
        ' edited.
        Dim CategoryImage As Image
        ' The same CategoryName recurs across panels. "More" names a drop-down in five panels,
        ' "Areas" in three, and "Joints" and "Frames" in two each. Within this function a
        ' drop-down is therefore told apart only by its name together with the panel p it is
        ' passed with, and ParentTabName relies on that same pairing.
        Dim CategoryName As String
        Dim CategoryText As String
        ' Each tooltip body is a full English sentence ending in a period. The whole sentence,
        ' period included, is the string GetTranslation receives, so editing one word here changes
        ' the text that has to be matched for translation.
        Dim CategoryTooltip As String
        ' In every drop-down block the tooltip title is translated from the same English word as
        ' the caption, except in the two Joints drop-downs of the Assign and Assign Loads panels.
        ' Those take their title from "Points" while the caption reads "Joints".
        Dim CategoryTooltipTitle As String
        ' Flag, ItemImage, ItemName, ItemShortcut, ItemShortcutKeys, ItemText and ItemTooltip are
        ' parallel arrays: entry k of a menu is described by index k in all seven. Every block
        ' below re-dimensions all seven to the same MaxItems so the indices stay aligned.
        Dim Flag() As Boolean
        ' Across every menu built from these arrays, only three slots receive their own resource
        ' image. Every other captioned slot receives the shared bitmap b, and flag slots keep
        ' Nothing, so the array always holds either b, one of three resources, or Nothing.
        Dim ItemImage() As Image
        ' ItemName values are literal English identifiers made only of letters and digits. Several
        ' are repeated as PanelName by the submenu blocks. Renaming an entry that has a submenu
        ' therefore means editing two strings in this function, the ItemName and the matching
        ' PanelName, or the pairing between them is lost.
        Dim ItemName() As String
        ' ItemShortcut holds one letter per captioned entry. Letters are reused freely from one
        ' menu to the next. For instance, R appears in the Edit Areas, Edit More, Assign Joints
        ' and Assign Areas menus and in several submenus, so a letter only has meaning together
        ' with the menu whose arrays hold it.
        Dim ItemShortcut() As String
        ' Only Edit panel entries and a single Define entry ever write ItemShortcutKeys. Every
        ' other menu and submenu passes this array with all slots still Nothing from its ReDim, so
        ' adding a combination anywhere else needs just one new assignment at the right index.
        Dim ItemShortcutKeys() As String
        ' Every caption goes through GetTranslation with the context "Ribbon". That is the same
        ' context used for panel captions, drop-down captions and all tooltips here, so the whole
        ' tab is translated against a single context.
        Dim ItemText() As String
        Dim ItemTooltip() As String
        ' Highest item index of the menu being built. Items use indices 1 through MaxItems, and
        ' index 0 is never filled.
        Dim MaxItems As Integer
        ' Running index, used only by the blocks that number their entries with n = n + 1 instead
        ' of literal indices.
        Dim n As Integer
        ' Each of the eight panel sections starts with p = New RibbonPanel and ends with
        ' tab.Panels.Add(p). Every drop-down, button and submenu call in between receives this
        ' same p, so they all land on the panel being built. A call moved across a section
        ' boundary would silently attach to the neighbouring panel.
        Dim p As RibbonPanel
        ' ParentTabName and PanelName are set only before AddSubMenu calls. They pair a submenu
        ' with a drop-down that has already been added to the current panel.
        Dim ParentTabName As String
        ' PanelName always holds a copy of an ItemName from the drop-down named by ParentTabName.
        ' These two strings are the only link in this function between a submenu's arrays and the
        ' entry it belongs to. Nothing here checks them against the arrays built earlier.
        Dim PanelName As String

        '******************************
        '*** Begin Edit Ribbon Panel ***
        '******************************
        p = New RibbonPanel
        ' Captions go through GetTranslation, but p.Name and every ItemName below are literal
        ' English strings, so names stay the same in every language while the visible text
        ' changes.
        p.Text = xForm.GetTranslation("Edit", "Ribbon")
        ' The eight panel names on this tab are Edit, Define, Draw, Assign, AssignLoads, Analyze,
        ' FrameDesign and Tools, and all of them are distinct.
        p.Name = "Edit"
        ' Every one of the eight panels sets ButtonMoreVisible to False right after its name. A
        ' new panel made by copying a section keeps the same setting unless this line is changed.
        p.ButtonMoreVisible = False
        p.Image = My.Resources.miEdit32
        ' Points is the first of four drop-downs in this panel, followed by Lines, Areas and More.
        ' Each is passed to the panel by its own AddGeneralDropDownButton call in that order, and
        ' the More drop-down has to come last of the four because the Extrude submenu refers to
        ' it.
        CategoryText = xForm.GetTranslation("Points", "Ribbon")
        CategoryName = "Points"
        ' The top-level keys on this tab are P, L, A, M, I, J, F, R, O, Z, S, C, E and T, plus the
        ' two-letter DS to DM keys in the Draw panel and NJ to NM in the Assign Loads panel. No
        ' two of them repeat. A new key should keep it that way.
        Category = "P"
        CategoryTooltipTitle = xForm.GetTranslation("Points", "Ribbon")
        CategoryTooltip = xForm.GetTranslation("Click this button for point editing options.", "Ribbon")
        CategoryImage = My.Resources.miEditPoints32
        ' Seven slots: five entries with captions and two flag entries (indices 2 and 5).
        MaxItems = 7

        ' ReDim without Preserve allocates fresh arrays. Strings and images start as Nothing and
        ' flags start as False, so nothing from an earlier menu carries into this one.
        ReDim Flag(MaxItems)
        ' Visual Basic upper bounds are inclusive, so ReDim Flag(7) creates eight elements,
        ' indices 0 to 7. With index 0 unused, that leaves exactly the seven slots written below.
        ' The same holds for every ReDim in this function: MaxItems N always gives N + 1 elements.
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        ' A False flag marks an entry that gets a caption, name, access letter, tooltip and image.
        Flag(1) = False
        ' Each captioned entry writes Flag, ItemText, ItemName, ItemShortcut, ItemTooltip and
        ' ItemImage at one index, and adds ItemShortcutKeys only where a combination exists. A
        ' field left out keeps the Nothing that ReDim gave it, rather than a value from another
        ' entry or from an earlier menu.
        ItemText(1) = xForm.GetTranslation("Add Grid at Selected Points", "Ribbon")
        ItemName(1) = "AddGridAtSelectedPoints"
        ItemShortcut(1) = "G"
        ItemTooltip(1) = xForm.GetTranslation("Add grid lines at selected point objects.", "Ribbon")
        ItemImage(1) = b

        ' A True flag marks an entry that gets no text, name, shortcut, tooltip or image. Those
        ' slots keep the Nothing that ReDim gave them.
        Flag(2) = True

        ' Index 2 is a flag entry, so Merge Joints starts the second group of the Points menu and
        ' stands alone there until the flag at 5.
        Flag(3) = False
        ItemText(3) = xForm.GetTranslation("Merge Joints", "Ribbon")
        ItemName(3) = "MergeJoints"
        ItemShortcut(3) = "M"
        ItemTooltip(3) = xForm.GetTranslation("Merge selected joints that are within a specified tolerance of each other.", "Ribbon")
        ItemImage(3) = b

        ' Align Points is the only Points entry with a key combination. The other four entries
        ' leave their ItemShortcutKeys slot as Nothing.
        Flag(4) = False
        ItemText(4) = xForm.GetTranslation("Align Points", "Ribbon")
        ItemName(4) = "AlignPoints"
        ' ItemShortcut holds the single access letter. ItemShortcutKeys holds a key combination
        ' and is set only for the few entries that have one. Every other slot stays Nothing.
        ItemShortcut(4) = "A"
        ' The key combinations set on this tab are Ctrl+Shift+M, Ctrl+Z, Ctrl+Y, Ctrl+X, Ctrl+C,
        ' Ctrl+V, Del, Ctrl+E, Ctrl+R, Ctrl+M and Ctrl+Shift+G. None is used twice.
        ItemShortcutKeys(4) = "Ctrl+Shift+M"
        ItemTooltip(4) = xForm.GetTranslation("Align selected point objects.", "Ribbon")
        ItemImage(4) = b

        Flag(5) = True

        ' Disconnect and Connect follow the flag at 5 and form the last group of the Points menu.
        ' Their letters D and C differ from the G, M and A used earlier in the same menu, so all
        ' five Points letters are distinct.
        Flag(6) = False
        ItemText(6) = xForm.GetTranslation("Disconnect", "Ribbon")
        ItemName(6) = "Disconnect"
        ItemShortcut(6) = "D"
        ItemTooltip(6) = xForm.GetTranslation("Disconnect objects from a selected point object.", "Ribbon")
        ItemImage(6) = b

        Flag(7) = False
        ItemText(7) = xForm.GetTranslation("Connect", "Ribbon")
        ItemName(7) = "Connect"
        ItemShortcut(7) = "C"
        ItemTooltip(7) = xForm.GetTranslation("Connect selected objects at coincident point objects.", "Ribbon")
        ItemImage(7) = b

        ' Builds the Points drop-down from indices 1 through MaxItems of the arrays. Every
        ' AddGeneralDropDownButton call in this function passes False as its last argument.
        Call AddGeneralDropDownButton( _
            p, _
            CategoryText, _
            CategoryName, _
            Category, _
            CategoryTooltipTitle, _
            CategoryTooltip, _
            CategoryImage, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage, _
            False _
            )

        ' The category variables are simply overwritten for the next drop-down. The previous call
        ' has already received its own values.
        CategoryText = xForm.GetTranslation("Lines", "Ribbon")
        CategoryName = "Lines"
        Category = "L"
        CategoryTooltipTitle = xForm.GetTranslation("Lines", "Ribbon")
        CategoryTooltip = xForm.GetTranslation("Click this button for line editing options.", "Ribbon")
        CategoryImage = My.Resources.miEditLines32
        ' Lines has seven slots, with a single flag entry at index 4.
        MaxItems = 7

        ' ReDim gives these names new array objects. The arrays already passed to the Points
        ' drop-down are not overwritten by the assignments that follow.
        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        ' Lines has 7 slots and one flag, leaving 6 captioned entries: three before the flag at 4
        ' and three after it. The first three divide, join and trim frames, and the last three
        ' edit curved frame, cable and tendon geometry.
        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("Divide Frames", "Ribbon")
        ItemName(1) = "DivideFrames"
        ItemShortcut(1) = "D"
        ItemTooltip(1) = xForm.GetTranslation("Divide selected frame objects.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = False
        ItemText(2) = xForm.GetTranslation("Join Frames", "Ribbon")
        ItemName(2) = "JoinFrames"
        ItemShortcut(2) = "J"
        ItemTooltip(2) = xForm.GetTranslation("Remove common point objects for selected frame objects making longer frame objects.", "Ribbon")
        ItemImage(2) = b

        ' Trim/Extend Frames takes E, because T is used by Edit Tendon Profile at index 7 of this
        ' same menu. That keeps all six Lines letters, D, J, E, F, C and T, different from each
        ' other.
        Flag(3) = False
        ItemText(3) = xForm.GetTranslation("Trim/Extend Frames", "Ribbon")
        ItemName(3) = "TrimExtendFrames"
        ItemShortcut(3) = "E"
        ItemTooltip(3) = xForm.GetTranslation("Trim or extend selected frame objects and end point(s) at other selected lines or edges.", "Ribbon")
        ItemImage(3) = b

        Flag(4) = True

        Flag(5) = False
        ItemText(5) = xForm.GetTranslation("Edit Curved Frame Geometry", "Ribbon")
        ItemName(5) = "EditCurvedFrameGeometry"
        ItemShortcut(5) = "F"
        ItemTooltip(5) = xForm.GetTranslation("Edit geometry of a selected frame object.", "Ribbon")
        ItemImage(5) = b

        ' Edit Cable Geometry takes C, the same letter Connect has in the Points menu. The two
        ' live in different arrays, passed by different calls, so the repetition does not cross
        ' menus within one array.
        Flag(6) = False
        ItemText(6) = xForm.GetTranslation("Edit Cable Geometry", "Ribbon")
        ItemName(6) = "EditCableGeometry"
        ItemShortcut(6) = "C"
        ItemTooltip(6) = xForm.GetTranslation("Edit geometry of a selected cable object.", "Ribbon")
        ItemImage(6) = b

        Flag(7) = False
        ItemText(7) = xForm.GetTranslation("Edit Tendon Profile", "Ribbon")
        ItemName(7) = "EditTendonProfile"
        ItemShortcut(7) = "T"
        ItemTooltip(7) = xForm.GetTranslation("Edit geometry of a selected tendon object.", "Ribbon")
        ItemImage(7) = b

        Call AddGeneralDropDownButton( _
            p, _
            CategoryText, _
            CategoryName, _
            Category, _
            CategoryTooltipTitle, _
            CategoryTooltip, _
            CategoryImage, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage, _
            False _
            )

        ' Areas is the third drop-down in the Edit panel, with key A.
        CategoryText = xForm.GetTranslation("Areas", "Ribbon")
        CategoryName = "Areas"
        Category = "A"
        CategoryTooltipTitle = xForm.GetTranslation("Areas", "Ribbon")
        CategoryTooltip = xForm.GetTranslation("Click this button for area editing options.", "Ribbon")
        CategoryImage = My.Resources.miEditAreas32
        ' Seven slots, with flag entries at 3 and 5.
        MaxItems = 7

        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        ' Areas has 7 slots and 2 flags, leaving 5 captioned entries in groups of 2, 1 and 2. The
        ' Areas letters D, M, E, A and R are all different, and D and M match the divide and merge
        ' letters used by the Lines menu.
        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("Divide Areas", "Ribbon")
        ItemName(1) = "DivideAreas"
        ItemShortcut(1) = "D"
        ItemTooltip(1) = xForm.GetTranslation("Divide selected area objects.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = False
        ItemText(2) = xForm.GetTranslation("Merge Areas", "Ribbon")
        ItemName(2) = "MergeAreas"
        ItemShortcut(2) = "M"
        ItemTooltip(2) = xForm.GetTranslation("Merge selected area objects.", "Ribbon")
        ItemImage(2) = b

        Flag(3) = True

        ' Expand/Shrink Areas stands alone between the flags at 3 and 5, so moving either flag
        ' changes which neighbour it is grouped with.
        Flag(4) = False
        ItemText(4) = xForm.GetTranslation("Expand/Shrink Areas", "Ribbon")
        ItemName(4) = "ExpandShrinkAreas"
        ItemShortcut(4) = "E"
        ItemTooltip(4) = xForm.GetTranslation("Expand or shrink selected area objects.", "Ribbon")
        ItemImage(4) = b

        Flag(5) = True

        ' Add Point To Area Edge and Remove Points From Area close the menu with letters A and R,
        ' and both act on point objects of selected areas according to their tooltips.
        Flag(6) = False
        ItemText(6) = xForm.GetTranslation("Add Point To Area Edge", "Ribbon")
        ItemName(6) = "AddPointToAreaEdge"
        ItemShortcut(6) = "A"
        ItemTooltip(6) = xForm.GetTranslation("Add a point object at the midpoint of selected area object edges.", "Ribbon")
        ItemImage(6) = b

        Flag(7) = False
        ItemText(7) = xForm.GetTranslation("Remove Points From Area", "Ribbon")
        ItemName(7) = "RemovePointsFromArea"
        ItemShortcut(7) = "R"
        ItemTooltip(7) = xForm.GetTranslation("Remove selected point objects from selected area objects.", "Ribbon")
        ItemImage(7) = b

        Call AddGeneralDropDownButton( _
            p, _
            CategoryText, _
            CategoryName, _
            Category, _
            CategoryTooltipTitle, _
            CategoryTooltip, _
            CategoryImage, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage, _
            False _
            )

        ' The last Edit drop-down. Its CategoryName "More" is the ParentTabName used for the
        ' Extrude submenu further down.
        CategoryText = xForm.GetTranslation("More", "Ribbon")
        CategoryName = "More"
        Category = "M"
        CategoryTooltipTitle = xForm.GetTranslation("More", "Ribbon")
        CategoryTooltip = xForm.GetTranslation("Click this button for more editing options.", "Ribbon")
        ' Reuses the panel's own 32-pixel image rather than a dedicated one.
        CategoryImage = My.Resources.miEdit32
        ' 21 slots: flags at 3, 8, 11, 15, 17 and 20 leave 15 entries with captions.
        MaxItems = 21

        ' MaxItems 21 makes ReDim create 22 elements, indices 0 to 21. That is the third largest
        ' bound on this tab, after 28 for the Assign Frames menu and 23 for the Steel menu.
        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        ' Undo and Redo form the first group of the Edit More menu. Both carry a key combination
        ' and a dedicated icon, which few entries on this tab have.
        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("Undo", "Ribbon")
        ItemName(1) = "Undo"
        ItemShortcut(1) = "U"
        ' ItemShortcutKeys holds the combination as display text such as "Ctrl+Z". Nothing in this
        ' function parses it or binds it to a key, so the text is simply passed along with the
        ' other arrays.
        ItemShortcutKeys(1) = "Ctrl+Z"
        ItemTooltip(1) = xForm.GetTranslation("Undo previous actions.", "Ribbon")
        ' Only Undo, Redo and Interactive Database Editing in this panel have their own 16-pixel
        ' icons. The other entries use the shared blank bitmap.
        ItemImage(1) = My.Resources.miUndo16

        Flag(2) = False
        ItemText(2) = xForm.GetTranslation("Redo", "Ribbon")
        ItemName(2) = "Redo"
        ItemShortcut(2) = "R"
        ItemShortcutKeys(2) = "Ctrl+Y"
        ItemTooltip(2) = xForm.GetTranslation("Redo previous undos.", "Ribbon")
        ItemImage(2) = My.Resources.miRedo16

        Flag(3) = True

        ' Cut, Copy, Paste and Delete at 4 to 7 form the group between the flags at 3 and 8. Each
        ' sets a key combination, and their letters C, O, P and D differ from one another.
        Flag(4) = False
        ItemText(4) = xForm.GetTranslation("Cut", "Ribbon")
        ItemName(4) = "Cut"
        ItemShortcut(4) = "C"
        ItemShortcutKeys(4) = "Ctrl+X"
        ItemTooltip(4) = xForm.GetTranslation("Delete selected objects saving their geometry to the clipboard.", "Ribbon")
        ItemImage(4) = b

        Flag(5) = False
        ItemText(5) = xForm.GetTranslation("Copy", "Ribbon")
        ItemName(5) = "Copy"
        ' Copy takes O because C is already Cut's letter at index 4 of this menu.
        ItemShortcut(5) = "O"
        ItemShortcutKeys(5) = "Ctrl+C"
        ItemTooltip(5) = xForm.GetTranslation("Copy selected object geometry data to the clipboard.", "Ribbon")
        ItemImage(5) = b

        Flag(6) = False
        ItemText(6) = xForm.GetTranslation("Paste", "Ribbon")
        ItemName(6) = "Paste"
        ItemShortcut(6) = "P"
        ItemShortcutKeys(6) = "Ctrl+V"
        ItemTooltip(6) = xForm.GetTranslation("Paste geometry data from the clipboard into the model.", "Ribbon")
        ItemImage(6) = b

        Flag(7) = False
        ItemText(7) = xForm.GetTranslation("Delete", "Ribbon")
        ItemName(7) = "Delete"
        ItemShortcut(7) = "D"
        ' Del is a single key rather than a Ctrl combination. It is the only ItemShortcutKeys
        ' value on this tab without a Ctrl prefix.
        ItemShortcutKeys(7) = "Del"
        ItemTooltip(7) = xForm.GetTranslation("Delete selected objects.", "Ribbon")
        ItemImage(7) = b

        Flag(8) = True

        ' Add to Model From Template and Interactive Database Editing form the group between the
        ' flags at 8 and 11.
        Flag(9) = False
        ItemText(9) = xForm.GetTranslation("Add to Model From Template", "Ribbon")
        ItemName(9) = "AddToModelFromTemplate"
        ItemShortcut(9) = "A"
        ItemTooltip(9) = xForm.GetTranslation("Add to a model from a template.", "Ribbon")
        ItemImage(9) = b

        ' Interactive Database Editing is the only entry in its group with both a key combination,
        ' Ctrl+E, and its own icon. Add to Model From Template beside it has neither.
        Flag(10) = False
        ItemText(10) = xForm.GetTranslation("Interactive Database Editing", "Ribbon")
        ItemName(10) = "InteractiveDatabaseEditing"
        ItemShortcut(10) = "I"
        ItemShortcutKeys(10) = "Ctrl+E"
        ItemTooltip(10) = xForm.GetTranslation("Launch interactive database editing.", "Ribbon")
        ItemImage(10) = My.Resources.miEditInteractiveDatabaseEditing16

        Flag(11) = True

        ' Replicate, Extrude and Move sit between the flags at 11 and 15. Of the three, only
        ' Extrude has no key combination, and Extrude is the one entry of this menu that the
        ' submenu block below pairs with.
        Flag(12) = False
        ItemText(12) = xForm.GetTranslation("Replicate", "Ribbon")
        ItemName(12) = "Replicate"
        ItemShortcut(12) = "P"
        ItemShortcutKeys(12) = "Ctrl+R"
        ItemTooltip(12) = xForm.GetTranslation("Replicate selected objects.", "Ribbon")
        ItemImage(12) = b

        Flag(13) = False
        ItemText(13) = xForm.GetTranslation("Extrude", "Ribbon")
        ' This ItemName is repeated as PanelName for the Extrude submenu below, which is how that
        ' submenu is paired with this entry.
        ItemName(13) = "EditExtrude"
        ItemShortcut(13) = "E"
        ItemTooltip(13) = xForm.GetTranslation("Click this item for object extrusion options.", "Ribbon")
        ItemImage(13) = b

        ' Move uses Ctrl+M, while Align Points in the Points menu uses Ctrl+Shift+M, so the two
        ' combinations differ only by Shift.
        Flag(14) = False
        ItemText(14) = xForm.GetTranslation("Move", "Ribbon")
        ItemName(14) = "EditMove"
        ItemShortcut(14) = "M"
        ItemShortcutKeys(14) = "Ctrl+M"
        ItemTooltip(14) = xForm.GetTranslation("Move selected objects.", "Ribbon")
        ItemImage(14) = b

        Flag(15) = True

        ' Divide Solids stands alone between the flags at 15 and 17 and takes V, because D already
        ' belongs to Delete in this menu.
        Flag(16) = False
        ItemText(16) = xForm.GetTranslation("Divide Solids", "Ribbon")
        ItemName(16) = "DivideSolids"
        ItemShortcut(16) = "V"
        ItemTooltip(16) = xForm.GetTranslation("Divide selected solid objects.", "Ribbon")
        ItemImage(16) = b

        Flag(17) = True

        ' Show Duplicates and Merge Duplicates form the pair between the flags at 17 and 20, with
        ' letters S and G.
        Flag(18) = False
        ItemText(18) = xForm.GetTranslation("Show Duplicates", "Ribbon")
        ItemName(18) = "ShowDuplicates"
        ItemShortcut(18) = "S"
        ItemTooltip(18) = xForm.GetTranslation("Show duplicate objects.", "Ribbon")
        ItemImage(18) = b

        Flag(19) = False
        ItemText(19) = xForm.GetTranslation("Merge Duplicates", "Ribbon")
        ItemName(19) = "MergeDuplicates"
        ItemShortcut(19) = "G"
        ItemTooltip(19) = xForm.GetTranslation("Merge duplicate objects into one object.", "Ribbon")
        ItemImage(19) = b

        Flag(20) = True

        ' Change Labels at 21 is the last slot and equals MaxItems, so every slot from 1 to 21 is
        ' written either as an entry or as a flag.
        Flag(21) = False
        ItemText(21) = xForm.GetTranslation("Change Labels", "Ribbon")
        ItemName(21) = "ChangeLabels"
        ItemShortcut(21) = "L"
        ItemTooltip(21) = xForm.GetTranslation("Change names of objects, properties, etc.", "Ribbon")
        ItemImage(21) = b

        ' The More drop-down has to be added before AddSubMenu is called for its Extrude entry, so
        ' this call stays ahead of the submenu block.
        Call AddGeneralDropDownButton( _
            p, _
            CategoryText, _
            CategoryName, _
            Category, _
            CategoryTooltipTitle, _
            CategoryTooltip, _
            CategoryImage, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage, _
            False _
            )

        ' "More" repeats the CategoryName of the drop-down above and "EditExtrude" repeats
        ' ItemName(13) in it. If either name is renamed, the matching string here has to change
        ' too.
        ParentTabName = "More"
        ' Both names are plain literals. Nothing in this function compares them with the More
        ' arrays built above, so a mistyped PanelName still compiles and runs with no error raised
        ' here.
        PanelName = "EditExtrude"
        ' Nine slots, filled through n: items at 1 to 3, a flag at 4, items at 5 and 6, a flag at
        ' 7, and items at 8 and 9.
        MaxItems = 9

        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        ' n must start at 0 so that the first n = n + 1 gives index 1.
        n = 0

        ' Each entry advances n before it writes, so the entries occupy consecutive indices in the
        ' order written.
        n = n + 1
        Flag(n) = False
        ItemText(n) = xForm.GetTranslation("Extrude Points to Frames", "Ribbon")
        ItemName(n) = "ExtrudePointsToFrames"
        ItemShortcut(n) = "P"
        ItemTooltip(n) = xForm.GetTranslation("Extrude selected point objects to frame objects.", "Ribbon")
        ItemImage(n) = b

        ' Numbering through n means a new entry needs only one copied block placed where it should
        ' appear. Every later entry then shifts up by one without further edits, but MaxItems must
        ' grow by one as well, or the last block overruns the arrays.
        n = n + 1
        Flag(n) = False
        ItemText(n) = xForm.GetTranslation("Extrude Lines to Areas", "Ribbon")
        ItemName(n) = "ExtrudeLinesToAreas"
        ItemShortcut(n) = "L"
        ItemTooltip(n) = xForm.GetTranslation("Extrude selected line objects to area objects.", "Ribbon")
        ItemImage(n) = b

        n = n + 1
        Flag(n) = False
        ItemText(n) = xForm.GetTranslation("Extrude Areas to Solids", "Ribbon")
        ItemName(n) = "ExtrudeAreasToSolids"
        ItemShortcut(n) = "A"
        ItemTooltip(n) = xForm.GetTranslation("Extrude selected area objects to solid objects.", "Ribbon")
        ItemImage(n) = b

        n = n + 1
        ' This flag entry uses index 4, between the Extrude and Convert groups.
        Flag(n) = True

        ' Convert Lines to Areas takes N, because L already belongs to Extrude Lines to Areas at
        ' index 2 of this submenu.
        n = n + 1
        Flag(n) = False
        ItemText(n) = xForm.GetTranslation("Convert Lines to Areas", "Ribbon")
        ItemName(n) = "ConvertLinesToAreas"
        ItemShortcut(n) = "N"
        ItemTooltip(n) = xForm.GetTranslation("Convert selected line objects to area objects.", "Ribbon")
        ItemImage(n) = b

        ' Convert Areas to Solids takes R, because A already belongs to Extrude Areas to Solids at
        ' index 3.
        n = n + 1
        Flag(n) = False
        ItemText(n) = xForm.GetTranslation("Convert Areas to Solids", "Ribbon")
        ItemName(n) = "ConvertAreasToSolids"
        ItemShortcut(n) = "R"
        ItemTooltip(n) = xForm.GetTranslation("Convert selected area objects to solid objects.", "Ribbon")
        ItemImage(n) = b

        n = n + 1
        ' This flag entry uses index 7, before the two "Add ... Between" items.
        Flag(n) = True

        ' Add Areas Between Lines takes B. The seven letters of this submenu, P, L, A, N, R, B and
        ' W, are all different.
        n = n + 1
        Flag(n) = False
        ItemText(n) = xForm.GetTranslation("Add Areas Between Lines", "Ribbon")
        ItemName(n) = "AddAreasBetweenLines"
        ItemShortcut(n) = "B"
        ItemTooltip(n) = xForm.GetTranslation("Add new area objects between selected line objects.", "Ribbon")
        ItemImage(n) = b

        ' This is the ninth increment, so n reaches 9 and equals MaxItems. Another entry would
        ' need MaxItems raised first, or the Flag(n) line would throw IndexOutOfRangeException at
        ' index 10.
        n = n + 1
        Flag(n) = False
        ItemText(n) = xForm.GetTranslation("Add Solids Between Areas", "Ribbon")
        ItemName(n) = "AddSolidsBetweenAreas"
        ItemShortcut(n) = "W"
        ItemTooltip(n) = xForm.GetTranslation("Add new solid objects between selected area objects.", "Ribbon")
        ItemImage(n) = b

        ' AddSubMenu receives the same panel p that holds the More drop-down, together with the
        ' two names that identify the drop-down and its entry.
        Call AddSubMenu( _
            p, _
            ParentTabName, _
            PanelName, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage _
            )

        ' The Edit panel is added to the tab only after all four drop-downs and the submenu are
        ' attached. After this, p is reassigned to a new panel.
        tab.Panels.Add(p)
        '****************************
        '*** End Edit Ribbon Panel ***
        '****************************

        '********************************
        '*** Begin Define Ribbon Panel ***
        '********************************
        p = New RibbonPanel
        ' The panel caption and the single drop-down caption are both the translation of "Define".
        p.Text = xForm.GetTranslation("Define", "Ribbon")
        p.Name = "Define"
        p.ButtonMoreVisible = False
        p.Image = My.Resources.miDefine32
        ' The Define drop-down is the panel's only drop-down. Five of its 12 captioned entries, at
        ' indices 1, 14, 16, 17 and 18, get a submenu built after it.
        CategoryText = xForm.GetTranslation("Define", "Ribbon")
        ' "Define" is both the panel Name and this CategoryName. The five submenu blocks below use
        ' this CategoryName as their ParentTabName.
        CategoryName = "Define"
        ' Single-letter key I, which no other top-level control on this tab uses.
        Category = "I"
        CategoryTooltipTitle = xForm.GetTranslation("Define", "Ribbon")
        CategoryTooltip = xForm.GetTranslation("Click this button for model definition options.", "Ribbon")
        CategoryImage = My.Resources.miDefine32
        ' 18 slots: flags at 2, 4, 6, 9, 13 and 15 leave 12 entries with captions.
        MaxItems = 18

        ' MaxItems 18 gives arrays of 19 elements. The six flags at 2, 4, 6, 9, 13 and 15 split
        ' the 12 captioned entries into groups of 1, 1, 1, 2, 3, 1 and 3.
        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("Section Properties", "Ribbon")
        ' Repeated as PanelName by the first Define submenu.
        ItemName(1) = "SectionProperties"
        ItemShortcut(1) = "P"
        ItemTooltip(1) = xForm.GetTranslation("Define advanced section properties.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = True

        Flag(3) = False
        ItemText(3) = xForm.GetTranslation("Mass Source", "Ribbon")
        ItemName(3) = "MassSource"
        ItemShortcut(3) = "M"
        ItemTooltip(3) = xForm.GetTranslation("Define mass source.", "Ribbon")
        ItemImage(3) = b

        Flag(4) = True

        ' The ItemName drops the slash of the caption, as every ItemName in this function is made
        ' of letters and digits only.
        Flag(5) = False
        ItemText(5) = xForm.GetTranslation("Coordinate Systems/Grids", "Ribbon")
        ItemName(5) = "CoordinateSystemsGrids"
        ItemShortcut(5) = "C"
        ' Ctrl+Shift+G is the only key combination in the Define menu.
        ItemShortcutKeys(5) = "Ctrl+Shift+G"
        ItemTooltip(5) = xForm.GetTranslation("Define coordinate systems and grid lines.", "Ribbon")
        ItemImage(5) = b

        Flag(6) = True

        ' Joint Constraints takes N and Joint Patterns takes J, so the two joint entries in this
        ' group do not share a letter.
        Flag(7) = False
        ItemText(7) = xForm.GetTranslation("Joint Constraints", "Ribbon")
        ItemName(7) = "JointConstraints"
        ItemShortcut(7) = "N"
        ItemTooltip(7) = xForm.GetTranslation("Create joint constraint definitions.", "Ribbon")
        ItemImage(7) = b

        Flag(8) = False
        ItemText(8) = xForm.GetTranslation("Joint Patterns", "Ribbon")
        ' The Assign panel's Joints drop-down also uses the ItemName "JointPatterns". Names are
        ' not unique across panels on this tab.
        ItemName(8) = "JointPatterns"
        ItemShortcut(8) = "J"
        ItemTooltip(8) = xForm.GetTranslation("Create joint pattern definitions.", "Ribbon")
        ItemImage(8) = b

        Flag(9) = True

        Flag(10) = False
        ItemText(10) = xForm.GetTranslation("Groups", "Ribbon")
        ItemName(10) = "Groups"
        ItemShortcut(10) = "G"
        ItemTooltip(10) = xForm.GetTranslation("Create group definitions.", "Ribbon")
        ItemImage(10) = b

        Flag(11) = False
        ItemText(11) = xForm.GetTranslation("Section Cuts", "Ribbon")
        ItemName(11) = "SectionCuts"
        ItemShortcut(11) = "C"
        ItemTooltip(11) = xForm.GetTranslation("Create section cut definitions.", "Ribbon")
        ItemImage(11) = b

        Flag(12) = False
        ItemText(12) = xForm.GetTranslation("Generalized Displacements", "Ribbon")
        ItemName(12) = "GeneralizedDisplacements"
        ItemShortcut(12) = "D"
        ItemTooltip(12) = xForm.GetTranslation("Create generalized displacement definitions.", "Ribbon")
        ItemImage(12) = b

        Flag(13) = True

        ' Functions at 14 is a one-entry group. Its ItemName is the bare word Functions, while the
        ' two entries of its submenu are named FunctionSteadyState and
        ' FunctionPowerSpectralDensity.
        Flag(14) = False
        ItemText(14) = xForm.GetTranslation("Functions", "Ribbon")
        ' Repeated as PanelName by the Functions submenu.
        ItemName(14) = "Functions"
        ItemShortcut(14) = "F"
        ItemTooltip(14) = xForm.GetTranslation("Define advanced functions.", "Ribbon")
        ItemImage(14) = b

        Flag(15) = True

        Flag(16) = False
        ItemText(16) = xForm.GetTranslation("Named Property Sets", "Ribbon")
        ' ItemNames 16, 17 and 18 are each repeated as PanelName by one of the three submenu
        ' blocks that follow the Functions one.
        ItemName(16) = "NamedPropertySets"
        ItemShortcut(16) = "R"
        ItemTooltip(16) = xForm.GetTranslation("Define named property sets.", "Ribbon")
        ItemImage(16) = b

        Flag(17) = False
        ItemText(17) = xForm.GetTranslation("Pushover Parameter Sets", "Ribbon")
        ItemName(17) = "PushoverParameterSets"
        ItemShortcut(17) = "U"
        ItemTooltip(17) = xForm.GetTranslation("Define pushover parameter sets.", "Ribbon")
        ItemImage(17) = b

        ' NamedSets at 18 is the last slot, equal to MaxItems. It is also the PanelName of the
        ' last Define submenu.
        Flag(18) = False
        ItemText(18) = xForm.GetTranslation("Named Sets", "Ribbon")
        ItemName(18) = "NamedSets"
        ItemShortcut(18) = "S"
        ItemTooltip(18) = xForm.GetTranslation("Define named sets.", "Ribbon")
        ItemImage(18) = b

        ' The Define drop-down is added before any of its five submenus, and the five AddSubMenu
        ' calls follow it.
        Call AddGeneralDropDownButton( _
            p, _
            CategoryText, _
            CategoryName, _
            Category, _
            CategoryTooltipTitle, _
            CategoryTooltip, _
            CategoryImage, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage, _
            False _
            )

        ' ParentTabName matches the CategoryName at the top of this panel. PanelName matches
        ' ItemName(1) of the Define drop-down.
        ParentTabName = "Define"
        PanelName = "SectionProperties"
        ' Six slots, with flag entries at 3 and 5.
        MaxItems = 6

        ' The Section Properties submenu has six slots and two flags, leaving four captioned
        ' entries in groups of 2, 1 and 1.
        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("Area Sections", "Ribbon")
        ' The Assign panel's Areas drop-down also uses the ItemName "AreaSections".
        ItemName(1) = "AreaSections"
        ItemShortcut(1) = "A"
        ItemTooltip(1) = xForm.GetTranslation("Define area (shell, plane, asolid) section properties.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = False
        ItemText(2) = xForm.GetTranslation("Solid Properties", "Ribbon")
        ' The AssignSolid submenu in the Assign panel also uses the ItemName "SolidProperties".
        ItemName(2) = "SolidProperties"
        ItemShortcut(2) = "S"
        ItemTooltip(2) = xForm.GetTranslation("Define solid properties.", "Ribbon")
        ItemImage(2) = b

        Flag(3) = True

        Flag(4) = False
        ItemText(4) = xForm.GetTranslation("Freq. Dep. Link Properties", "Ribbon")
        ItemName(4) = "FreqDepLinkProperties"
        ItemShortcut(4) = "F"
        ItemTooltip(4) = xForm.GetTranslation("Define frequency dependent link properties.", "Ribbon")
        ItemImage(4) = b

        Flag(5) = True

        Flag(6) = False
        ItemText(6) = xForm.GetTranslation("Hinge Properties", "Ribbon")
        ItemName(6) = "HingeProperties"
        ItemShortcut(6) = "H"
        ItemTooltip(6) = xForm.GetTranslation("Define hinge properties.", "Ribbon")
        ItemImage(6) = b

        ' This call receives the same p as the Define drop-down, so the submenu is attached while
        ' that panel is still being built, before tab.Panels.Add runs for it.
        Call AddSubMenu( _
            p, _
            ParentTabName, _
            PanelName, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage _
            )

        ' Pairs with ItemName(14), "Functions", in the Define drop-down.
        ParentTabName = "Define"
        PanelName = "Functions"
        ' Both slots carry captions, so there is no flag entry in this submenu.
        MaxItems = 2

        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        ' Both entries prefix their names with Function, so they differ from the bare Functions
        ' name of their parent entry.
        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("Steady State", "Ribbon")
        ItemName(1) = "FunctionSteadyState"
        ItemShortcut(1) = "S"
        ItemTooltip(1) = xForm.GetTranslation("Define steady state functions.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = False
        ItemText(2) = xForm.GetTranslation("Power Spectral Density", "Ribbon")
        ItemName(2) = "FunctionPowerSpectralDensity"
        ItemShortcut(2) = "P"
        ItemTooltip(2) = xForm.GetTranslation("Define power spectral density functions.", "Ribbon")
        ItemImage(2) = b

        Call AddSubMenu( _
            p, _
            ParentTabName, _
            PanelName, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage _
            )

        ' Pairs with ItemName(16), "NamedPropertySets", in the Define drop-down.
        ParentTabName = "Define"
        PanelName = "NamedPropertySets"
        ' Four slots, with one flag entry at 3 between the modifier and release sets.
        MaxItems = 4

        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        ' All three entries of this submenu start with NamedPropertySet, the singular form of
        ' their parent entry's name NamedPropertySets.
        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("Frame Modifiers", "Ribbon")
        ItemName(1) = "NamedPropertySetFrameModifiers"
        ItemShortcut(1) = "F"
        ItemTooltip(1) = xForm.GetTranslation("Define frame section property modifier property sets.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = False
        ItemText(2) = xForm.GetTranslation("Area Modifiers", "Ribbon")
        ItemName(2) = "NamedPropertySetAreaModifiers"
        ItemShortcut(2) = "A"
        ItemTooltip(2) = xForm.GetTranslation("Define area section property modifier property sets.", "Ribbon")
        ItemImage(2) = b

        Flag(3) = True

        ' Frame Releases takes R because F is already used by Frame Modifiers at index 1.
        Flag(4) = False
        ItemText(4) = xForm.GetTranslation("Frame Releases", "Ribbon")
        ItemName(4) = "NamedPropertySetFrameReleases"
        ItemShortcut(4) = "R"
        ItemTooltip(4) = xForm.GetTranslation("Define frame end release property sets.", "Ribbon")
        ItemImage(4) = b

        Call AddSubMenu( _
            p, _
            ParentTabName, _
            PanelName, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage _
            )

        ' Pairs with ItemName(17), "PushoverParameterSets", in the Define drop-down.
        ParentTabName = "Define"
        PanelName = "PushoverParameterSets"
        ' All five slots carry captions.
        MaxItems = 5

        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        ' The five pushover entries have no flag between them, so they form a single group. Their
        ' letters F, S, C, E and D are all different.
        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("Force vs Displacement", "Ribbon")
        ItemName(1) = "ForceVsDisplacement"
        ItemShortcut(1) = "F"
        ItemTooltip(1) = xForm.GetTranslation("Define parameter sets for pushover force vs displacement.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = False
        ItemText(2) = xForm.GetTranslation("ATC 40 Capacity Spectrum", "Ribbon")
        ItemName(2) = "ATC40CapacitySpectrum"
        ItemShortcut(2) = "S"
        ItemTooltip(2) = xForm.GetTranslation("Define parameter sets for the ATC 40 capacity spectrum method.", "Ribbon")
        ItemImage(2) = b

        Flag(3) = False
        ItemText(3) = xForm.GetTranslation("FEMA 356 Coefficient Method", "Ribbon")
        ItemName(3) = "FEMA356CoefficientMethod"
        ItemShortcut(3) = "C"
        ItemTooltip(3) = xForm.GetTranslation("Define parameter sets for the FEMA 356 coefficient method.", "Ribbon")
        ItemImage(3) = b

        Flag(4) = False
        ItemText(4) = xForm.GetTranslation("FEMA 440 Equivalent Linearization", "Ribbon")
        ItemName(4) = "FEMA440EquivalentLinearization"
        ItemShortcut(4) = "E"
        ItemTooltip(4) = xForm.GetTranslation("Define parameter sets for the FEMA 440 equivalent linearization method.", "Ribbon")
        ItemImage(4) = b

        Flag(5) = False
        ItemText(5) = xForm.GetTranslation("FEMA 440 Displacement Modification", "Ribbon")
        ItemName(5) = "FEMA440DisplacementModification"
        ItemShortcut(5) = "D"
        ItemTooltip(5) = xForm.GetTranslation("Define parameter sets for the FEMA 440 displacement modification method.", "Ribbon")
        ItemImage(5) = b

        Call AddSubMenu( _
            p, _
            ParentTabName, _
            PanelName, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage _
            )

        ' Pairs with ItemName(18), "NamedSets", which is the last entry of the Define drop-down.
        ParentTabName = "Define"
        PanelName = "NamedSets"
        ' Six slots, with one flag entry at 2 after Tables.
        MaxItems = 6

        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("Tables", "Ribbon")
        ItemName(1) = "Tables"
        ItemShortcut(1) = "T"
        ItemTooltip(1) = xForm.GetTranslation("Define named sets for database tables.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = True

        ' The four named sets at 3 to 6 have no flag between them, so they form the second group
        ' after Tables.
        Flag(3) = False
        ItemText(3) = xForm.GetTranslation("Virtual Work", "Ribbon")
        ItemName(3) = "VirtualWork"
        ItemShortcut(3) = "V"
        ItemTooltip(3) = xForm.GetTranslation("Define named sets for virtual work plots and tables.", "Ribbon")
        ItemImage(3) = b

        Flag(4) = False
        ItemText(4) = xForm.GetTranslation("Pushover Named Sets", "Ribbon")
        ItemName(4) = "PushoverNamedSets"
        ItemShortcut(4) = "P"
        ItemTooltip(4) = xForm.GetTranslation("Define named sets for pushover curve plots and tables.", "Ribbon")
        ItemImage(4) = b

        Flag(5) = False
        ItemText(5) = xForm.GetTranslation("Joint TH Response Spectra", "Ribbon")
        ItemName(5) = "JointTHResponseSpectra"
        ItemShortcut(5) = "S"
        ItemTooltip(5) = xForm.GetTranslation("Define named sets for joint response spectrum plots and tables from time history results.", "Ribbon")
        ItemImage(5) = b

        Flag(6) = False
        ItemText(6) = xForm.GetTranslation("Plot Function Traces", "Ribbon")
        ItemName(6) = "PlotFunctionTraces"
        ItemShortcut(6) = "F"
        ItemTooltip(6) = xForm.GetTranslation("Define named sets for plot function plots and tables.", "Ribbon")
        ItemImage(6) = b

        ' This is the fifth and last AddSubMenu call on the Define panel. The next step hands the
        ' panel to the tab.
        Call AddSubMenu( _
            p, _
            ParentTabName, _
            PanelName, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage _
            )

        ' The Define panel is complete with its drop-down and four submenus, so it goes onto the
        ' tab.
        tab.Panels.Add(p)
        '******************************
        '*** End Define Ribbon Panel ***
        '******************************

        '*******************************
        '*** Begin Draw Ribbon Panel ***
        '*******************************
        p = New RibbonPanel
        ' Unlike the other panels, this one starts with individual buttons created in place rather
        ' than through AddGeneralDropDownButton.
        p.Text = xForm.GetTranslation("Draw", "Ribbon")
        p.Name = "Draw"
        p.ButtonMoreVisible = False
        p.Image = My.Resources.miDraw32

        ' bb is reused as a variable, but each New creates a separate button. The previous one is
        ' already held by p.Items.
        bb = New RibbonButton
        ' Every property is set inside the With block before p.Items.Add runs, so each button
        ' reaches the panel already configured.
        With bb
            ' MaxSizeMode Compact keeps each Draw button at compact size at most.
            .MaxSizeMode = RibbonElementSizeMode.Compact
            .Name = "SetSelectMode"
            ' Every key in this panel starts with D. The second letters S, F, P, R, Q, N, K, B, A,
            ' L, C and J, plus M for the More drop-down, are all different.
            .AltKey = "DS"
            ' Only SmallImage is set and no Text. The translated name reaches the user only
            ' through ToolTipTitle.
            .SmallImage = My.Resources.miSetSelectMode16
            .ToolTipTitle = xForm.GetTranslation("Set Select Mode", "Ribbon")
            .ToolTip = xForm.GetTranslation("Set the program into select mode.", "Ribbon")
        End With
        ' Buttons are added in the order they are created. The More drop-down is added after all
        ' twelve of them.
        p.Items.Add(bb)

        ' Every Draw button block sets the same six properties in the same order. A new button is
        ' one copied block with its own Name, AltKey, SmallImage and two tooltip strings.
        bb = New RibbonButton
        With bb
            .MaxSizeMode = RibbonElementSizeMode.Compact
            .Name = "DrawFrameCableTendon"
            .AltKey = "DF"
            .SmallImage = My.Resources.miDrawFrame16
            .ToolTipTitle = xForm.GetTranslation("Draw Frame/Cable/Tendon", "Ribbon")
            .ToolTip = xForm.GetTranslation("Draw a frame, cable or tendon object.", "Ribbon")
        End With
        p.Items.Add(bb)

        bb = New RibbonButton
        With bb
            .MaxSizeMode = RibbonElementSizeMode.Compact
            .Name = "DrawPolyArea"
            .AltKey = "DP"
            .SmallImage = My.Resources.miDrawPolyArea16
            .ToolTipTitle = xForm.GetTranslation("Draw Poly Area", "Ribbon")
            .ToolTip = xForm.GetTranslation("Draw a polygon area object object.", "Ribbon")
        End With
        p.Items.Add(bb)

        ' The image resource is named miSetReshapeMode16 while the button Name is
        ' SetReshapeObjectMode, so the two names do not match word for word.
        bb = New RibbonButton
        With bb
            .MaxSizeMode = RibbonElementSizeMode.Compact
            .Name = "SetReshapeObjectMode"
            .AltKey = "DR"
            .SmallImage = My.Resources.miSetReshapeMode16
            .ToolTipTitle = xForm.GetTranslation("Set Reshape Object Mode", "Ribbon")
            .ToolTip = xForm.GetTranslation("Set the program into reshape objects mode.", "Ribbon")
        End With
        p.Items.Add(bb)

        bb = New RibbonButton
        With bb
            .MaxSizeMode = RibbonElementSizeMode.Compact
            .Name = "QuickDrawFramesCablesTendons"
            .AltKey = "DQ"
            .SmallImage = My.Resources.miQuickDrawFrame16
            .ToolTipTitle = xForm.GetTranslation("Quick Draw Frames/Cables/Tendons", "Ribbon")
            .ToolTip = xForm.GetTranslation("Quick draw frame, cable or tendon objects based on grid lines.", "Ribbon")
        End With
        p.Items.Add(bb)

        bb = New RibbonButton
        With bb
            .MaxSizeMode = RibbonElementSizeMode.Compact
            .Name = "DrawRectangularArea"
            .AltKey = "DN"
            .SmallImage = My.Resources.miDrawRectangularArea16
            .ToolTipTitle = xForm.GetTranslation("Draw Rectangular Area", "Ribbon")
            .ToolTip = xForm.GetTranslation("Draw a rectangular area object object.", "Ribbon")
        End With
        p.Items.Add(bb)

        ' Two link buttons are created here: DrawOneJointLink with DK and, later, DrawTwoJointLink
        ' with DL. The Draw More menu adds a third link entry, QuickDrawLink.
        bb = New RibbonButton
        With bb
            .MaxSizeMode = RibbonElementSizeMode.Compact
            .Name = "DrawOneJointLink"
            .AltKey = "DK"
            .SmallImage = My.Resources.miDrawOneJointLink16
            .ToolTipTitle = xForm.GetTranslation("Draw One Joint Link", "Ribbon")
            .ToolTip = xForm.GetTranslation("Draw a one joint (grounded) link object.", "Ribbon")
        End With
        p.Items.Add(bb)

        bb = New RibbonButton
        With bb
            .MaxSizeMode = RibbonElementSizeMode.Compact
            .Name = "QuickDrawBraces"
            .AltKey = "DB"
            .SmallImage = My.Resources.miQuickDrawBraces16
            .ToolTipTitle = xForm.GetTranslation("Quick Draw Braces", "Ribbon")
            .ToolTip = xForm.GetTranslation("Quick draw brace objects based on grid lines.", "Ribbon")
        End With
        p.Items.Add(bb)

        bb = New RibbonButton
        With bb
            .MaxSizeMode = RibbonElementSizeMode.Compact
            .Name = "QuickDrawAreas"
            .AltKey = "DA"
            .SmallImage = My.Resources.miQuickDrawAreas16
            .ToolTipTitle = xForm.GetTranslation("Quick Draw Areas", "Ribbon")
            .ToolTip = xForm.GetTranslation("Quick draw area objects based on grid lines.", "Ribbon")
        End With
        p.Items.Add(bb)

        bb = New RibbonButton
        With bb
            .MaxSizeMode = RibbonElementSizeMode.Compact
            .Name = "DrawTwoJointLink"
            .AltKey = "DL"
            .SmallImage = My.Resources.miDrawTwoJointLink16
            .ToolTipTitle = xForm.GetTranslation("Draw Two Joint Link", "Ribbon")
            .ToolTip = xForm.GetTranslation("Draw a two joint link object.", "Ribbon")
        End With
        p.Items.Add(bb)

        bb = New RibbonButton
        With bb
            .MaxSizeMode = RibbonElementSizeMode.Compact
            .Name = "QuickDrawSecondaryBeams"
            .AltKey = "DC"
            .SmallImage = My.Resources.miQuickDrawSecondaryBeams16
            .ToolTipTitle = xForm.GetTranslation("Quick Draw Secondary Beams", "Ribbon")
            .ToolTip = xForm.GetTranslation("Quick draw secondary beam objects based on grid lines.", "Ribbon")
        End With
        p.Items.Add(bb)

        ' DJ is the last of the twelve button keys. A thirteenth button would need a second letter
        ' not yet used after D in this panel.
        bb = New RibbonButton
        With bb
            .MaxSizeMode = RibbonElementSizeMode.Compact
            .Name = "DrawSpecialJoint"
            .AltKey = "DJ"
            .SmallImage = My.Resources.miDrawSpecialJoint16
            .ToolTipTitle = xForm.GetTranslation("Draw Special Joint", "Ribbon")
            .ToolTip = xForm.GetTranslation("Draw a special point object that can exist with no other objects connected to it.", "Ribbon")
        End With
        p.Items.Add(bb)

        ' The Draw panel's More drop-down reuses the CategoryName "More". It is attached to a
        ' different panel, and no submenu refers to it.
        CategoryText = xForm.GetTranslation("More", "Ribbon")
        CategoryName = "More"
        ' A two-letter key, which follows the D prefix of the buttons in this panel.
        Category = "DM"
        CategoryTooltipTitle = xForm.GetTranslation("More", "Ribbon")
        CategoryTooltip = xForm.GetTranslation("Click this button for more drawing options.", "Ribbon")
        CategoryImage = My.Resources.miDraw32
        ' Nine slots, filled through n: items at 1, 3, 5, 6, 7 and 9, with flag entries at 2, 4
        ' and 8.
        MaxItems = 9

        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        ' This reset is required because n is still 9 from the Extrude submenu. Without it, the
        ' first increment would give 10 and Flag(10) would be out of range for a bound of 9.
        n = 0

        ' The nine Draw More slots split into groups of 1, 1, 3 and 1 captioned entries. This
        ' first group holds only Quick Draw Link.
        n = n + 1
        Flag(n) = False
        ItemText(n) = xForm.GetTranslation("Quick Draw Link", "Ribbon")
        ItemName(n) = "QuickDrawLink"
        ItemShortcut(n) = "Q"
        ItemTooltip(n) = xForm.GetTranslation("Quick draw link objects based on grid lines.", "Ribbon")
        ItemImage(n) = b

        n = n + 1
        Flag(n) = True

        n = n + 1
        Flag(n) = False
        ItemText(n) = xForm.GetTranslation("Draw Section Cut", "Ribbon")
        ItemName(n) = "DrawSectionCut"
        ItemShortcut(n) = "C"
        ItemTooltip(n) = xForm.GetTranslation("Draw a section cut to obtain integrated force results.", "Ribbon")
        ItemImage(n) = b

        n = n + 1
        Flag(n) = True

        ' The three entries at 5 to 7 take D, R and G. They form the only group in this menu with
        ' more than one entry.
        n = n + 1
        Flag(n) = False
        ItemText(n) = xForm.GetTranslation("Draw Developed Elevation Definition", "Ribbon")
        ItemName(n) = "DrawDevelopedElevationDefinition"
        ItemShortcut(n) = "D"
        ItemTooltip(n) = xForm.GetTranslation("Draw a developed elevation definition.", "Ribbon")
        ItemImage(n) = b

        n = n + 1
        Flag(n) = False
        ItemText(n) = xForm.GetTranslation("Draw Reference Point", "Ribbon")
        ItemName(n) = "DrawReferencePoint"
        ItemShortcut(n) = "R"
        ItemTooltip(n) = xForm.GetTranslation("Draw a reference point.", "Ribbon")
        ItemImage(n) = b

        n = n + 1
        Flag(n) = False
        ItemText(n) = xForm.GetTranslation("Draw/Edit General Reference Line", "Ribbon")
        ItemName(n) = "DrawEditGeneralReferenceLine"
        ItemShortcut(n) = "G"
        ItemTooltip(n) = xForm.GetTranslation("Draw or edit a general reference line.", "Ribbon")
        ItemImage(n) = b

        n = n + 1
        ' This flag entry uses index 8, which leaves New Labels as the last entry at index 9.
        Flag(n) = True

        n = n + 1
        Flag(n) = False
        ItemText(n) = xForm.GetTranslation("New Labels", "Ribbon")
        ItemName(n) = "NewLabels"
        ItemShortcut(n) = "L"
        ItemTooltip(n) = xForm.GetTranslation("Set the alphanumeric labeling scheme for new objects.", "Ribbon")
        ItemImage(n) = b

        ' The arrays reach n = 9 = MaxItems here, so every slot from 1 to 9 has been written.
        Call AddGeneralDropDownButton( _
            p, _
            CategoryText, _
            CategoryName, _
            Category, _
            CategoryTooltipTitle, _
            CategoryTooltip, _
            CategoryImage, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage, _
            False _
            )

        ' The Draw panel holds twelve buttons and one drop-down.
        tab.Panels.Add(p)
        '****************************
        '*** End Draw Ribbon Panel ***
        '****************************

        '*********************************
        '*** Begin Assign Ribbon Panel ***
        '*********************************
        p = New RibbonPanel
        ' The Assign panel has four drop-downs (Joints, Frames, Areas, More) and five submenus
        ' hanging off the More drop-down.
        p.Text = xForm.GetTranslation("Assign", "Ribbon")
        p.Name = "Assign"
        p.ButtonMoreVisible = False
        p.Image = My.Resources.miAssign32
        CategoryText = xForm.GetTranslation("Joints", "Ribbon")
        CategoryName = "Joints"
        ' Key J. The Assign Loads panel uses NJ for its own Joints drop-down.
        Category = "J"
        CategoryTooltipTitle = xForm.GetTranslation("Points", "Ribbon")
        CategoryTooltip = xForm.GetTranslation("Click this button to assign items to selected point objects.", "Ribbon")
        CategoryImage = My.Resources.miAssignJoints32
        ' Twelve slots, with flag entries at 3, 7, 9 and 11.
        MaxItems = 12

        ' Twelve slots and four flags leave eight captioned entries in groups of 2, 3, 1, 1 and 1.
        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("Restraints", "Ribbon")
        ' ItemNames in this menu take a "Point" prefix, except JointPatterns at 12.
        ItemName(1) = "PointRestraints"
        ItemShortcut(1) = "R"
        ItemTooltip(1) = xForm.GetTranslation("Assign restraints to selected point objects.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = False
        ItemText(2) = xForm.GetTranslation("Constraints", "Ribbon")
        ItemName(2) = "PointConstraints"
        ItemShortcut(2) = "C"
        ItemTooltip(2) = xForm.GetTranslation("Assign constraints to selected point objects.", "Ribbon")
        ItemImage(2) = b

        Flag(3) = True

        Flag(4) = False
        ItemText(4) = xForm.GetTranslation("Springs", "Ribbon")
        ItemName(4) = "PointSprings"
        ItemShortcut(4) = "S"
        ItemTooltip(4) = xForm.GetTranslation("Assign springs to selected point objects.", "Ribbon")
        ItemImage(4) = b

        ' Panel Zones takes Z because P is kept for Joint Patterns at index 12 of this menu.
        Flag(5) = False
        ItemText(5) = xForm.GetTranslation("Panel Zones", "Ribbon")
        ItemName(5) = "PointPanelZones"
        ItemShortcut(5) = "Z"
        ItemTooltip(5) = xForm.GetTranslation("Assign panel zones to selected point objects.", "Ribbon")
        ItemImage(5) = b

        Flag(6) = False
        ItemText(6) = xForm.GetTranslation("Masses", "Ribbon")
        ItemName(6) = "PointMasses"
        ItemShortcut(6) = "M"
        ItemTooltip(6) = xForm.GetTranslation("Assign masses to selected point objects.", "Ribbon")
        ItemImage(6) = b

        Flag(7) = True

        Flag(8) = False
        ItemText(8) = xForm.GetTranslation("Local Axes", "Ribbon")
        ItemName(8) = "PointLocalAxes"
        ItemShortcut(8) = "A"
        ItemTooltip(8) = xForm.GetTranslation("Make local axes assignments to selected point objects.", "Ribbon")
        ItemImage(8) = b

        Flag(9) = True

        ' Merge Number takes N because M already belongs to Masses at index 6.
        Flag(10) = False
        ItemText(10) = xForm.GetTranslation("Merge Number", "Ribbon")
        ItemName(10) = "PointMergeNumber"
        ItemShortcut(10) = "N"
        ItemTooltip(10) = xForm.GetTranslation("Assign merge numbers to selected point objects.", "Ribbon")
        ItemImage(10) = b

        Flag(11) = True

        Flag(12) = False
        ItemText(12) = xForm.GetTranslation("Joint Patterns", "Ribbon")
        ItemName(12) = "JointPatterns"
        ItemShortcut(12) = "P"
        ItemTooltip(12) = xForm.GetTranslation("Assign joint pattern values to selected point objects.", "Ribbon")
        ItemImage(12) = b

        Call AddGeneralDropDownButton( _
            p, _
            CategoryText, _
            CategoryName, _
            Category, _
            CategoryTooltipTitle, _
            CategoryTooltip, _
            CategoryImage, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage, _
            False _
            )

        CategoryText = xForm.GetTranslation("Frames", "Ribbon")
        CategoryName = "Frames"
        ' Key F.
        Category = "F"
        CategoryTooltipTitle = xForm.GetTranslation("Frames", "Ribbon")
        CategoryTooltip = xForm.GetTranslation("Click this button to assign items to selected frame objects.", "Ribbon")
        CategoryImage = My.Resources.miAssignFrames32
        ' The largest menu on the tab: 28 slots, with flags at 4, 12, 14, 16, 18, 22, 25 and 27,
        ' leaving 20 entries with captions.
        MaxItems = 28

        ' MaxItems 28 gives 29-element arrays, indices 0 to 28. Writing a Flag(29) line below
        ' without raising this bound would throw IndexOutOfRangeException.
        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        ' The eight flags split the 20 captioned entries into groups of 3, 7, 1, 1, 1, 3, 2, 1 and
        ' 1.
        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("Frame Sections", "Ribbon")
        ' The other ItemNames in this menu start with "Frame".
        ItemName(1) = "FrameSections"
        ' Frame Sections takes C because S is used by Line Springs at index 23 of this menu.
        ItemShortcut(1) = "C"
        ItemTooltip(1) = xForm.GetTranslation("Assign frame section properties to selected frame objects.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = False
        ItemText(2) = xForm.GetTranslation("Property Modifiers", "Ribbon")
        ItemName(2) = "FramePropertyModifiers"
        ItemShortcut(2) = "F"
        ItemTooltip(2) = xForm.GetTranslation("Assign frame section property modifiers to selected frame objects.", "Ribbon")
        ItemImage(2) = b

        Flag(3) = False
        ItemText(3) = xForm.GetTranslation("Material Property Overwrites", "Ribbon")
        ItemName(3) = "FrameMaterialPropertyOverwrites"
        ItemShortcut(3) = "O"
        ItemTooltip(3) = xForm.GetTranslation("Assign frame section material property overwrites to selected frame objects.", "Ribbon")
        ItemImage(3) = b

        Flag(4) = True

        ' Releases/Partial Fixity starts the longest group of the menu: seven entries from 5 to
        ' 11, with letters X, A, N, E, I, K and G.
        Flag(5) = False
        ItemText(5) = xForm.GetTranslation("Releases/Partial Fixity", "Ribbon")
        ItemName(5) = "FrameReleasesPartialFixity"
        ' Releases takes X because R belongs to Automatic Frame Mesh at index 28.
        ItemShortcut(5) = "X"
        ItemTooltip(5) = xForm.GetTranslation("Assign frame releases and partial fixity to selected frame objects.", "Ribbon")
        ItemImage(5) = b

        Flag(6) = False
        ItemText(6) = xForm.GetTranslation("Local Axes", "Ribbon")
        ItemName(6) = "FrameLocalAxes"
        ItemShortcut(6) = "A"
        ItemTooltip(6) = xForm.GetTranslation("Make local axes assignments to selected frame objects.", "Ribbon")
        ItemImage(6) = b

        Flag(7) = False
        ItemText(7) = xForm.GetTranslation("Reverse Connectivity", "Ribbon")
        ItemName(7) = "FrameReverseConnectivity"
        ItemShortcut(7) = "N"
        ItemTooltip(7) = xForm.GetTranslation("Reverse connectivity of selected frame objects.", "Ribbon")
        ItemImage(7) = b

        Flag(8) = False
        ItemText(8) = xForm.GetTranslation("End (Length) Offsets", "Ribbon")
        ItemName(8) = "FrameEndLengthOffsets"
        ItemShortcut(8) = "E"
        ItemTooltip(8) = xForm.GetTranslation("Assign end offsets along frame objects to selected frame objects.", "Ribbon")
        ItemImage(8) = b

        Flag(9) = False
        ItemText(9) = xForm.GetTranslation("Insertion Point", "Ribbon")
        ItemName(9) = "FrameInsertionPoint"
        ItemShortcut(9) = "I"
        ItemTooltip(9) = xForm.GetTranslation("Assign insertion point (cardinal point and joint offsets) to selected frame objects.", "Ribbon")
        ItemImage(9) = b

        Flag(10) = False
        ItemText(10) = xForm.GetTranslation("End Skews", "Ribbon")
        ItemName(10) = "FrameEndSkews"
        ItemShortcut(10) = "K"
        ItemTooltip(10) = xForm.GetTranslation("Assign frame end skews to selected frame objects.", "Ribbon")
        ItemImage(10) = b

        Flag(11) = False
        ItemText(11) = xForm.GetTranslation("Fireproofing", "Ribbon")
        ItemName(11) = "FrameFireproofing"
        ItemShortcut(11) = "G"
        ItemTooltip(11) = xForm.GetTranslation("Assign frame fireproofing to selected frame objects.", "Ribbon")
        ItemImage(11) = b

        Flag(12) = True

        ' Output Stations, P-Delta Force and Lane each stand alone between flags, at 13, 15 and
        ' 17.
        Flag(13) = False
        ItemText(13) = xForm.GetTranslation("Output Stations", "Ribbon")
        ItemName(13) = "FrameOutputStations"
        ItemShortcut(13) = "U"
        ItemTooltip(13) = xForm.GetTranslation("Assign frame result output stations to selected frame objects.", "Ribbon")
        ItemImage(13) = b

        Flag(14) = True

        Flag(15) = False
        ItemText(15) = xForm.GetTranslation("P-Delta Force", "Ribbon")
        ItemName(15) = "FramePDeltaForce"
        ItemShortcut(15) = "D"
        ItemTooltip(15) = xForm.GetTranslation("Assign P-Delta force to selected frame objects.", "Ribbon")
        ItemImage(15) = b

        Flag(16) = True

        Flag(17) = False
        ItemText(17) = xForm.GetTranslation("Lane", "Ribbon")
        ItemName(17) = "FrameLane"
        ItemShortcut(17) = "L"
        ItemTooltip(17) = xForm.GetTranslation("Assign selected frame objects to a lane defined from frame objects.", "Ribbon")
        ItemImage(17) = b

        Flag(18) = True

        Flag(19) = False
        ItemText(19) = xForm.GetTranslation("Tension/Compression Limits", "Ribbon")
        ItemName(19) = "FrameTensionCompressionLimits"
        ItemShortcut(19) = "T"
        ItemTooltip(19) = xForm.GetTranslation("Assign tension and compression limits to selected frame objects.", "Ribbon")
        ItemImage(19) = b

        ' Hinges and Hinge Overwrites take H and W, which keeps the two hinge entries on different
        ' letters.
        Flag(20) = False
        ItemText(20) = xForm.GetTranslation("Hinges", "Ribbon")
        ItemName(20) = "FrameHinges"
        ItemShortcut(20) = "H"
        ItemTooltip(20) = xForm.GetTranslation("Assign frame hinges to selected frame objects.", "Ribbon")
        ItemImage(20) = b

        Flag(21) = False
        ItemText(21) = xForm.GetTranslation("Hinge Overwrites", "Ribbon")
        ItemName(21) = "FrameHingeOverwrites"
        ItemShortcut(21) = "W"
        ItemTooltip(21) = xForm.GetTranslation("Assign frame hinge overwrites to selected frame objects.", "Ribbon")
        ItemImage(21) = b

        Flag(22) = True

        ' Line Springs and Line Mass at 23 and 24 reuse the S and M that the Assign Joints menu
        ' gives to Springs and Masses.
        Flag(23) = False
        ItemText(23) = xForm.GetTranslation("Line Springs", "Ribbon")
        ItemName(23) = "FrameLineSprings"
        ItemShortcut(23) = "S"
        ItemTooltip(23) = xForm.GetTranslation("Assign line springs to selected frame objects.", "Ribbon")
        ItemImage(23) = b

        Flag(24) = False
        ItemText(24) = xForm.GetTranslation("Line Mass", "Ribbon")
        ItemName(24) = "FrameLineMass"
        ItemShortcut(24) = "M"
        ItemTooltip(24) = xForm.GetTranslation("Assign line mass to selected frame objects.", "Ribbon")
        ItemImage(24) = b

        Flag(25) = True

        Flag(26) = False
        ItemText(26) = xForm.GetTranslation("Material Temperature", "Ribbon")
        ItemName(26) = "FrameMaterialTemperature"
        ItemShortcut(26) = "P"
        ItemTooltip(26) = xForm.GetTranslation("Assign material temperature to selected frame objects.", "Ribbon")
        ItemImage(26) = b

        Flag(27) = True

        ' Automatic Frame Mesh at 28 is the last slot and equals MaxItems, so all 28 slots are
        ' written.
        Flag(28) = False
        ItemText(28) = xForm.GetTranslation("Automatic Frame Mesh", "Ribbon")
        ItemName(28) = "FrameAutomaticFrameMesh"
        ItemShortcut(28) = "R"
        ItemTooltip(28) = xForm.GetTranslation("Assign automatic frame mesh parameters to selected frame objects.", "Ribbon")
        ItemImage(28) = b

        Call AddGeneralDropDownButton( _
            p, _
            CategoryText, _
            CategoryName, _
            Category, _
            CategoryTooltipTitle, _
            CategoryTooltip, _
            CategoryImage, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage, _
            False _
            )

        CategoryText = xForm.GetTranslation("Areas", "Ribbon")
        CategoryName = "Areas"
        ' Key R. "A" is already taken by the Edit panel's Areas drop-down.
        Category = "R"
        CategoryTooltipTitle = xForm.GetTranslation("Areas", "Ribbon")
        CategoryTooltip = xForm.GetTranslation("Click this button to assign items to selected area objects.", "Ribbon")
        CategoryImage = My.Resources.miAssignAreas32
        ' 16 slots: flags at 5, 8, 11, 13 and 15 leave 11 entries with captions.
        MaxItems = 16

        ' 16 slots give 17-element arrays. The 11 captioned entries fall into groups of 4, 2, 2,
        ' 1, 1 and 1 between the five flags.
        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("Sections", "Ribbon")
        ' Also used by the Define panel's SectionProperties submenu.
        ItemName(1) = "AreaSections"
        ItemShortcut(1) = "C"
        ItemTooltip(1) = xForm.GetTranslation("Assign area section properties to selected area objects.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = False
        ItemText(2) = xForm.GetTranslation("Stiffness Modifiers", "Ribbon")
        ItemName(2) = "AreaStiffnessModifiers"
        ItemShortcut(2) = "F"
        ItemTooltip(2) = xForm.GetTranslation("Assign area section property stiffness modifiers to selected area objects.", "Ribbon")
        ItemImage(2) = b

        Flag(3) = False
        ItemText(3) = xForm.GetTranslation("Material Property Overwrites", "Ribbon")
        ItemName(3) = "AreaMaterialPropertyOverwrites"
        ItemShortcut(3) = "O"
        ItemTooltip(3) = xForm.GetTranslation("Assign area section material property overwrites to selected area objects.", "Ribbon")
        ItemImage(3) = b

        ' The "(Shells)" qualifier exists only in the caption; the ItemName has no such suffix.
        Flag(4) = False
        ItemText(4) = xForm.GetTranslation("Thickness Overwrites (Shells)", "Ribbon")
        ItemName(4) = "AreaThicknessOverwrites"
        ItemShortcut(4) = "T"
        ItemTooltip(4) = xForm.GetTranslation("Assign thickness overwrites to selected area objects.", "Ribbon")
        ItemImage(4) = b

        Flag(5) = True

        Flag(6) = False
        ItemText(6) = xForm.GetTranslation("Local Axes", "Ribbon")
        ItemName(6) = "AreaLocalAxes"
        ItemShortcut(6) = "A"
        ItemTooltip(6) = xForm.GetTranslation("Make local axes assignments to selected area objects.", "Ribbon")
        ItemImage(6) = b

        Flag(7) = False
        ItemText(7) = xForm.GetTranslation("Reverse Local 3 Axis Direction", "Ribbon")
        ItemName(7) = "AreaReverseLocal3AxisDirection"
        ItemShortcut(7) = "R"
        ItemTooltip(7) = xForm.GetTranslation("Reverse local 3-axis direction for selected area objects.", "Ribbon")
        ItemImage(7) = b

        Flag(8) = True

        ' Area Springs and Area Mass take S and M, the same letters their joint and frame
        ' counterparts use in this panel.
        Flag(9) = False
        ItemText(9) = xForm.GetTranslation("Area Springs", "Ribbon")
        ItemName(9) = "AreaSprings"
        ItemShortcut(9) = "S"
        ItemTooltip(9) = xForm.GetTranslation("Assign area springs to selected area objects.", "Ribbon")
        ItemImage(9) = b

        Flag(10) = False
        ItemText(10) = xForm.GetTranslation("Area Mass", "Ribbon")
        ItemName(10) = "AreaMass"
        ItemShortcut(10) = "M"
        ItemTooltip(10) = xForm.GetTranslation("Assign mass to selected area objects.", "Ribbon")
        ItemImage(10) = b

        Flag(11) = True

        Flag(12) = False
        ItemText(12) = xForm.GetTranslation("Material Temperature", "Ribbon")
        ItemName(12) = "AreaMaterialTemperature"
        ItemShortcut(12) = "P"
        ItemTooltip(12) = xForm.GetTranslation("Assign material temperature to selected area objects.", "Ribbon")
        ItemImage(12) = b

        Flag(13) = True

        Flag(14) = False
        ItemText(14) = xForm.GetTranslation("Automatic Area Mesh", "Ribbon")
        ItemName(14) = "AreaAutomaticAreaMesh"
        ItemShortcut(14) = "A"
        ItemTooltip(14) = xForm.GetTranslation("Assign automatic area mesh parameters to selected area objects.", "Ribbon")
        ItemImage(14) = b

        Flag(15) = True

        ' Generate Edge Constraints at 16 is the last slot. The Solid submenu below has an entry
        ' with the same caption and the ItemName SolidGenerateEdgeConstraints.
        Flag(16) = False
        ItemText(16) = xForm.GetTranslation("Generate Edge Constraints", "Ribbon")
        ItemName(16) = "AreaGenerateEdgeConstraints"
        ItemShortcut(16) = "G"
        ItemTooltip(16) = xForm.GetTranslation("Add or remove edge constraints for selected area objects.", "Ribbon")
        ItemImage(16) = b

        Call AddGeneralDropDownButton( _
            p, _
            CategoryText, _
            CategoryName, _
            Category, _
            CategoryTooltipTitle, _
            CategoryTooltip, _
            CategoryImage, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage, _
            False _
            )

        CategoryText = xForm.GetTranslation("More", "Ribbon")
        CategoryName = "More"
        ' Key O.
        Category = "O"
        CategoryTooltipTitle = xForm.GetTranslation("More", "Ribbon")
        CategoryTooltip = xForm.GetTranslation("Click this button for more assignment options.", "Ribbon")
        CategoryImage = My.Resources.miAssign32
        ' 13 slots, with flag entries at 5, 7, 9 and 11.
        MaxItems = 13

        ' 13 slots and four flags leave nine captioned entries in groups of 4, 1, 1, 1 and 2.
        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        Flag(1) = False
        ' The first four entries are the per-object entries that the submenus below pair with.
        ' Their tooltips ask for a click to reach more options rather than describing an action.
        ItemText(1) = xForm.GetTranslation("Cable", "Ribbon")
        ' ItemNames 1 to 4 and 13 of this menu are repeated as PanelName by the five submenu
        ' blocks that follow.
        ItemName(1) = "AssignCable"
        ItemShortcut(1) = "C"
        ItemTooltip(1) = xForm.GetTranslation("Click this button for assignment options for cable objects.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = False
        ItemText(2) = xForm.GetTranslation("Tendon", "Ribbon")
        ItemName(2) = "AssignTendon"
        ItemShortcut(2) = "T"
        ItemTooltip(2) = xForm.GetTranslation("Click this button for assignment options for tendon objects.", "Ribbon")
        ItemImage(2) = b

        Flag(3) = False
        ItemText(3) = xForm.GetTranslation("Solid", "Ribbon")
        ItemName(3) = "AssignSolid"
        ItemShortcut(3) = "S"
        ItemTooltip(3) = xForm.GetTranslation("Click this button for assignment options for solid objects.", "Ribbon")
        ItemImage(3) = b

        ' The ItemName is AssignLink; the word Support appears only in captions, including the
        ' submenu entry Link/Support Properties.
        Flag(4) = False
        ItemText(4) = xForm.GetTranslation("Link/Support", "Ribbon")
        ItemName(4) = "AssignLink"
        ItemShortcut(4) = "L"
        ItemTooltip(4) = xForm.GetTranslation("Click this button for assignment options for link objects.", "Ribbon")
        ItemImage(4) = b

        Flag(5) = True

        Flag(6) = False
        ItemText(6) = xForm.GetTranslation("Assign to Group", "Ribbon")
        ItemName(6) = "AssignToGroup"
        ItemShortcut(6) = "G"
        ItemTooltip(6) = xForm.GetTranslation("Assign selected objects to a specified group.", "Ribbon")
        ItemImage(6) = b

        Flag(7) = True

        Flag(8) = False
        ItemText(8) = xForm.GetTranslation("Update All Generated Hinge Properties", "Ribbon")
        ItemName(8) = "UpdateAllGeneratedHingeProperties"
        ItemShortcut(8) = "H"
        ItemTooltip(8) = xForm.GetTranslation("Regenerate all frame hinge properties.", "Ribbon")
        ItemImage(8) = b

        Flag(9) = True

        ' Clear Display of Assigns takes D and stands alone between the flags at 9 and 11.
        Flag(10) = False
        ItemText(10) = xForm.GetTranslation("Clear Display of Assigns", "Ribbon")
        ItemName(10) = "ClearDisplayOfAssigns"
        ItemShortcut(10) = "D"
        ItemTooltip(10) = xForm.GetTranslation("Clear display of assigns and show undeformed shape.", "Ribbon")
        ItemImage(10) = b

        Flag(11) = True

        Flag(12) = False
        ItemText(12) = xForm.GetTranslation("Copy Assigns", "Ribbon")
        ItemName(12) = "CopyAssigns"
        ItemShortcut(12) = "O"
        ItemTooltip(12) = xForm.GetTranslation("Copy assignments for the selected object.", "Ribbon")
        ItemImage(12) = b

        Flag(13) = False
        ItemText(13) = xForm.GetTranslation("Paste Assigns", "Ribbon")
        ItemName(13) = "PasteAssigns"
        ItemShortcut(13) = "P"
        ItemTooltip(13) = xForm.GetTranslation("Paste assigns that were copied onto selected objects.", "Ribbon")
        ItemImage(13) = b

        ' Must be added before the five AddSubMenu calls below, which refer to its entries by
        ' name.
        Call AddGeneralDropDownButton( _
            p, _
            CategoryText, _
            CategoryName, _
            Category, _
            CategoryTooltipTitle, _
            CategoryTooltip, _
            CategoryImage, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage, _
            False _
            )

        ' The Edit panel's Extrude submenu also uses ParentTabName "More". The calls differ only
        ' in the panel passed as p and in PanelName.
        ParentTabName = "More"
        ' Pairs with ItemName(1), "AssignCable".
        PanelName = "AssignCable"
        ' Twelve slots, with flag entries at 4, 6, 9 and 11.
        MaxItems = 12

        ' The Cable submenu's twelve slots and four flags leave eight entries in groups of 3, 1,
        ' 2, 1 and 1.
        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        ' Many captions here repeat those of the Assign Frames menu and keep the same letters: F,
        ' O, N, I, U, M and P.
        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("Cable Properties", "Ribbon")
        ItemName(1) = "CableProperties"
        ItemShortcut(1) = "R"
        ItemTooltip(1) = xForm.GetTranslation("Assign cable properties to selected cable objects.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = False
        ItemText(2) = xForm.GetTranslation("Property Modifiers", "Ribbon")
        ItemName(2) = "CablePropertyModifiers"
        ItemShortcut(2) = "F"
        ItemTooltip(2) = xForm.GetTranslation("Assign cable property modifiers to selected cable objects.", "Ribbon")
        ItemImage(2) = b

        Flag(3) = False
        ItemText(3) = xForm.GetTranslation("Material Property Overwrites", "Ribbon")
        ItemName(3) = "CableMaterialPropertyOverwrites"
        ItemShortcut(3) = "O"
        ItemTooltip(3) = xForm.GetTranslation("Assign cable material property overwrites to selected cable objects.", "Ribbon")
        ItemImage(3) = b

        Flag(4) = True

        Flag(5) = False
        ItemText(5) = xForm.GetTranslation("Reverse Connectivity", "Ribbon")
        ItemName(5) = "CableReverseConnectivity"
        ItemShortcut(5) = "N"
        ItemTooltip(5) = xForm.GetTranslation("Reverse connectivity of selected cable objects.", "Ribbon")
        ItemImage(5) = b

        Flag(6) = True

        Flag(7) = False
        ItemText(7) = xForm.GetTranslation("Insertion Point", "Ribbon")
        ItemName(7) = "CableInsertionPoint"
        ItemShortcut(7) = "I"
        ItemTooltip(7) = xForm.GetTranslation("Assign insertion point to selected cable objects.", "Ribbon")
        ItemImage(7) = b

        Flag(8) = False
        ItemText(8) = xForm.GetTranslation("Output Stations", "Ribbon")
        ItemName(8) = "CableOutputStations"
        ItemShortcut(8) = "U"
        ItemTooltip(8) = xForm.GetTranslation("Assign result output stations to selected cable objects.", "Ribbon")
        ItemImage(8) = b

        Flag(9) = True

        Flag(10) = False
        ItemText(10) = xForm.GetTranslation("Line Mass", "Ribbon")
        ItemName(10) = "CableLineMass"
        ItemShortcut(10) = "M"
        ItemTooltip(10) = xForm.GetTranslation("Assign line mass to selected cable objects.", "Ribbon")
        ItemImage(10) = b

        Flag(11) = True

        Flag(12) = False
        ItemText(12) = xForm.GetTranslation("Material Temperature", "Ribbon")
        ItemName(12) = "CableMaterialTemperature"
        ItemShortcut(12) = "P"
        ItemTooltip(12) = xForm.GetTranslation("Assign material temperature to selected cable objects.", "Ribbon")
        ItemImage(12) = b

        Call AddSubMenu( _
            p, _
            ParentTabName, _
            PanelName, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage _
            )

        ' Pairs with ItemName(2), "AssignTendon".
        ParentTabName = "More"
        PanelName = "AssignTendon"
        ' Seven slots alternating item and flag: items at 1, 3, 5 and 7.
        MaxItems = 7

        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        ' Four captioned entries each stand alone between flags. Their letters A, T and P match
        ' the Assign Frames letters for local axes, tension/compression limits and material
        ' temperature.
        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("Tendon Properties", "Ribbon")
        ItemName(1) = "TendonProperties"
        ItemShortcut(1) = "R"
        ItemTooltip(1) = xForm.GetTranslation("Assign tendon properties to selected tendon objects.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = True

        Flag(3) = False
        ItemText(3) = xForm.GetTranslation("Local Axes", "Ribbon")
        ItemName(3) = "TendonLocalAxes"
        ItemShortcut(3) = "A"
        ItemTooltip(3) = xForm.GetTranslation("Make local axes assignments to selected tendon objects.", "Ribbon")
        ItemImage(3) = b

        Flag(4) = True

        Flag(5) = False
        ItemText(5) = xForm.GetTranslation("Tension/Compression Limits", "Ribbon")
        ItemName(5) = "TendonTensionCompressionLimits"
        ItemShortcut(5) = "T"
        ItemTooltip(5) = xForm.GetTranslation("Assign tension and compression limits to selected tendon objects.", "Ribbon")
        ItemImage(5) = b

        Flag(6) = True

        Flag(7) = False
        ItemText(7) = xForm.GetTranslation("Material Temperature", "Ribbon")
        ItemName(7) = "TendonMaterialTemperature"
        ItemShortcut(7) = "P"
        ItemTooltip(7) = xForm.GetTranslation("Assign material temperature to selected tendon objects.", "Ribbon")
        ItemImage(7) = b

        Call AddSubMenu( _
            p, _
            ParentTabName, _
            PanelName, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage _
            )

        ' Pairs with ItemName(3), "AssignSolid".
        ParentTabName = "More"
        PanelName = "AssignSolid"
        ' Nine slots, with flag entries at 6 and 8.
        MaxItems = 9

        ' Nine slots and two flags leave seven entries in groups of 5, 1 and 1.
        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("Properties", "Ribbon")
        ' Also used in the Define panel's SectionProperties submenu.
        ItemName(1) = "SolidProperties"
        ItemShortcut(1) = "R"
        ItemTooltip(1) = xForm.GetTranslation("Assign solid properties to selected solid objects.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = False
        ItemText(2) = xForm.GetTranslation("Local Axes", "Ribbon")
        ItemName(2) = "SolidLocalAxes"
        ItemShortcut(2) = "A"
        ItemTooltip(2) = xForm.GetTranslation("Make local axes assignments to selected solid objects.", "Ribbon")
        ItemImage(2) = b

        Flag(3) = False
        ItemText(3) = xForm.GetTranslation("Surface Springs", "Ribbon")
        ItemName(3) = "SolidSurfaceSprings"
        ItemShortcut(3) = "S"
        ItemTooltip(3) = xForm.GetTranslation("Assign surface springs to selected solid objects.", "Ribbon")
        ItemImage(3) = b

        Flag(4) = False
        ItemText(4) = xForm.GetTranslation("Material Temperature", "Ribbon")
        ItemName(4) = "SolidMaterialTemperature"
        ItemShortcut(4) = "P"
        ItemTooltip(4) = xForm.GetTranslation("Assign material temperature to selected solid objects.", "Ribbon")
        ItemImage(4) = b

        ' Switch Faces takes F, which differs from every other letter of this submenu: R, A, S, P,
        ' H and G.
        Flag(5) = False
        ItemText(5) = xForm.GetTranslation("Switch Faces", "Ribbon")
        ItemName(5) = "SolidSwitchFaces"
        ItemShortcut(5) = "F"
        ItemTooltip(5) = xForm.GetTranslation("Rotate selected solid objects by specifying faces to switch.", "Ribbon")
        ItemImage(5) = b

        Flag(6) = True

        ' Automatic Solid Mesh takes H, while the frame and area mesh entries use R and A, so the
        ' mesh letter is not shared across these menus.
        Flag(7) = False
        ItemText(7) = xForm.GetTranslation("Automatic Solid Mesh", "Ribbon")
        ItemName(7) = "SolidAutomaticSolidMesh"
        ItemShortcut(7) = "H"
        ItemTooltip(7) = xForm.GetTranslation("Assign automatic solid mesh to selected solid objects.", "Ribbon")
        ItemImage(7) = b

        Flag(8) = True

        Flag(9) = False
        ItemText(9) = xForm.GetTranslation("Generate Edge Constraints", "Ribbon")
        ItemName(9) = "SolidGenerateEdgeConstraints"
        ItemShortcut(9) = "G"
        ItemTooltip(9) = xForm.GetTranslation("Add or remove edge constraints for selected solid objects.", "Ribbon")
        ItemImage(9) = b

        Call AddSubMenu( _
            p, _
            ParentTabName, _
            PanelName, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage _
            )

        ' Pairs with ItemName(4), "AssignLink".
        ParentTabName = "More"
        PanelName = "AssignLink"
        ' Six slots, with flag entries at 2 and 4.
        MaxItems = 6

        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        ' Six slots and two flags leave four entries in groups of 1, 1 and 2.
        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("Link/Support Properties", "Ribbon")
        ItemName(1) = "LinkProperties"
        ItemShortcut(1) = "R"
        ItemTooltip(1) = xForm.GetTranslation("Assign link properties to selected link objects.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = True

        ' The name is the Define entry FreqDepLinkProperties with the Link prefix that every name
        ' in this submenu carries.
        Flag(3) = False
        ItemText(3) = xForm.GetTranslation("Freq. Dep. Link Properties", "Ribbon")
        ItemName(3) = "LinkFreqDepLinkProperties"
        ItemShortcut(3) = "F"
        ItemTooltip(3) = xForm.GetTranslation("Assign frequency dependent link properties to selected link objects.", "Ribbon")
        ItemImage(3) = b

        Flag(4) = True

        Flag(5) = False
        ItemText(5) = xForm.GetTranslation("Local Axes", "Ribbon")
        ItemName(5) = "LinkLocalAxes"
        ItemShortcut(5) = "A"
        ItemTooltip(5) = xForm.GetTranslation("Make local axes assignments to selected link objects.", "Ribbon")
        ItemImage(5) = b

        Flag(6) = False
        ItemText(6) = xForm.GetTranslation("Reverse Connectivity", "Ribbon")
        ItemName(6) = "LinkReverseConnectivity"
        ItemShortcut(6) = "N"
        ItemTooltip(6) = xForm.GetTranslation("Reverse connectivity of selected link objects.", "Ribbon")
        ItemImage(6) = b

        Call AddSubMenu( _
            p, _
            ParentTabName, _
            PanelName, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage _
            )

        ' Pairs with ItemName(13), "PasteAssigns", which is the last entry of the More drop-down.
        ' Copy Assigns at 12 has no submenu.
        ParentTabName = "More"
        PanelName = "PasteAssigns"
        ' All five slots carry captions.
        MaxItems = 5

        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        ' The five paste entries use the letters J, F, A, S and L, all different, one for each
        ' object kind.
        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("Paste Joint Assigns", "Ribbon")
        ItemName(1) = "PasteJointAssigns"
        ItemShortcut(1) = "J"
        ItemTooltip(1) = xForm.GetTranslation("Paste copied joint assignments to selected point objects.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = False
        ItemText(2) = xForm.GetTranslation("Paste Frame/Cable/Tendon Assigns", "Ribbon")
        ItemName(2) = "PasteFrameCableTendonAssigns"
        ItemShortcut(2) = "F"
        ItemTooltip(2) = xForm.GetTranslation("Paste copied frame/cable/tendon assignments to selected line objects.", "Ribbon")
        ItemImage(2) = b

        Flag(3) = False
        ItemText(3) = xForm.GetTranslation("Paste Area Assigns", "Ribbon")
        ItemName(3) = "PasteAreaAssigns"
        ItemShortcut(3) = "A"
        ItemTooltip(3) = xForm.GetTranslation("Paste copied area assignments to selected area objects.", "Ribbon")
        ItemImage(3) = b

        Flag(4) = False
        ItemText(4) = xForm.GetTranslation("Paste Solid Assigns", "Ribbon")
        ItemName(4) = "PasteSolidAssigns"
        ItemShortcut(4) = "S"
        ItemTooltip(4) = xForm.GetTranslation("Paste copied solid assignments to selected solid objects.", "Ribbon")
        ItemImage(4) = b

        Flag(5) = False
        ItemText(5) = xForm.GetTranslation("Paste Link Assigns", "Ribbon")
        ItemName(5) = "PasteLinkAssigns"
        ItemShortcut(5) = "L"
        ItemTooltip(5) = xForm.GetTranslation("Paste copied link assignments to selected link objects.", "Ribbon")
        ItemImage(5) = b

        ' This is the fifth AddSubMenu call on the Assign panel. All five use ParentTabName More
        ' and this panel's p.
        Call AddSubMenu( _
            p, _
            ParentTabName, _
            PanelName, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage _
            )

        ' The Assign panel is added after its four drop-downs and all five submenus.
        tab.Panels.Add(p)
        '*******************************
        '*** End Assign Ribbon Panel ***
        '*******************************

        '*************************************
        '*** Begin Assign Loads Ribbon Panel ***
        '*************************************
        p = New RibbonPanel
        p.Text = xForm.GetTranslation("Assign Loads", "Ribbon")
        ' The Name has no space, but the caption does.
        p.Name = "AssignLoads"
        p.ButtonMoreVisible = False
        p.Image = My.Resources.miAssignLoad32

        CategoryText = xForm.GetTranslation("Joints", "Ribbon")
        CategoryName = "Joints"
        ' All four drop-downs in this panel use two-letter keys starting with N: NJ, NF, NA and
        ' NM.
        Category = "NJ"
        CategoryTooltipTitle = xForm.GetTranslation("Points", "Ribbon")
        CategoryTooltip = xForm.GetTranslation("Click this button to assign loads to selected point objects.", "Ribbon")
        CategoryImage = My.Resources.miAssignLoadJoints32
        ' Four slots, with one flag entry at 3.
        MaxItems = 4

        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        ' Forces and Displacements at 1 and 2 take F and D, and Vehicle Response Components
        ' follows alone after the flag at 3.
        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("Forces", "Ribbon")
        ItemName(1) = "PointForces"
        ItemShortcut(1) = "F"
        ItemTooltip(1) = xForm.GetTranslation("Assign forces to selected point objects.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = False
        ItemText(2) = xForm.GetTranslation("Displacements", "Ribbon")
        ItemName(2) = "PointDisplacements"
        ItemShortcut(2) = "D"
        ItemTooltip(2) = xForm.GetTranslation("Assign ground displacements to selected point objects with restraints or springs.", "Ribbon")
        ItemImage(2) = b

        Flag(3) = True

        ' Vehicle Response Components is the last entry, with letter V, in every load menu and
        ' load submenu of this panel except the More drop-down.
        Flag(4) = False
        ItemText(4) = xForm.GetTranslation("Vehicle Response Components", "Ribbon")
        ItemName(4) = "PointVehicleResponseComponents"
        ItemShortcut(4) = "V"
        ItemTooltip(4) = xForm.GetTranslation("Assign vehicle response components to selected point objects.", "Ribbon")
        ItemImage(4) = b

        Call AddGeneralDropDownButton( _
            p, _
            CategoryText, _
            CategoryName, _
            Category, _
            CategoryTooltipTitle, _
            CategoryTooltip, _
            CategoryImage, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage, _
            False _
            )

        CategoryText = xForm.GetTranslation("Frames", "Ribbon")
        CategoryName = "Frames"
        Category = "NF"
        CategoryTooltipTitle = xForm.GetTranslation("Frames", "Ribbon")
        CategoryTooltip = xForm.GetTranslation("Click this button to assign loads to selected frame objects.", "Ribbon")
        CategoryImage = My.Resources.miAssignLoadFrames32
        ' 16 slots: flags at 2, 5, 7, 10, 12 and 15 leave 10 entries with captions.
        MaxItems = 16

        ' 16 slots and six flags leave ten entries in groups of 1, 2, 1, 2, 1, 2 and 1.
        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("Gravity", "Ribbon")
        ' The ItemNames here end in "Load" or name a parameter set, which keeps them apart from
        ' the Frame names in the Assign panel.
        ItemName(1) = "FrameGravityLoad"
        ItemShortcut(1) = "G"
        ItemTooltip(1) = xForm.GetTranslation("Assign gravity loads to selected frame objects.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = True

        Flag(3) = False
        ItemText(3) = xForm.GetTranslation("Point", "Ribbon")
        ItemName(3) = "FramePointLoad"
        ItemShortcut(3) = "P"
        ItemTooltip(3) = xForm.GetTranslation("Assign point loads to selected frame objects.", "Ribbon")
        ItemImage(3) = b

        Flag(4) = False
        ItemText(4) = xForm.GetTranslation("Distributed", "Ribbon")
        ItemName(4) = "FrameDistributedLoad"
        ItemShortcut(4) = "D"
        ItemTooltip(4) = xForm.GetTranslation("Assign distributed loads to selected frame objects.", "Ribbon")
        ItemImage(4) = b

        Flag(5) = True

        Flag(6) = False
        ItemText(6) = xForm.GetTranslation("Temperature", "Ribbon")
        ItemName(6) = "FrameTemperatureLoad"
        ItemShortcut(6) = "T"
        ItemTooltip(6) = xForm.GetTranslation("Assign temperature loads to selected frame objects.", "Ribbon")
        ItemImage(6) = b

        Flag(7) = True

        Flag(8) = False
        ItemText(8) = xForm.GetTranslation("Strain", "Ribbon")
        ItemName(8) = "FrameStrainLoad"
        ItemShortcut(8) = "S"
        ItemTooltip(8) = xForm.GetTranslation("Assign strain loads to selected frame objects.", "Ribbon")
        ItemImage(8) = b

        ' Deformation takes M, as it does in the cable and tendon load submenus, because D is
        ' already Distributed's letter in this menu.
        Flag(9) = False
        ItemText(9) = xForm.GetTranslation("Deformation", "Ribbon")
        ItemName(9) = "FrameDeformationLoad"
        ItemShortcut(9) = "M"
        ItemTooltip(9) = xForm.GetTranslation("Assign deformation loads to selected frame objects.", "Ribbon")
        ItemImage(9) = b

        Flag(10) = True

        ' Target Force takes F here, and the cable and tendon load submenus use F for it too.
        Flag(11) = False
        ItemText(11) = xForm.GetTranslation("Target Force", "Ribbon")
        ItemName(11) = "FrameTargetForceLoad"
        ItemShortcut(11) = "F"
        ItemTooltip(11) = xForm.GetTranslation("Assign target force loads to selected frame objects.", "Ribbon")
        ItemImage(11) = b

        Flag(12) = True

        Flag(13) = False
        ItemText(13) = xForm.GetTranslation("Auto Wave Loading Parameters", "Ribbon")
        ItemName(13) = "FrameAutoWaveLoadingParameters"
        ItemShortcut(13) = "A"
        ItemTooltip(13) = xForm.GetTranslation("Assign auto wave loading parameters to selected frame objects.", "Ribbon")
        ItemImage(13) = b

        Flag(14) = False
        ItemText(14) = xForm.GetTranslation("Open Structure Wind Parameters", "Ribbon")
        ItemName(14) = "FrameOpenStructureWindParameters"
        ItemShortcut(14) = "W"
        ItemTooltip(14) = xForm.GetTranslation("Assign open structure wind parameters to selected frame objects.", "Ribbon")
        ItemImage(14) = b

        Flag(15) = True

        Flag(16) = False
        ItemText(16) = xForm.GetTranslation("Vehicle Response Components", "Ribbon")
        ItemName(16) = "FrameVehicleResponseComponents"
        ItemShortcut(16) = "V"
        ItemTooltip(16) = xForm.GetTranslation("Assign vehicle response components to selected frame objects.", "Ribbon")
        ItemImage(16) = b

        Call AddGeneralDropDownButton( _
            p, _
            CategoryText, _
            CategoryName, _
            Category, _
            CategoryTooltipTitle, _
            CategoryTooltip, _
            CategoryImage, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage, _
            False _
            )

        CategoryText = xForm.GetTranslation("Areas", "Ribbon")
        CategoryName = "Areas"
        Category = "NA"
        CategoryTooltipTitle = xForm.GetTranslation("Areas", "Ribbon")
        CategoryTooltip = xForm.GetTranslation("Click this button to assign loads to selected area objects.", "Ribbon")
        CategoryImage = My.Resources.miAssignLoadAreas32
        ' 17 slots: flags at 2, 5, 8, 10, 12, 14 and 16 leave 10 entries with captions.
        MaxItems = 17

        ' 17 slots and seven flags leave ten entries in groups of 1, 2, 2, 1, 1, 1, 1 and 1.
        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        Flag(1) = False
        ' The parenthesised suffixes in these captions are part of the string that goes to
        ' GetTranslation.
        ItemText(1) = xForm.GetTranslation("Gravity (All)", "Ribbon")
        ItemName(1) = "AreaGravityLoad"
        ItemShortcut(1) = "G"
        ItemTooltip(1) = xForm.GetTranslation("Assign gravity loads to selected area objects.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = True

        Flag(3) = False
        ItemText(3) = xForm.GetTranslation("Uniform (Shell)", "Ribbon")
        ItemName(3) = "AreaUniformLoad"
        ItemShortcut(3) = "U"
        ItemTooltip(3) = xForm.GetTranslation("Assign uniform loads to selected area objects.", "Ribbon")
        ItemImage(3) = b

        ' Uniform To Frame takes F because U is Uniform's letter at index 3.
        Flag(4) = False
        ItemText(4) = xForm.GetTranslation("Uniform To Frame (Shell)", "Ribbon")
        ItemName(4) = "AreaUniformToFrameLoad"
        ItemShortcut(4) = "F"
        ItemTooltip(4) = xForm.GetTranslation("Assign uniform-to-frame loads to selected area objects.", "Ribbon")
        ItemImage(4) = b

        Flag(5) = True

        Flag(6) = False
        ItemText(6) = xForm.GetTranslation("Surface Pressure (All)", "Ribbon")
        ItemName(6) = "AreaSurfacePressureLoad"
        ItemShortcut(6) = "R"
        ItemTooltip(6) = xForm.GetTranslation("Assign surface pressure loads to selected area objects.", "Ribbon")
        ItemImage(6) = b

        ' Pore Pressure takes P and Surface Pressure at 6 takes R. The solid load submenu gives
        ' the same two entries the same letters.
        Flag(7) = False
        ItemText(7) = xForm.GetTranslation("Pore Pressure (Plane, Asolid)", "Ribbon")
        ItemName(7) = "AreaPorePressureLoad"
        ItemShortcut(7) = "P"
        ItemTooltip(7) = xForm.GetTranslation("Assign pore pressure loads to selected area objects.", "Ribbon")
        ItemImage(7) = b

        Flag(8) = True

        Flag(9) = False
        ItemText(9) = xForm.GetTranslation("Temperature (All)", "Ribbon")
        ItemName(9) = "AreaTemperatureLoad"
        ItemShortcut(9) = "T"
        ItemTooltip(9) = xForm.GetTranslation("Assign temperature loads to selected area objects.", "Ribbon")
        ItemImage(9) = b

        Flag(10) = True

        Flag(11) = False
        ItemText(11) = xForm.GetTranslation("Strain (All)", "Ribbon")
        ItemName(11) = "AreaStrainLoad"
        ItemShortcut(11) = "S"
        ItemTooltip(11) = xForm.GetTranslation("Assign strain loads to selected area objects.", "Ribbon")
        ItemImage(11) = b

        Flag(12) = True

        Flag(13) = False
        ItemText(13) = xForm.GetTranslation("Rotate (Asolid)", "Ribbon")
        ItemName(13) = "AreaRotateLoad"
        ItemShortcut(13) = "R"
        ItemTooltip(13) = xForm.GetTranslation("Assign rotate loads to selected area objects.", "Ribbon")
        ItemImage(13) = b

        Flag(14) = True

        Flag(15) = False
        ItemText(15) = xForm.GetTranslation("Wind Pressure Coefficients (All)", "Ribbon")
        ItemName(15) = "AreaWindPressureCoefficients"
        ItemShortcut(15) = "W"
        ItemTooltip(15) = xForm.GetTranslation("Assign wind pressure coefficients to selected area objects.", "Ribbon")
        ItemImage(15) = b

        Flag(16) = True

        Flag(17) = False
        ItemText(17) = xForm.GetTranslation("Vehicle Response Components (All)", "Ribbon")
        ItemName(17) = "AreaVehicleResponseComponents"
        ItemShortcut(17) = "V"
        ItemTooltip(17) = xForm.GetTranslation("Assign vehicle response components to selected area objects.", "Ribbon")
        ItemImage(17) = b

        Call AddGeneralDropDownButton( _
            p, _
            CategoryText, _
            CategoryName, _
            Category, _
            CategoryTooltipTitle, _
            CategoryTooltip, _
            CategoryImage, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage, _
            False _
            )

        CategoryText = xForm.GetTranslation("More", "Ribbon")
        CategoryName = "More"
        Category = "NM"
        CategoryTooltipTitle = xForm.GetTranslation("More", "Ribbon")
        CategoryTooltip = xForm.GetTranslation("Click this button for more load assignment options.", "Ribbon")
        CategoryImage = My.Resources.miAssignLoad32
        ' Four slots and no flag entries. Each of the four ItemNames is repeated as PanelName by
        ' one of the submenus that follow.
        MaxItems = 4

        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        ' These four entries follow the first four of the Assign panel's More drop-down — cable,
        ' tendon, solid and link — with the same letters C, T, S and L.
        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("Cable Loads", "Ribbon")
        ItemName(1) = "CableLoads"
        ItemShortcut(1) = "C"
        ItemTooltip(1) = xForm.GetTranslation("Click this button for load assignment options for cable objects.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = False
        ItemText(2) = xForm.GetTranslation("Tendon Loads", "Ribbon")
        ItemName(2) = "TendonLoads"
        ItemShortcut(2) = "T"
        ItemTooltip(2) = xForm.GetTranslation("Click this button for load assignment options for tendon objects.", "Ribbon")
        ItemImage(2) = b

        Flag(3) = False
        ItemText(3) = xForm.GetTranslation("Solid Loads", "Ribbon")
        ItemName(3) = "SolidLoads"
        ItemShortcut(3) = "S"
        ItemTooltip(3) = xForm.GetTranslation("Click this button for load assignment options for solid objects.", "Ribbon")
        ItemImage(3) = b

        Flag(4) = False
        ItemText(4) = xForm.GetTranslation("Link/Support Loads", "Ribbon")
        ItemName(4) = "LinkLoads"
        ItemShortcut(4) = "L"
        ItemTooltip(4) = xForm.GetTranslation("Click this button for load assignment options for link objects.", "Ribbon")
        ItemImage(4) = b

        ' Added before the four load submenus that refer to its entries.
        Call AddGeneralDropDownButton( _
            p, _
            CategoryText, _
            CategoryName, _
            Category, _
            CategoryTooltipTitle, _
            CategoryTooltip, _
            CategoryImage, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage, _
            False _
            )

        ' ParentTabName "More" is the CategoryName of the drop-down just added. PanelName matches
        ' ItemName(1).
        ParentTabName = "More"
        PanelName = "CableLoads"
        ' Twelve slots, with flag entries at 2, 4, 6, 9 and 11.
        MaxItems = 12

        ' Twelve slots and five flags leave seven entries in groups of 1, 1, 1, 2, 1 and 1.
        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("Gravity", "Ribbon")
        ItemName(1) = "CableGravityLoad"
        ItemShortcut(1) = "G"
        ItemTooltip(1) = xForm.GetTranslation("Assign gravity load to selected cable objects.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = True

        Flag(3) = False
        ItemText(3) = xForm.GetTranslation("Distributed", "Ribbon")
        ItemName(3) = "CableDistributedLoad"
        ItemShortcut(3) = "D"
        ItemTooltip(3) = xForm.GetTranslation("Assign distributed load to selected cable objects.", "Ribbon")
        ItemImage(3) = b

        Flag(4) = True

        Flag(5) = False
        ItemText(5) = xForm.GetTranslation("Temperature", "Ribbon")
        ItemName(5) = "CableTemperatureLoad"
        ItemShortcut(5) = "T"
        ItemTooltip(5) = xForm.GetTranslation("Assign temperature load to selected cable objects.", "Ribbon")
        ItemImage(5) = b

        Flag(6) = True

        Flag(7) = False
        ItemText(7) = xForm.GetTranslation("Strain", "Ribbon")
        ItemName(7) = "CableStrainLoad"
        ItemShortcut(7) = "S"
        ItemTooltip(7) = xForm.GetTranslation("Assign strain load to selected cable objects.", "Ribbon")
        ItemImage(7) = b

        ' Strain and Deformation share a group at 7 and 8, the same pairing the Assign Loads
        ' Frames menu has at 8 and 9.
        Flag(8) = False
        ItemText(8) = xForm.GetTranslation("Deformation", "Ribbon")
        ItemName(8) = "CableDeformationLoad"
        ItemShortcut(8) = "M"
        ItemTooltip(8) = xForm.GetTranslation("Assign deformation load to selected cable objects.", "Ribbon")
        ItemImage(8) = b

        Flag(9) = True

        Flag(10) = False
        ItemText(10) = xForm.GetTranslation("Target Force", "Ribbon")
        ItemName(10) = "CableTargetForceLoad"
        ItemShortcut(10) = "F"
        ItemTooltip(10) = xForm.GetTranslation("Assign target force load to selected cable objects.", "Ribbon")
        ItemImage(10) = b

        Flag(11) = True

        Flag(12) = False
        ItemText(12) = xForm.GetTranslation("Vehicle Response Components", "Ribbon")
        ItemName(12) = "CableVehicleResponseComponents"
        ItemShortcut(12) = "V"
        ItemTooltip(12) = xForm.GetTranslation("Assign vehicle response components to selected cable objects.", "Ribbon")
        ItemImage(12) = b

        Call AddSubMenu( _
            p, _
            ParentTabName, _
            PanelName, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage _
            )

        ' Pairs with ItemName(2), "TendonLoads".
        ParentTabName = "More"
        PanelName = "TendonLoads"
        ' Same slot layout as the cable load submenu: twelve slots with flags at 2, 4, 6, 9 and
        ' 11.
        MaxItems = 12

        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("Gravity", "Ribbon")
        ItemName(1) = "TendonGravityLoad"
        ItemShortcut(1) = "G"
        ItemTooltip(1) = xForm.GetTranslation("Assign gravity load to selected tendon objects.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = True

        ' Index 3 differs from the cable submenu: it holds Tendon Force/Stress instead of a
        ' distributed load, but keeps the letter D that Distributed has there.
        Flag(3) = False
        ItemText(3) = xForm.GetTranslation("Tendon Force/Stress", "Ribbon")
        ItemName(3) = "TendonForceStress"
        ItemShortcut(3) = "D"
        ItemTooltip(3) = xForm.GetTranslation("Assign an axial force or stress to selected tendon objects.", "Ribbon")
        ItemImage(3) = b

        Flag(4) = True

        Flag(5) = False
        ItemText(5) = xForm.GetTranslation("Temperature", "Ribbon")
        ItemName(5) = "TendonTemperatureLoad"
        ItemShortcut(5) = "T"
        ItemTooltip(5) = xForm.GetTranslation("Assign temperature load to selected tendon objects.", "Ribbon")
        ItemImage(5) = b

        Flag(6) = True

        Flag(7) = False
        ItemText(7) = xForm.GetTranslation("Strain", "Ribbon")
        ItemName(7) = "TendonStrainLoad"
        ItemShortcut(7) = "S"
        ItemTooltip(7) = xForm.GetTranslation("Assign strain load to selected tendon objects.", "Ribbon")
        ItemImage(7) = b

        Flag(8) = False
        ItemText(8) = xForm.GetTranslation("Deformation", "Ribbon")
        ItemName(8) = "TendonDeformationLoad"
        ItemShortcut(8) = "M"
        ItemTooltip(8) = xForm.GetTranslation("Assign deformation load to selected tendon objects.", "Ribbon")
        ItemImage(8) = b

        Flag(9) = True

        Flag(10) = False
        ItemText(10) = xForm.GetTranslation("Target Force", "Ribbon")
        ItemName(10) = "TendonTargetForceLoad"
        ItemShortcut(10) = "F"
        ItemTooltip(10) = xForm.GetTranslation("Assign target force load to selected tendon objects.", "Ribbon")
        ItemImage(10) = b

        Flag(11) = True

        Flag(12) = False
        ItemText(12) = xForm.GetTranslation("Vehicle Response Components", "Ribbon")
        ItemName(12) = "TendonVehicleResponseComponents"
        ItemShortcut(12) = "V"
        ItemTooltip(12) = xForm.GetTranslation("Assign vehicle response components to selected tendon objects.", "Ribbon")
        ItemImage(12) = b

        Call AddSubMenu( _
            p, _
            ParentTabName, _
            PanelName, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage _
            )

        ' Pairs with ItemName(3), "SolidLoads".
        ParentTabName = "More"
        PanelName = "SolidLoads"
        ' Ten slots, with flag entries at 2, 5, 7 and 9.
        MaxItems = 10

        ' Ten slots and four flags leave six entries in groups of 1, 2, 1, 1 and 1.
        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("Gravity", "Ribbon")
        ItemName(1) = "SolidGravityLoad"
        ItemShortcut(1) = "G"
        ItemTooltip(1) = xForm.GetTranslation("Assign gravity load to selected solid objects.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = True

        Flag(3) = False
        ItemText(3) = xForm.GetTranslation("Surface Pressure", "Ribbon")
        ItemName(3) = "SolidSurfacePressureLoad"
        ItemShortcut(3) = "R"
        ItemTooltip(3) = xForm.GetTranslation("Assign surface pressure load to selected solid objects.", "Ribbon")
        ItemImage(3) = b

        Flag(4) = False
        ItemText(4) = xForm.GetTranslation("Pore Pressure", "Ribbon")
        ItemName(4) = "SolidPorePressureLoad"
        ItemShortcut(4) = "P"
        ItemTooltip(4) = xForm.GetTranslation("Assign pore pressure load to selected solid objects.", "Ribbon")
        ItemImage(4) = b

        Flag(5) = True

        Flag(6) = False
        ItemText(6) = xForm.GetTranslation("Temperature", "Ribbon")
        ItemName(6) = "SolidTemperatureLoad"
        ItemShortcut(6) = "T"
        ItemTooltip(6) = xForm.GetTranslation("Assign temperature load to selected solid objects.", "Ribbon")
        ItemImage(6) = b

        Flag(7) = True

        ' The solid load submenu has no deformation or target force entries, unlike the cable and
        ' tendon submenus.
        Flag(8) = False
        ItemText(8) = xForm.GetTranslation("Strain", "Ribbon")
        ItemName(8) = "SolidStrainLoad"
        ItemShortcut(8) = "S"
        ItemTooltip(8) = xForm.GetTranslation("Assign strain load to selected solid objects.", "Ribbon")
        ItemImage(8) = b

        Flag(9) = True

        Flag(10) = False
        ItemText(10) = xForm.GetTranslation("Vehicle Response Components", "Ribbon")
        ItemName(10) = "SolidVehicleResponseComponents"
        ItemShortcut(10) = "V"
        ItemTooltip(10) = xForm.GetTranslation("Assign vehicle response components to selected solid objects.", "Ribbon")
        ItemImage(10) = b

        Call AddSubMenu( _
            p, _
            ParentTabName, _
            PanelName, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage _
            )

        ' Pairs with ItemName(4), "LinkLoads".
        ParentTabName = "More"
        PanelName = "LinkLoads"
        ' Three slots: Gravity, a flag entry, then Vehicle Response Components.
        MaxItems = 3

        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        ' Gravity and Vehicle Response Components use G and V, the same letters as in every other
        ' load menu that has them.
        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("Gravity", "Ribbon")
        ItemName(1) = "LinkGravityLoad"
        ItemShortcut(1) = "G"
        ItemTooltip(1) = xForm.GetTranslation("Assign gravity load to selected link objects.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = True

        Flag(3) = False
        ItemText(3) = xForm.GetTranslation("Vehicle Response Components", "Ribbon")
        ItemName(3) = "LinkVehicleResponseComponents"
        ItemShortcut(3) = "V"
        ItemTooltip(3) = xForm.GetTranslation("Assign vehicle response components to selected link objects.", "Ribbon")
        ItemImage(3) = b

        ' This is the fourth AddSubMenu call of the panel. All four share ParentTabName More and
        ' this panel's p.
        Call AddSubMenu( _
            p, _
            ParentTabName, _
            PanelName, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage _
            )

        ' The Assign Loads panel is added with four drop-downs and four submenus.
        tab.Panels.Add(p)
        '***********************************
        '*** End Assign Loads Ribbon Panel ***
        '***********************************

        '**********************************
        '*** Begin Analyze Ribbon Panel ***
        '**********************************
        p = New RibbonPanel
        p.Text = xForm.GetTranslation("Analyze", "Ribbon")
        p.Name = "Analyze"
        p.ButtonMoreVisible = False
        p.Image = My.Resources.miAnalyze32
        CategoryText = xForm.GetTranslation("Analyze", "Ribbon")
        ' Analyze is both the panel Name and the CategoryName of its only drop-down, as Define is
        ' on its own panel.
        CategoryName = "Analyze"
        ' Key Z.
        Category = "Z"
        CategoryTooltipTitle = xForm.GetTranslation("Analyze", "Ribbon")
        CategoryTooltip = xForm.GetTranslation("Click this button for analysis options.", "Ribbon")
        CategoryImage = My.Resources.miAnalyze32
        ' Three slots, with a flag entry at 2.
        MaxItems = 3

        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("Create Analysis Model", "Ribbon")
        ItemName(1) = "CreateAnalysisModel"
        ItemShortcut(1) = "C"
        ItemTooltip(1) = xForm.GetTranslation("Create the analysis model without running it.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = True

        Flag(3) = False
        ' VB.Chr maps the code through the system ANSI code page, so the appended character
        ' depends on that code page. GetTranslation receives the whole concatenated string as its
        ' first argument, not just the text in quotes.
        ItemText(3) = xForm.GetTranslation("Model-Alive" & VB.Chr(153), "Ribbon")
        ' The ItemName drops the hyphen and the appended character of the caption, leaving letters
        ' only.
        ItemName(3) = "ModelAlive"
        ItemShortcut(3) = "M"
        ItemTooltip(3) = xForm.GetTranslation("Toggle to automatically update analysis when changes are made.", "Ribbon")
        ItemImage(3) = b

        Call AddGeneralDropDownButton( _
            p, _
            CategoryText, _
            CategoryName, _
            Category, _
            CategoryTooltipTitle, _
            CategoryTooltip, _
            CategoryImage, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage, _
            False _
            )

        tab.Panels.Add(p)
        '********************************
        '*** End Analyze Ribbon Panel ***
        '********************************

        '**************************************
        '*** Begin Frame Design Ribbon Panel ***
        '**************************************
        p = New RibbonPanel
        p.Text = xForm.GetTranslation("Frame Design", "Ribbon")
        ' The Name has no space, while the caption "Frame Design" does.
        p.Name = "FrameDesign"
        p.ButtonMoreVisible = False
        p.Image = My.Resources.miFrameDesign32
        ' Steel and Concrete are parallel drop-downs. Where their captions match, they use the
        ' same letters: P, O, B, C, N, I, S, L, V, M, T and E.
        CategoryText = xForm.GetTranslation("Steel", "Ribbon")
        CategoryName = "Steel"
        ' Key S, for the Steel drop-down.
        Category = "S"
        CategoryTooltipTitle = xForm.GetTranslation("Steel", "Ribbon")
        CategoryTooltip = xForm.GetTranslation("Click this button to select steel frame design options.", "Ribbon")
        CategoryImage = My.Resources.miFrameDesignSteel32
        ' 23 slots: flags at 3, 6, 9, 12, 14, 18 and 21 leave 16 entries with captions.
        MaxItems = 23

        ' 23 slots and seven flags leave 16 entries in groups of 2, 2, 2, 2, 1, 3, 2 and 2.
        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("View/Revise Preferences", "Ribbon")
        ' Every ItemName in this menu starts with "Steel", so the names differ from the Concrete
        ' menu even where the captions are the same.
        ItemName(1) = "SteelViewRevisePreferences"
        ItemShortcut(1) = "P"
        ItemTooltip(1) = xForm.GetTranslation("View/revise steel frame design preferences.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = False
        ItemText(2) = xForm.GetTranslation("View/Revise Overwrites", "Ribbon")
        ItemName(2) = "SteelViewReviseOverwrites"
        ItemShortcut(2) = "O"
        ItemTooltip(2) = xForm.GetTranslation("View/revise steel frame design overwrites.", "Ribbon")
        ItemImage(2) = b

        Flag(3) = True

        ' Select Design Groups has no Concrete counterpart; the Concrete menu keeps only Select
        ' Design Combos.
        Flag(4) = False
        ItemText(4) = xForm.GetTranslation("Select Design Groups", "Ribbon")
        ItemName(4) = "SteelSelectDesignGroups"
        ItemShortcut(4) = "G"
        ItemTooltip(4) = xForm.GetTranslation("Select steel frame design groups.", "Ribbon")
        ItemImage(4) = b

        Flag(5) = False
        ItemText(5) = xForm.GetTranslation("Select Design Combos", "Ribbon")
        ItemName(5) = "SteelSelectDesignCombos"
        ItemShortcut(5) = "B"
        ItemTooltip(5) = xForm.GetTranslation("Select steel frame design load combinations.", "Ribbon")
        ItemImage(5) = b

        Flag(6) = True

        ' The target entries at 7 and 8, Select Design Groups at 4 and Make Auto Select Section
        ' Null at 15 have no Concrete counterpart. Together with the flag at 6 they account for
        ' the 5 slots that Steel has beyond Concrete's 18.
        Flag(7) = False
        ItemText(7) = xForm.GetTranslation("Set Displacement Targets", "Ribbon")
        ItemName(7) = "SteelSetDisplacementTargets"
        ItemShortcut(7) = "D"
        ItemTooltip(7) = xForm.GetTranslation("Set steel frame design displacement targets.", "Ribbon")
        ItemImage(7) = b

        Flag(8) = False
        ItemText(8) = xForm.GetTranslation("Set Time Period Targets", "Ribbon")
        ItemName(8) = "SteelSetTimePeriodTargets"
        ItemShortcut(8) = "R"
        ItemTooltip(8) = xForm.GetTranslation("Set steel frame design time period targets.", "Ribbon")
        ItemImage(8) = b

        Flag(9) = True

        Flag(10) = False
        ItemText(10) = xForm.GetTranslation("Start Design/Check of Structure", "Ribbon")
        ItemName(10) = "SteelStartDesignCheckOfStructure"
        ItemShortcut(10) = "C"
        ItemTooltip(10) = xForm.GetTranslation("Start steel frame design/check.", "Ribbon")
        ItemImage(10) = b

        Flag(11) = False
        ItemText(11) = xForm.GetTranslation("Interactive Steel Frame Design", "Ribbon")
        ItemName(11) = "SteelInteractiveSteelFrameDesign"
        ItemShortcut(11) = "N"
        ItemTooltip(11) = xForm.GetTranslation("Enter steel frame interactive design mode.  In this mode right-click on a steel frame element to interactively design it.", "Ribbon")
        ItemImage(11) = b

        Flag(12) = True

        Flag(13) = False
        ItemText(13) = xForm.GetTranslation("Display Design Information", "Ribbon")
        ItemName(13) = "SteelDisplayDesignInformation"
        ItemShortcut(13) = "I"
        ItemTooltip(13) = xForm.GetTranslation("Display steel frame design information.", "Ribbon")
        ItemImage(13) = b

        Flag(14) = True

        Flag(15) = False
        ItemText(15) = xForm.GetTranslation("Make Auto Select Section Null", "Ribbon")
        ItemName(15) = "SteelMakeAutoSelectSectionNull"
        ItemShortcut(15) = "A"
        ItemTooltip(15) = xForm.GetTranslation("Make selected steel frame design auto select sections null.", "Ribbon")
        ItemImage(15) = b

        Flag(16) = False
        ItemText(16) = xForm.GetTranslation("Change Design Section", "Ribbon")
        ItemName(16) = "SteelChangeDesignSection"
        ItemShortcut(16) = "S"
        ItemTooltip(16) = xForm.GetTranslation("Change design section of selected steel frame objects.", "Ribbon")
        ItemImage(16) = b

        Flag(17) = False
        ItemText(17) = xForm.GetTranslation("Reset Design Section to Last Analysis", "Ribbon")
        ItemName(17) = "SteelResetDesignSectionToLastAnalysis"
        ItemShortcut(17) = "L"
        ItemTooltip(17) = xForm.GetTranslation("Reset design section of selected steel frame objects to the last analysis section for those objects.", "Ribbon")
        ItemImage(17) = b

        Flag(18) = True

        Flag(19) = False
        ItemText(19) = xForm.GetTranslation("Verify Analysis vs Design Section", "Ribbon")
        ItemName(19) = "SteelVerifyAnalysisVsDesignSection"
        ItemShortcut(19) = "V"
        ItemTooltip(19) = xForm.GetTranslation("Verify that analysis and design sections are the same for steel frame objects.", "Ribbon")
        ItemImage(19) = b

        Flag(20) = False
        ItemText(20) = xForm.GetTranslation("Verify All Members Passed", "Ribbon")
        ItemName(20) = "SteelVerifyAllMembersPassed"
        ItemShortcut(20) = "M"
        ItemTooltip(20) = xForm.GetTranslation("Verify that all steel frame objects passed the design check.", "Ribbon")
        ItemImage(20) = b

        Flag(21) = True

        Flag(22) = False
        ItemText(22) = xForm.GetTranslation("Reset All Steel Overwrites", "Ribbon")
        ItemName(22) = "SteelResetAllSteelOverwrites"
        ItemShortcut(22) = "T"
        ItemTooltip(22) = xForm.GetTranslation("Reset steel design overwrites for all steel frame objects.", "Ribbon")
        ItemImage(22) = b

        Flag(23) = False
        ItemText(23) = xForm.GetTranslation("Delete Steel Design Results", "Ribbon")
        ItemName(23) = "SteelDeleteSteelDesignResults"
        ItemShortcut(23) = "E"
        ItemTooltip(23) = xForm.GetTranslation("Delete design results for all steel frame objects.", "Ribbon")
        ItemImage(23) = b

        Call AddGeneralDropDownButton( _
            p, _
            CategoryText, _
            CategoryName, _
            Category, _
            CategoryTooltipTitle, _
            CategoryTooltip, _
            CategoryImage, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage, _
            False _
            )

        CategoryText = xForm.GetTranslation("Concrete", "Ribbon")
        CategoryName = "Concrete"
        ' Key C.
        Category = "C"
        CategoryTooltipTitle = xForm.GetTranslation("Concrete", "Ribbon")
        CategoryTooltip = xForm.GetTranslation("Click this button to select concrete frame design options.", "Ribbon")
        CategoryImage = My.Resources.miFrameDesignConcrete32
        ' 18 slots: flags at 3, 5, 8, 10, 13 and 16 leave 12 entries with captions.
        MaxItems = 18

        ' 18 slots and six flags leave 12 entries in groups of 2, 1, 2, 1, 2, 2 and 2.
        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("View/Revise Preferences", "Ribbon")
        ' Every ItemName in this menu starts with "Concrete".
        ItemName(1) = "ConcreteViewRevisePreferences"
        ItemShortcut(1) = "P"
        ItemTooltip(1) = xForm.GetTranslation("View/revise concrete frame design preferences.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = False
        ItemText(2) = xForm.GetTranslation("View/Revise Overwrites", "Ribbon")
        ItemName(2) = "ConcreteViewReviseOverwrites"
        ItemShortcut(2) = "O"
        ItemTooltip(2) = xForm.GetTranslation("View/revise concrete frame design overwrites.", "Ribbon")
        ItemImage(2) = b

        Flag(3) = True

        Flag(4) = False
        ItemText(4) = xForm.GetTranslation("Select Design Combos", "Ribbon")
        ItemName(4) = "ConcreteSelectDesignCombos"
        ItemShortcut(4) = "B"
        ItemTooltip(4) = xForm.GetTranslation("Select concrete frame design load combinations.", "Ribbon")
        ItemImage(4) = b

        Flag(5) = True

        Flag(6) = False
        ItemText(6) = xForm.GetTranslation("Start Design/Check of Structure", "Ribbon")
        ItemName(6) = "ConcreteStartDesignCheckOfStructure"
        ItemShortcut(6) = "C"
        ItemTooltip(6) = xForm.GetTranslation("Start concrete frame design/check.", "Ribbon")
        ItemImage(6) = b

        Flag(7) = False
        ItemText(7) = xForm.GetTranslation("Interactive Concrete Frame Design", "Ribbon")
        ItemName(7) = "ConcreteInteractiveSteelFrameDesign"
        ItemShortcut(7) = "N"
        ItemTooltip(7) = xForm.GetTranslation("Enter concrete frame interactive design mode.  In this mode right-click on a concrete frame element to interactively design it.", "Ribbon")
        ItemImage(7) = b

        Flag(8) = True

        Flag(9) = False
        ItemText(9) = xForm.GetTranslation("Display Design Information", "Ribbon")
        ItemName(9) = "ConcreteDisplayDesignInformation"
        ItemShortcut(9) = "I"
        ItemTooltip(9) = xForm.GetTranslation("Display concrete frame design information.", "Ribbon")
        ItemImage(9) = b

        Flag(10) = True

        Flag(11) = False
        ItemText(11) = xForm.GetTranslation("Change Design Section", "Ribbon")
        ItemName(11) = "ConcreteChangeDesignSection"
        ItemShortcut(11) = "S"
        ItemTooltip(11) = xForm.GetTranslation("Change design section of selected concrete frame objects.", "Ribbon")
        ItemImage(11) = b

        Flag(12) = False
        ItemText(12) = xForm.GetTranslation("Reset Design Section to Last Analysis", "Ribbon")
        ItemName(12) = "ConcreteResetDesignSectionToLastAnalysis"
        ItemShortcut(12) = "L"
        ItemTooltip(12) = xForm.GetTranslation("Reset design section of selected concrete frame objects to the last analysis section for those objects.", "Ribbon")
        ItemImage(12) = b

        Flag(13) = True

        Flag(14) = False
        ItemText(14) = xForm.GetTranslation("Verify Analysis vs Design Section", "Ribbon")
        ItemName(14) = "ConcreteVerifyAnalysisVsDesignSection"
        ItemShortcut(14) = "V"
        ItemTooltip(14) = xForm.GetTranslation("Verify that analysis and design sections are the same for concrete frame objects.", "Ribbon")
        ItemImage(14) = b

        Flag(15) = False
        ItemText(15) = xForm.GetTranslation("Verify All Members Passed", "Ribbon")
        ItemName(15) = "ConcreteVerifyAllMembersPassed"
        ItemShortcut(15) = "M"
        ItemTooltip(15) = xForm.GetTranslation("Verify that all concrete frame objects passed the design check.", "Ribbon")
        ItemImage(15) = b

        Flag(16) = True

        Flag(17) = False
        ItemText(17) = xForm.GetTranslation("Reset All Concrete Overwrites", "Ribbon")
        ItemName(17) = "ConcreteResetAllConcreteOverwrites"
        ItemShortcut(17) = "T"
        ItemTooltip(17) = xForm.GetTranslation("Reset concrete design overwrites for all concrete frame objects.", "Ribbon")
        ItemImage(17) = b

        Flag(18) = False
        ItemText(18) = xForm.GetTranslation("Delete Concrete Design Results", "Ribbon")
        ItemName(18) = "ConcreteDeleteConcreteDesignResults"
        ItemShortcut(18) = "E"
        ItemTooltip(18) = xForm.GetTranslation("Delete design results for all concrete frame objects.", "Ribbon")
        ItemImage(18) = b

        Call AddGeneralDropDownButton( _
            p, _
            CategoryText, _
            CategoryName, _
            Category, _
            CategoryTooltipTitle, _
            CategoryTooltip, _
            CategoryImage, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage, _
            False _
            )

        CategoryText = xForm.GetTranslation("More", "Ribbon")
        CategoryName = "More"
        ' Key E.
        Category = "E"
        CategoryTooltipTitle = xForm.GetTranslation("More", "Ribbon")
        CategoryTooltip = xForm.GetTranslation("Click this button to access more frame design options.", "Ribbon")
        CategoryImage = My.Resources.miFrameDesign32
        ' Two slots, both with captions and no flag entries.
        MaxItems = 2

        ReDim Flag(MaxItems)
        ReDim ItemName(MaxItems)
        ReDim ItemText(MaxItems)
        ReDim ItemShortcut(MaxItems)
        ReDim ItemShortcutKeys(MaxItems)
        ReDim ItemTooltip(MaxItems)
        ReDim ItemImage(MaxItems)

        Flag(1) = False
        ItemText(1) = xForm.GetTranslation("Overwrite Frame Design Procedure", "Ribbon")
        ItemName(1) = "OverwriteFrameDesignProcedure"
        ItemShortcut(1) = "O"
        ItemTooltip(1) = xForm.GetTranslation("Overwrite the frame design procedure for selected line objects.", "Ribbon")
        ItemImage(1) = b

        Flag(2) = False
        ItemText(2) = xForm.GetTranslation("Lateral Bracing", "Ribbon")
        ItemName(2) = "LateralBracing"
        ItemShortcut(2) = "L"
        ItemTooltip(2) = xForm.GetTranslation("Assign lateral bracing to selected straight frame objects.", "Ribbon")
        ItemImage(2) = b

        Call AddGeneralDropDownButton( _
            p, _
            CategoryText, _
            CategoryName, _
            Category, _
            CategoryTooltipTitle, _
            CategoryTooltip, _
            CategoryImage, _
            MaxItems, _
            Flag, _
            ItemText, _
            ItemName, _
            ItemShortcut, _
            ItemShortcutKeys, _
            ItemTooltip, _
            ItemImage, _
            False _
            )

        ' The Frame Design panel holds three drop-downs and no submenus.
        tab.Panels.Add(p)
        '************************************
        '*** End Frame Design Ribbon Panel ***
        '************************************

        '******************************
        '*** Begin Tools Ribbon Panel ***
        '******************************
        p = New RibbonPanel
        p.Text = xForm.GetTranslation("Tools", "Ribbon")
        ' The Tools button below also uses the Name Tools, so the panel and its button share one
        ' name.
        p.Name = "Tools"
        p.ButtonMoreVisible = False
        ' The Tools button below sets Image to the same miTools32 resource.
        p.Image = My.Resources.miTools32

        ' This drop-down is built here rather than through AddGeneralDropDownButton, and its
        ' entries come from LoadTabAdvancedPlugIns instead of the item arrays.
        bb = New RibbonButton
        With bb
            ' MinSizeMode Large keeps this button at large size at least, unlike the compact Draw
            ' buttons.
            .MinSizeMode = RibbonElementSizeMode.Large
            ' Unlike the Draw buttons, this button sets Text and the large Image rather than only
            ' SmallImage and tooltips.
            .Text = xForm.GetTranslation("Tools", "Ribbon")
            .Name = "Tools"
            .AltKey = "T"
            .Image = My.Resources.miTools32
            .ToolTipTitle = xForm.GetTranslation("Tools", "Ribbon")
            .ToolTip = xForm.GetTranslation("Click this button for tools.", "Ribbon")
            ' Style is set to DropDown before the plug-in loader receives the button.
            .Style = RibbonButtonStyle.DropDown
        End With
        ' NumberPlugIns and PlugInText are passed straight through. This function neither reads
        ' nor changes them, and because both are ByRef, any change the loader makes reaches the
        ' caller of LoadTabAdvanced.
        Call LoadTabAdvancedPlugIns(bb, NumberPlugIns, PlugInText)
        ' The button is added to the panel only after the plug-in loader has finished with it.
        p.Items.Add(bb)
        ' Tools is the last panel added, so it ends up at the end of the tab.
        tab.Panels.Add(p)
        '****************************
        '*** End Tools Ribbon Panel ***
        '****************************

        LoadTabAdvanced = True
    End Function

End Class
