' Builds the localized Select drop-down of the main menu strip by appending items to an existing
' top-level entry named "mnuSelect". The entry gets two mirrored submenus, Select and Deselect,
' each with further nested submenus, then a few top-level commands: Select Using Tables, Invert
' Selection, Get Previous Selection and Clear Selection. Each caption is passed through
' xForm.GetTranslation, each item gets a unique Name, and most items are then handed to
' FindEventsByName with the main MDI object. The single function works top-down: it creates each
' parent item, fills its drop-down inside a With block, then moves on. The item order in the code
' is the order the user sees.
Option Strict Off
Option Explicit On

#If CSIBRIDGECALL = 0 Then ' if NOT call from ZenleLixBridge

#If VBC_VER < 15 Then
Imports Microsoft.VisualBasic.Compatibility
#End If
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports ZENLELIXForm
Imports ZENLELIXBlackBoard
Imports ZENLELIXRibbon
Partial Public Class xMdi
    ''' <summary>
    ''' Requires msMain to already hold a ToolStripMenuItem whose Name is "mnuSelect". Every entry
    ''' is appended with DropDown.Items.Add, and nothing is cleared first, so a second call would
    ''' append a second copy of the whole tree. The English literal given to each Add call is also
    ''' the text looked up by GetTranslation. That keeps the two in step: change both together or
    ''' the translation lookup misses.
    ''' </summary>
    Private Shared Function LoadMenuItemSelect(ByVal MdiMe As MainForm, _
                                               ByRef msMain As MenuStrip) _
                                               As Boolean

        Dim Dir As String
        Dir = xApplication.ResourceDirectory

        Dim mnuSelect As ToolStripMenuItem
        ' The string indexer of ToolStripItemCollection matches on the item's Name and returns
        ' Nothing when there is no match, so the next line would throw NullReferenceException.
        ' With Option Strict Off, assigning the returned ToolStripItem to a ToolStripMenuItem
        ' compiles as an implicit narrowing cast. It fails at run time only if the found item is
        ' some other ToolStripItem type.
        mnuSelect = msMain.Items("mnuSelect")
        ' The ampersand marks the keyboard access letter. For example "&Select" shows as Select
        ' with S underlined, and Alt+S opens it unless the translated text moves or drops the
        ' ampersand.
        mnuSelect.Text = xForm.GetTranslation("&Select", "SAPMenus") ' translate the original english text

        ' Scratch reference reused for every item and separator below. It is typed as the base
        ' class because both Add(String) and New ToolStripSeparator fit it. Each new assignment
        ' only changes what this variable points at, not any With block already entered.
        Dim mnuSelectItem As ToolStripItem

        ' Inside this block, a leading dot with no nearer With means mnuSelect, so
        ' ".DropDown.Items" here is the top-level Select drop-down. Nested With blocks further
        ' down override that target until their End With.
        With mnuSelect

            ' &Select 
            mnuSelectItem = .DropDown.Items.Add("&Select") ' _General
            ' Add(String) on a menu item's drop-down creates a ToolStripMenuItem with that text.
            ' The text is then replaced by the translation, so the literal on the Add line only
            ' matters if GetTranslation hands it back unchanged.
            mnuSelectItem.Text = xForm.GetTranslation("&Select", "SAPMenus") ' translate the original english text
            ' Item names in this method are all distinct; the Deselect branch below uses
            ' "miDeselect..." names for its mirrored entries. A lookup by Name therefore finds one
            ' item, not its Select and Deselect twins.
            mnuSelectItem.Name = "miSelectSelect"

            Dim mnuSelectSelectItem As ToolStripMenuItem
            ' The plain ToolStripItem type has no DropDown or ShortcutKeys property, so the item
            ' is copied into a ToolStripMenuItem variable. The With block and shortcut code below
            ' then bind early. The cast succeeds because Add(String) produced a ToolStripMenuItem.
            mnuSelectSelectItem = mnuSelectItem

            ' A With target is evaluated once on entry. The repeated reassignments of
            ' mnuSelectItem inside this block therefore do not move ".DropDown" away from the
            ' Select submenu. Every dotted Add up to the matching End With appends under Select.
            With mnuSelectSelectItem

                ' &Pointer/Window
                mnuSelectItem = .DropDown.Items.Add("&Pointer/Window") ' _FinitePlane
                mnuSelectItem.Text = xForm.GetTranslation("&Pointer/Window", "SAPMenus") ' translate the original english text
                mnuSelectItem.Name = "miPointerWindow"
                ' Every FindEventsByName call in this method passes the new item,
                ' xApplication.MDIMe, True, "MenuItemOn" and "_General". It is called only after
                ' Text and Name are set, and after any shortcut is set, so it sees the item in its
                ' final state.
                FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                ' P&oly
                mnuSelectItem = .DropDown.Items.Add("P&oly") ' _General
                mnuSelectItem.Text = xForm.GetTranslation("P&oly", "SAPMenus") ' translate the original english text
                mnuSelectItem.Name = "miSelectPoly"

                With mnuSelectItem

                    ' Display the shortcut
                    Dim mnuSelectItemPoly As ToolStripMenuItem
                    ' Same typed-copy step as above, here to reach ShortcutKeys. The Keys flags
                    ' are combined with Or, so Keys.O Or Keys.Control Or Keys.Shift gives one
                    ' value meaning Ctrl+Shift+O. ShortcutKeyDisplayString sets the text shown
                    ' beside the caption and overrides the text WinForms would build from the
                    ' keys. Keep the two in step when changing either.
                    mnuSelectItemPoly = mnuSelectItem
                    ' Ctrl + Shift + O
                    mnuSelectItemPoly.ShortcutKeys = Keys.O Or Keys.Control Or Keys.Shift
                    ' Shortcut text
                    mnuSelectItemPoly.ShortcutKeyDisplayString = "Ctrl+Shift+O"

                    ' This With block adds no dotted calls of its own. It only groups the shortcut
                    ' setup and registration for the Poly item, and the same holds for the other
                    ' single-item With blocks below.
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                End With ' mnuSelectItem - P&oly

                ' In&tersecting Poly
                mnuSelectItem = .DropDown.Items.Add("In&tersecting Poly") ' _General
                mnuSelectItem.Text = xForm.GetTranslation("In&tersecting Poly", "SAPMenus") ' translate the original english text
                mnuSelectItem.Name = "miSelectPolyIntersecting"

                With mnuSelectItem

                    ' Display the shortcut
                    Dim mnuSelectItemPolyIntersecting As ToolStripMenuItem
                    ' Ctrl+Shift+P. The nine shortcuts set in this method (Ctrl+Shift+O, P, L and
                    ' Ctrl+G, B, A, K, J, Q) are all distinct. A new shortcut should avoid these
                    ' so two items do not claim one key combination.
                    mnuSelectItemPolyIntersecting = mnuSelectItem
                    ' Ctrl + Shift + P
                    mnuSelectItemPolyIntersecting.ShortcutKeys = Keys.P Or Keys.Control Or Keys.Shift
                    ' Shortcut text
                    mnuSelectItemPolyIntersecting.ShortcutKeyDisplayString = "Ctrl+Shift+P"

                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                End With ' mnuSelectItem - P&olyIntersecting

                ' &Intersecting Line
                mnuSelectItem = .DropDown.Items.Add("&Intersecting Line") ' _General
                mnuSelectItem.Text = xForm.GetTranslation("&Intersecting Line", "SAPMenus") ' translate the original english text
                mnuSelectItem.Name = "miIntersectingLine"
                ' The image comes from the project's resources. Only some Select entries get one;
                ' their Deselect counterparts are created without images.
                mnuSelectItem.Image = My.Resources.msIntersectingLine
                ' ImageTransparentColor makes every pixel of exactly this color in the bitmap draw
                ' as transparent. Magenta acts as the background key color for each menu image
                ' here.
                mnuSelectItem.ImageTransparentColor = Color.Magenta

                With mnuSelectItem

                    ' Display the shortcut
                    Dim mnuSelectItemIntersectingLine As ToolStripMenuItem
                    ' Ctrl+Shift+L. The three Ctrl+Shift shortcuts belong to the Poly,
                    ' Intersecting Poly and Intersecting Line selection modes. The later Ctrl-only
                    ' shortcuts are on Groups, Labels, All and the top-level commands.
                    mnuSelectItemIntersectingLine = mnuSelectItem
                    ' Ctrl + Shift + L
                    mnuSelectItemIntersectingLine.ShortcutKeys = Keys.L Or Keys.Control Or Keys.Shift
                    ' Shortcut text
                    mnuSelectItemIntersectingLine.ShortcutKeyDisplayString = "Ctrl+Shift+L"

                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                End With ' mnuSelectItem - &IntersectingLine

                ' A new separator object is needed each time, because a ToolStripItem can sit in
                ' only one collection. Adding the same instance twice would move it, not copy it.
                mnuSelectItem = New ToolStripSeparator
                ' Disabling the separator keeps it inert. It is added with the Add(ToolStripItem)
                ' overload, unlike the captioned entries, which are created by Add(String).
                mnuSelectItem.Enabled = False
                .DropDown.Items.Add(mnuSelectItem)

                ' &CoordinateSpecification >
                mnuSelectItem = .DropDown.Items.Add("&Coordinate Specification") ' _FinitePlane
                mnuSelectItem.Text = xForm.GetTranslation("&Coordinate Specification", "SAPMenus") ' translate the original english text
                ' This item is the parent of a nested submenu. It still goes through
                ' FindEventsByName like a leaf entry before its children are added.
                mnuSelectItem.Name = "miSelectCoordSpecSubMenu"
                FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                Dim mnuSelectCoordSpecSubMenuItem As ToolStripMenuItem
                ' Typed copy again, so the With block below can use DropDown. The children are
                ' added right after the parent, so the submenu is complete before the next Select
                ' entry is appended.
                mnuSelectCoordSpecSubMenuItem = mnuSelectItem

                ' Here ".DropDown" means the Coordinate Specification submenu until the matching
                ' End With. Afterwards the dot returns to the Select submenu of the enclosing
                ' block.
                With mnuSelectCoordSpecSubMenuItem

                    ' 3D&Box
                    mnuSelectItem = .DropDown.Items.Add("&3D Box") ' _Menus
                    mnuSelectItem.Text = xForm.GetTranslation("&3D Box", "SAPMenus") ' translate the original english text
                    ' Access letters stay unique within this submenu: 3, R, X, Z and Y. For
                    ' example "Click Joint in X&Z Plane" answers to Z, while "Click Joint in &XY
                    ' Plane" answers to X.
                    mnuSelectItem.Name = "mi3DBox"
                    mnuSelectItem.Image = My.Resources.ms3DBox
                    mnuSelectItem.ImageTransparentColor = Color.Magenta
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                    ' SpecifiedCoordinateRange
                    mnuSelectItem = .DropDown.Items.Add("Specified Coordinate &Range...") ' _General
                    mnuSelectItem.Text = xForm.GetTranslation("Specified Coordinate &Range...", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miSelectSpecifiedCoordRange"
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                    ' Inside the submenu this separator splits the box and range entries from the
                    ' three click-joint plane entries.
                    mnuSelectItem = New ToolStripSeparator
                    mnuSelectItem.Enabled = False
                    .DropDown.Items.Add(mnuSelectItem)

                    ' ClickJointinX&YPlane
                    mnuSelectItem = .DropDown.Items.Add("Click Joint in &XY Plane") ' _Menus
                    mnuSelectItem.Text = xForm.GetTranslation("Click Joint in &XY Plane", "SAPMenus") ' translate the original english text
                    ' The three plane entries follow one pattern: translated caption, unique name,
                    ' plane image with magenta transparency, then registration.
                    mnuSelectItem.Name = "miXYPlane"
                    mnuSelectItem.Image = My.Resources.msXYPlane
                    mnuSelectItem.ImageTransparentColor = Color.Magenta
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                    ' ClickJointinXZPlane
                    mnuSelectItem = .DropDown.Items.Add("Click Joint in X&Z Plane") ' _Menus
                    mnuSelectItem.Text = xForm.GetTranslation("Click Joint in X&Z Plane", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miXZPlane"
                    mnuSelectItem.Image = My.Resources.msXZPlane
                    mnuSelectItem.ImageTransparentColor = Color.Magenta
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                    ' ClickJointonYZPlane
                    mnuSelectItem = .DropDown.Items.Add("Click Joint in &YZ Plane") ' _Menus
                    mnuSelectItem.Text = xForm.GetTranslation("Click Joint in &YZ Plane", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miYZPlane"
                    mnuSelectItem.Image = My.Resources.msYZPlane
                    mnuSelectItem.ImageTransparentColor = Color.Magenta
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                End With ' mnuSelectItem - My.Resources.ms&CoordinateSpecification

                ' Separator between the coordinate-based group and the parallel-lines group in the
                ' Select submenu.
                mnuSelectItem = New ToolStripSeparator
                mnuSelectItem.Enabled = False
                .DropDown.Items.Add(mnuSelectItem)

                ' SelectLinesParallelTo >
                mnuSelectItem = .DropDown.Items.Add("Select &Lines Parallel To") ' _FinitePlane
                mnuSelectItem.Text = xForm.GetTranslation("Select &Lines Parallel To", "SAPMenus") ' translate the original english text
                ' Another parent item with two children. It is registered before they are added,
                ' the same order used for Coordinate Specification.
                mnuSelectItem.Name = "miSelectParallelLinesSubMenu"
                FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                Dim mnuSelectSelectSelectParallelLinesItem As ToolStripMenuItem
                mnuSelectSelectSelectParallelLinesItem = mnuSelectItem

                ' The variable name repeats "Select" but is only a typed alias of the item created
                ' just above. Its With block scopes ".DropDown" to the parallel-lines submenu.
                With mnuSelectSelectSelectParallelLinesItem

                    ' ClickStraightLine
                    mnuSelectItem = .DropDown.Items.Add("Click Straight &Line Object") ' _General
                    mnuSelectItem.Text = xForm.GetTranslation("Click Straight &Line Object", "SAPMenus") ' translate the original english text
                    ' The two children differ only by caption and name. This entry's name ends in
                    ' "ClickLine", the next in "CoordAxes", and the Deselect branch mirrors both
                    ' with a "miDeselect" prefix.
                    mnuSelectItem.Name = "miSelectParallelLinesClickLine"
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                    ' CoordinateAxesorPlane
                    mnuSelectItem = .DropDown.Items.Add("&Coordinate Axes or Plane...") ' _General
                    mnuSelectItem.Text = xForm.GetTranslation("&Coordinate Axes or Plane...", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miSelectParallelLinesCoordAxes"
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                End With ' mnuSelectItem - _Menus&CoordinateSpecification

                mnuSelectItem = New ToolStripSeparator
                mnuSelectItem.Enabled = False
                .DropDown.Items.Add(mnuSelectItem)

                ' PROPERTIES
                mnuSelectItem = .DropDown.Items.Add("P&roperties") ' _FinitePlane
                mnuSelectItem.Text = xForm.GetTranslation("P&roperties", "SAPMenus") ' translate the original english text
                ' The Properties parent gathers eight property-type entries. Its access letter is
                ' R ("P&roperties"), which avoids the P already used by "&Pointer/Window" in the
                ' same submenu.
                mnuSelectItem.Name = "miSelectPropertiesSubMenu"
                FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                Dim mnuSelectProperties As ToolStripMenuItem
                mnuSelectProperties = mnuSelectItem

                ' Children are added in the order Material, Frame Sections, Cable, Tendon, Area
                ' Sections, Solid, Link and Frequency Dependent Link. The Deselect branch repeats
                ' this order.
                With mnuSelectProperties

                    ' Material Properties
                    mnuSelectItem = .DropDown.Items.Add("&Material Properties...") ' _General
                    mnuSelectItem.Text = xForm.GetTranslation("&Material Properties...", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miSelectMaterialProps"
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                    ' Frame Sections...
                    mnuSelectItem = .DropDown.Items.Add("&Frame Sections...") ' _General
                    mnuSelectItem.Text = xForm.GetTranslation("&Frame Sections...", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miSelectFrameSections"
                    ' Of the eight property entries, only Frame Sections, Area Sections, Solid
                    ' Properties and Link Properties get images in the Select branch.
                    mnuSelectItem.Image = My.Resources.msSelectFrameSections
                    mnuSelectItem.ImageTransparentColor = Color.Magenta
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                    ' Cable Properties
                    mnuSelectItem = .DropDown.Items.Add("&Cable Properties...") ' _General
                    mnuSelectItem.Text = xForm.GetTranslation("&Cable Properties...", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miSelectCableProps"
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                    ' Tendon Properties
                    mnuSelectItem = .DropDown.Items.Add("&Tendon Properties...") ' _General
                    mnuSelectItem.Text = xForm.GetTranslation("&Tendon Properties...", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miSelectTendonProps"
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                    ' Area Sections...
                    mnuSelectItem = .DropDown.Items.Add("A&rea Sections...") ' _General
                    mnuSelectItem.Text = xForm.GetTranslation("A&rea Sections...", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miSelectAreaSections"
                    mnuSelectItem.Image = My.Resources.msSelectAreaSections
                    mnuSelectItem.ImageTransparentColor = Color.Magenta
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                    ' Solid Materials
                    mnuSelectItem = .DropDown.Items.Add("&Solid Properties...") ' _General
                    mnuSelectItem.Text = xForm.GetTranslation("&Solid Properties...", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miSelectSolidMaterials"
                    mnuSelectItem.Image = My.Resources.msSelectSolidMaterials
                    mnuSelectItem.ImageTransparentColor = Color.Magenta
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                    ' Link Properties
                    mnuSelectItem = .DropDown.Items.Add("Li&nk Properties...") ' _General
                    mnuSelectItem.Text = xForm.GetTranslation("Li&nk Properties...", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miSelectLinkProperties"
                    mnuSelectItem.Image = My.Resources.msSelectLinkProperties
                    mnuSelectItem.ImageTransparentColor = Color.Magenta
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                    ' Frequency Dependent Link Properties
                    mnuSelectItem = .DropDown.Items.Add("Frequency &Dependent Link Properties...") ' _General
                    mnuSelectItem.Text = xForm.GetTranslation("Frequency &Dependent Link Properties...", "SAPMenus") ' translate the original english text
                    ' Last child of the Properties submenu. The next line's End With returns the
                    ' dot target to the Select submenu.
                    mnuSelectItem.Name = "miSelectFDLinkProperties"
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                End With ' mnuSelectItem - &Properties

                mnuSelectItem = New ToolStripSeparator
                mnuSelectItem.Enabled = False
                .DropDown.Items.Add(mnuSelectItem)

                ' Assignments >
                mnuSelectItem = .DropDown.Items.Add("A&ssignments") ' _FinitePlane
                mnuSelectItem.Text = xForm.GetTranslation("A&ssignments", "SAPMenus") ' translate the original english text
                ' The Assignments parent holds two children, Joint Supports and Joint Constraints,
                ' built the same way as the property entries.
                mnuSelectItem.Name = "miSelectAssignmentsSubMenu"
                FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                Dim mnuSelectAssignmentsSubMenuItem As ToolStripMenuItem
                ' Typed alias again so ".DropDown" inside the next With block means the
                ' Assignments submenu.
                mnuSelectAssignmentsSubMenuItem = mnuSelectItem

                With mnuSelectAssignmentsSubMenuItem

                    ' Joint Supports...
                    mnuSelectItem = .DropDown.Items.Add("Joint S&upports...") ' _General
                    mnuSelectItem.Text = xForm.GetTranslation("Joint S&upports...", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miSelectSupports"
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                    ' Joint Constraints
                    mnuSelectItem = .DropDown.Items.Add("Joint &Constraints...") ' _General
                    mnuSelectItem.Text = xForm.GetTranslation("Joint &Constraints...", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miSelectConstraints"
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                End With ' mnuSelectItem - &Assignments 

                mnuSelectItem = New ToolStripSeparator
                mnuSelectItem.Enabled = False
                .DropDown.Items.Add(mnuSelectItem)

                ' Groups
                mnuSelectItem = .DropDown.Items.Add("&Groups...") ' _General
                mnuSelectItem.Text = xForm.GetTranslation("&Groups...", "SAPMenus") ' translate the original english text
                ' Groups is a leaf entry in the Select submenu that also gets a Ctrl-only shortcut
                ' below.
                mnuSelectItem.Name = "miSelectGroups"

                With mnuSelectItem

                    ' Display the shortcut
                    Dim mnuSelectItemGroups As ToolStripMenuItem
                    mnuSelectItemGroups = mnuSelectItem
                    ' Keys.G Or Keys.Control means Ctrl+G. Setting ShortcutKeys to a combination
                    ' WinForms does not accept, such as a bare letter with no modifier, throws an
                    ' exception, so a modifier must stay in any change.
                    mnuSelectItemGroups.ShortcutKeys = Keys.G Or Keys.Control
                    mnuSelectItemGroups.ShortcutKeyDisplayString = "Ctrl+G"

                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                End With ' mnuSelectItem - mnuSelectItemGroups

                ' Labels
                mnuSelectItem = .DropDown.Items.Add("La&bels...") ' _General
                mnuSelectItem.Text = xForm.GetTranslation("La&bels...", "SAPMenus") ' translate the original english text
                mnuSelectItem.Name = "miLabels"

                With mnuSelectItem

                    ' Display the shortcut
                    Dim mnuSelectItemLabels As ToolStripMenuItem
                    mnuSelectItemLabels = mnuSelectItem
                    ' Ctrl+B. The access letter is B too ("La&bels..."), because L is already
                    ' taken by "Select &Lines Parallel To" in this submenu.
                    mnuSelectItemLabels.ShortcutKeys = Keys.B Or Keys.Control
                    mnuSelectItemLabels.ShortcutKeyDisplayString = "Ctrl+B"

                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                End With ' mnuSelectItem - mnuSelectItemLabels

                ' All
                mnuSelectItem = .DropDown.Items.Add("&All") ' _General
                ' All is the last Select entry and carries both an image and Ctrl+A. The End With
                ' after its block closes the Select submenu.
                mnuSelectItem.Text = xForm.GetTranslation("&All", "SAPMenus") ' translate the original english text
                mnuSelectItem.Name = "miAll"
                mnuSelectItem.Image = My.Resources.msAll
                mnuSelectItem.ImageTransparentColor = Color.Magenta

                With mnuSelectItem

                    ' Display the shortcut
                    Dim mnuSelectItemAllSelected As ToolStripMenuItem
                    mnuSelectItemAllSelected = mnuSelectItem
                    ' Ctrl+A is set only on the Select branch's All entry. The matching
                    ' "miDeselectAll" below has no shortcut.
                    mnuSelectItemAllSelected.ShortcutKeys = Keys.A Or Keys.Control
                    mnuSelectItemAllSelected.ShortcutKeyDisplayString = "Ctrl+A"

                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                End With ' mnuSelectItem - mnuSelectAll

            End With ' mnuSelect - &Select

            ' &Deselect 
            mnuSelectItem = .DropDown.Items.Add("&Deselect") ' _General
            ' From here the dot again means mnuSelect, so Deselect is added to the top-level
            ' drop-down beside Select, not inside it.
            mnuSelectItem.Text = xForm.GetTranslation("&Deselect", "SAPMenus") ' translate the original english text
            mnuSelectItem.Name = "miDeselect"

            Dim mnuSelectDeselectItem As ToolStripMenuItem
            ' Typed alias for the Deselect parent. Its With block makes every dotted Add below
            ' append under Deselect.
            mnuSelectDeselectItem = mnuSelectItem

            With mnuSelectDeselectItem

                ' &Pointer/Window
                mnuSelectItem = .DropDown.Items.Add("&Pointer/Window") ' _FinitePlane
                mnuSelectItem.Text = xForm.GetTranslation("&Pointer/Window", "SAPMenus") ' translate the original english text
                ' Deselect entries reuse the Select captions and translation text but take
                ' "miDeselect..." names. The only exception is the first Select entry, which is
                ' named "miPointerWindow" without a "Select" infix.
                mnuSelectItem.Name = "miDeselectPointerWindow"
                FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                ' P&oly
                mnuSelectItem = .DropDown.Items.Add("P&oly") ' _General
                mnuSelectItem.Text = xForm.GetTranslation("P&oly", "SAPMenus") ' translate the original english text
                mnuSelectItem.Name = "miDeselectPoly"
                ' Unlike its Select twin, this Poly entry gets no ShortcutKeys, so Ctrl+Shift+O
                ' reaches only the Select version.
                FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                ' In&tersecting Poly
                mnuSelectItem = .DropDown.Items.Add("In&tersecting Poly") ' _General
                mnuSelectItem.Text = xForm.GetTranslation("In&tersecting Poly", "SAPMenus") ' translate the original english text
                mnuSelectItem.Name = "miDeselectPolyIntersecting"
                FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                ' &Intersecting Line
                mnuSelectItem = .DropDown.Items.Add("&Intersecting Line") ' _General
                mnuSelectItem.Text = xForm.GetTranslation("&Intersecting Line", "SAPMenus") ' translate the original english text
                mnuSelectItem.Name = "miDeselectIntersectingLine"
                FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                mnuSelectItem = New ToolStripSeparator
                mnuSelectItem.Enabled = False
                .DropDown.Items.Add(mnuSelectItem)

                ' &CoordinateSpecification >
                mnuSelectItem = .DropDown.Items.Add("&Coordinate Specification") ' _FinitePlane
                mnuSelectItem.Text = xForm.GetTranslation("&Coordinate Specification", "SAPMenus") ' translate the original english text
                mnuSelectItem.Name = "miDeselectCoordSpecSubMenu"
                FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                ' Same variable name as in the Select branch. This is allowed because each Dim
                ' sits in its own With block, and block-level variables are scoped to that block.
                Dim mnuSelectCoordSpecSubMenuItem As ToolStripMenuItem
                mnuSelectCoordSpecSubMenuItem = mnuSelectItem

                With mnuSelectCoordSpecSubMenuItem

                    ' 3D&Box
                    mnuSelectItem = .DropDown.Items.Add("&3D Box") ' _Menus
                    mnuSelectItem.Text = xForm.GetTranslation("&3D Box", "SAPMenus") ' translate the original english text
                    ' The Deselect 3D Box entry is created without the image set on "mi3DBox".
                    mnuSelectItem.Name = "miDeselect3DBox"
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                    ' SpecifiedCoordinateRange
                    mnuSelectItem = .DropDown.Items.Add("Specified Coordinate &Range...") ' _General
                    mnuSelectItem.Text = xForm.GetTranslation("Specified Coordinate &Range...", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miDeselectSpecifiedCoordRange"
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                    mnuSelectItem = New ToolStripSeparator
                    mnuSelectItem.Enabled = False
                    ' Same separator placement as in the Select branch, so both coordinate
                    ' submenus keep the same grouping.
                    .DropDown.Items.Add(mnuSelectItem)

                    ' ClickJointinX&YPlane
                    mnuSelectItem = .DropDown.Items.Add("Click Joint in &XY Plane") ' _Menus
                    mnuSelectItem.Text = xForm.GetTranslation("Click Joint in &XY Plane", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miDeselectXYPlane"
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                    ' ClickJointinXZPlane
                    mnuSelectItem = .DropDown.Items.Add("Click Joint in X&Z Plane") ' _Menus
                    mnuSelectItem.Text = xForm.GetTranslation("Click Joint in X&Z Plane", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miDeselectXZPlane"
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                    ' ClickJointonYZPlane
                    mnuSelectItem = .DropDown.Items.Add("Click Joint in &YZ Plane") ' _Menus
                    mnuSelectItem.Text = xForm.GetTranslation("Click Joint in &YZ Plane", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miDeselectYZPlane"
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                End With ' mnuSelectItem - My.Resources.ms&CoordinateSpecification

                mnuSelectItem = New ToolStripSeparator
                mnuSelectItem.Enabled = False
                .DropDown.Items.Add(mnuSelectItem)

                ' Select Lines Parallel To
                mnuSelectItem = .DropDown.Items.Add("Deselect &Lines Parallel To") ' _FinitePlane
                ' The caption says "Deselect &Lines Parallel To", while the Select twin says
                ' "Select &Lines Parallel To". The two therefore need separate translation
                ' entries, unlike the other mirrored captions.
                mnuSelectItem.Text = xForm.GetTranslation("Deselect &Lines Parallel To", "SAPMenus") ' translate the original english text
                mnuSelectItem.Name = "miDeselectParallelLinesSubMenu"
                FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                Dim mnuDeselectSelectParallelLinesItem As ToolStripMenuItem
                ' Typed alias for the Deselect parallel-lines parent. The With block that follows
                ' scopes ".DropDown" to it.
                mnuDeselectSelectParallelLinesItem = mnuSelectItem

                With mnuDeselectSelectParallelLinesItem

                    ' ClickStraightLine
                    mnuSelectItem = .DropDown.Items.Add("Click Straight &Line Object") ' _General
                    mnuSelectItem.Text = xForm.GetTranslation("Click Straight &Line Object", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miDeselectParallelLinesClickLine"
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                    ' CoordinateAxesorPlane
                    mnuSelectItem = .DropDown.Items.Add("&Coordinate Axes or Plane...") ' _General
                    mnuSelectItem.Text = xForm.GetTranslation("&Coordinate Axes or Plane...", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miDeselectParallelLinesCoordAxes"
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                End With ' mnuSelectItem - _Menus&CoordinateSpecification

                mnuSelectItem = New ToolStripSeparator
                mnuSelectItem.Enabled = False
                .DropDown.Items.Add(mnuSelectItem)

                ' Properties
                mnuSelectItem = .DropDown.Items.Add("P&roperties") ' _General
                mnuSelectItem.Text = xForm.GetTranslation("P&roperties", "SAPMenus") ' translate the original english text
                ' Deselect Properties parent, named "miDeselectPropertiesSubMenu" to stay apart
                ' from the Select branch's "miSelectPropertiesSubMenu".
                mnuSelectItem.Name = "miDeselectPropertiesSubMenu"
                FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                Dim mnuDeselectProperties As ToolStripMenuItem
                ' Typed alias for the Deselect Properties parent, used by the With block that adds
                ' its eight children.
                mnuDeselectProperties = mnuSelectItem

                With mnuDeselectProperties

                    ' Material Properties
                    mnuSelectItem = .DropDown.Items.Add("&Material Properties...") ' _General
                    mnuSelectItem.Text = xForm.GetTranslation("&Material Properties...", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miDeselectMaterialProps"
                    ' The eight Deselect property entries below keep the Select order but carry no
                    ' images.
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                    ' Frame Sections...
                    mnuSelectItem = .DropDown.Items.Add("&Frame Sections...") ' _General
                    mnuSelectItem.Text = xForm.GetTranslation("&Frame Sections...", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miDeselectFrameSections"
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                    ' Cable Properties
                    mnuSelectItem = .DropDown.Items.Add("&Cable Properties...") ' _General
                    mnuSelectItem.Text = xForm.GetTranslation("&Cable Properties...", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miDeselectCableProps"
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                    ' Tendon Properties
                    mnuSelectItem = .DropDown.Items.Add("&Tendon Properties...") ' _General
                    mnuSelectItem.Text = xForm.GetTranslation("&Tendon Properties...", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miDeselectTendonProps"
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                    ' Area Sections...
                    mnuSelectItem = .DropDown.Items.Add("A&rea Sections...") ' _General
                    mnuSelectItem.Text = xForm.GetTranslation("A&rea Sections...", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miDeselectAreaSections"
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                    ' Solid Materials
                    mnuSelectItem = .DropDown.Items.Add("&Solid Properties...") ' _General
                    mnuSelectItem.Text = xForm.GetTranslation("&Solid Properties...", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miDeselectSolidMaterials"
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                    ' Link Properties
                    mnuSelectItem = .DropDown.Items.Add("Li&nk Properties...") ' _General
                    mnuSelectItem.Text = xForm.GetTranslation("Li&nk Properties...", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miDeselectLinkProperties"
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                    ' Frequency Dependent Link Properties
                    mnuSelectItem = .DropDown.Items.Add("Frequency &Dependent Link Properties...") ' _General
                    mnuSelectItem.Text = xForm.GetTranslation("Frequency &Dependent Link Properties...", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miDeselectFDLinkProperties"
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                End With ' mnuSelectItem - _DeselectMenus&Properties

                mnuSelectItem = New ToolStripSeparator
                mnuSelectItem.Enabled = False
                .DropDown.Items.Add(mnuSelectItem)

                ' Assignments >
                mnuSelectItem = .DropDown.Items.Add("A&ssignments") ' _FinitePlane
                mnuSelectItem.Text = xForm.GetTranslation("A&ssignments", "SAPMenus") ' translate the original english text
                ' Deselect Assignments parent; its two children below mirror Joint Supports and
                ' Joint Constraints.
                mnuSelectItem.Name = "miDeselectAssignmentsSubMenu"
                FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                Dim mnuDeselectAssignmentsSubMenuItem As ToolStripMenuItem
                ' Typed alias for the Deselect Assignments parent, scoping ".DropDown" for its
                ' With block.
                mnuDeselectAssignmentsSubMenuItem = mnuSelectItem

                With mnuDeselectAssignmentsSubMenuItem

                    ' Joint Supports...
                    mnuSelectItem = .DropDown.Items.Add("Joint S&upports...") ' _General
                    mnuSelectItem.Text = xForm.GetTranslation("Joint S&upports...", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miDeselectSupports"
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                    ' Joint Constraints
                    mnuSelectItem = .DropDown.Items.Add("Joint &Constraints...") ' _General
                    mnuSelectItem.Text = xForm.GetTranslation("Joint &Constraints...", "SAPMenus") ' translate the original english text
                    mnuSelectItem.Name = "miDeselectConstraints"
                    FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                End With ' mnuSelectItem - &Assignments

                mnuSelectItem = New ToolStripSeparator
                mnuSelectItem.Enabled = False
                .DropDown.Items.Add(mnuSelectItem)

                ' Groups
                mnuSelectItem = .DropDown.Items.Add("&Groups...") ' _General
                ' Groups, Labels and All are plain leaf entries in the Deselect branch, with no
                ' images and no shortcuts, each registered right after its Name is set.
                mnuSelectItem.Text = xForm.GetTranslation("&Groups...", "SAPMenus") ' translate the original english text
                mnuSelectItem.Name = "miDeselectGroups"
                FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                ' Labels
                mnuSelectItem = .DropDown.Items.Add("La&bels...") ' _General
                mnuSelectItem.Text = xForm.GetTranslation("La&bels...", "SAPMenus") ' translate the original english text
                mnuSelectItem.Name = "miDeselectLabels"
                FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

                ' All
                mnuSelectItem = .DropDown.Items.Add("&All") ' _General
                mnuSelectItem.Text = xForm.GetTranslation("&All", "SAPMenus") ' translate the original english text
                mnuSelectItem.Name = "miDeselectAll"
                ' After this call the Deselect block closes, and the remaining adds go to the
                ' top-level Select drop-down.
                FindEventsByName(mnuSelectItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

            End With ' mnuSelect - &Deselect

            ' This separator and the ones that follow sit in the top-level drop-down, between the
            ' Select and Deselect submenus and the standalone commands.
            mnuSelectItem = New ToolStripSeparator
            mnuSelectItem.Enabled = False
            .DropDown.Items.Add(mnuSelectItem)

            ' SelectUsingTables >
            mnuSelectItem = .DropDown.Items.Add("Select Using &Tables") ' _FinitePlane
            mnuSelectItem.Text = xForm.GetTranslation("Select Using &Tables", "SAPMenus") ' translate the original english text
            ' This item gets a translated caption and a name only. It has no children and is not
            ' passed to FindEventsByName in this method.
            mnuSelectItem.Name = "miSelectUsingTables"

            mnuSelectItem = New ToolStripSeparator
            mnuSelectItem.Enabled = False
            .DropDown.Items.Add(mnuSelectItem)

            ' InvertSelection
            mnuSelectItem = .DropDown.Items.Add("&Invert Selection") ' _General
            mnuSelectItem.Text = xForm.GetTranslation("&Invert Selection", "SAPMenus") ' translate the original english text
            ' Invert Selection gets a shortcut but, like Select Using Tables, is not passed to
            ' FindEventsByName in this method.
            mnuSelectItem.Name = "miInvertSelection"

            With mnuSelectItem

                ' Display the shortcut
                Dim mnuSelectItemInvertSelection As ToolStripMenuItem
                mnuSelectItemInvertSelection = mnuSelectItem
                ' Ctrl+K, with the display text set to match so the menu shows the same keys that
                ' trigger the item.
                mnuSelectItemInvertSelection.ShortcutKeys = Keys.K Or Keys.Control
                mnuSelectItemInvertSelection.ShortcutKeyDisplayString = "Ctrl+K"

            End With ' mnuSelectItem - mnuSelectItemInvertSelection

            mnuSelectItem = New ToolStripSeparator
            mnuSelectItem.Enabled = False
            .DropDown.Items.Add(mnuSelectItem)

            ' Get Previous Selection
            mnuSelectItem = .DropDown.Items.Add("&Get Previous Selection") ' _General
            mnuSelectItem.Text = xForm.GetTranslation("&Get Previous Selection", "SAPMenus") ' translate the original english text
            ' Get Previous Selection gets an image with magenta transparency and the Ctrl+J
            ' shortcut below.
            mnuSelectItem.Name = "miGetPreviousSelection"
            mnuSelectItem.Image = My.Resources.msGetPreviousSelection
            mnuSelectItem.ImageTransparentColor = Color.Magenta

            With mnuSelectItem

                ' Display the shortcut
                Dim mnuSelectItemGetPreviousSelection As ToolStripMenuItem
                mnuSelectItemGetPreviousSelection = mnuSelectItem
                ' Ctrl+J; none of the other shortcuts set in this method uses J.
                mnuSelectItemGetPreviousSelection.ShortcutKeys = Keys.J Or Keys.Control
                mnuSelectItemGetPreviousSelection.ShortcutKeyDisplayString = "Ctrl+J"

            End With ' mnuSelectItem - mnuSelectItemGetPreviousSelection

            mnuSelectItem = New ToolStripSeparator
            mnuSelectItem.Enabled = False
            .DropDown.Items.Add(mnuSelectItem)

            ' Clear selection
            mnuSelectItem = .DropDown.Items.Add("&Clear Selection") ' _General
            mnuSelectItem.Text = xForm.GetTranslation("&Clear Selection", "SAPMenus") ' translate the original english text
            ' Clear Selection is the last top-level entry. It gets an image and Ctrl+Q, and like
            ' the other standalone commands here it is not passed to FindEventsByName in this
            ' method.
            mnuSelectItem.Name = "miClearSelection"
            mnuSelectItem.Image = My.Resources.msClearSelection
            mnuSelectItem.ImageTransparentColor = Color.Magenta

            With mnuSelectItem

                ' Display the shortcut
                Dim mnuSelectItemClearSelection As ToolStripMenuItem
                mnuSelectItemClearSelection = mnuSelectItem
                ' Ctrl+Q; the closing End With statements then finish the Clear Selection block
                ' and the whole Select menu.
                mnuSelectItemClearSelection.ShortcutKeys = Keys.Q Or Keys.Control
                mnuSelectItemClearSelection.ShortcutKeyDisplayString = "Ctrl+Q"

            End With ' mnuSelectItem - clear selection

        End With ' mnuSelect - &Select

    End Function

End Class
#End If ' if NOT call from ZenleLixBridge
