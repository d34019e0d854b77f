Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing
Imports System.Windows.Forms
Imports ZENLELIXRibbon

Partial Public Class xMDIBridge

    ''' <summary>
    ''' Fills the tab with five panels in this order: Wizard, View, Snap, Select and Display. The
    ''' Select panel also holds the Deselect and More drop-downs. The Select, Deselect and Display
    ''' More drop-downs each get submenus. Every list below is passed as parallel arrays indexed
    ''' from 1, with the row count passed alongside. Shortcut strings set here are F2, F3, Shift+F2,
    ''' Shift+F3, F4, Shift+F4, F6, Shift+F6, F7, Shift+F7, F8, Shift+F8, F10, Shift+F10,
    ''' Ctrl+Shift+F10, Ctrl+W, Ctrl+Shift+W, Ctrl+T, Ctrl+A, Ctrl+J, Ctrl+Q, Ctrl+K, Ctrl+G,
    ''' Ctrl+Shift+A, Ctrl+Shift+B, Ctrl+Shift+F, Ctrl+Shift+J, Ctrl+Shift+L, Ctrl+Shift+O,
    ''' Ctrl+Shift+P and Ctrl+Shift+U, so check this set before adding one.
    ''' </summary>
    Private Shared Function LoadTabHome(ByVal tab As RibbonTab) As Boolean

        ' This blank 16 by 16 bitmap is created on every call. Only the two placeholder rows of
        ' the Display panel's More list use it, and only when xApplication.ProgramForRelease is
        ' False.
        Dim dummyBitmap As Bitmap = New Bitmap(16, 16)

        ' button and panel are reused. Each New replaces the reference, so every button has to be
        ' added to panel.Items, and every panel to tab.Panels, before the next New.
        Dim button As RibbonButton
        Dim panel As RibbonPanel

        ' The Wizard panel is created and added to tab.Panels before any other panel exists, so it
        ' is the first entry in that collection. The four later panels follow in the order their
        ' tab.Panels.Add calls run, and none is inserted at a chosen index.
        panel = New RibbonPanel()
        ' Visible text and tooltips go through xForm.GetTranslation with the "Ribbon" group. Name,
        ' codes, AltKey and ShortCutKey strings stay untranslated.
        panel.Text = xForm.GetTranslation("Wizard", "Ribbon")
        ' The five panels use the Names Wizard, View, Snap, Select and Display, one each. Text
        ' changes with the language returned by GetTranslation, while Name stays fixed, so Name is
        ' the stable string for telling panels apart.
        panel.Name = "Wizard"
        ' Every panel in this method sets ButtonMoreVisible to False. The three drop-downs called
        ' More are not produced by this property; each comes from an AddGeneralDropDownButton call
        ' further down.
        panel.ButtonMoreVisible = False
        ' The panel image and the Wizard button image are the same 32-pixel resource. The View and
        ' Display panels also pass their own panel image again as the image of their More
        ' drop-down.
        panel.Image = My.Resources.miBridgeWizard32

        ' This is the only button that sets a lower bound on its size mode. Every later button
        ' sets only MaxSizeMode. A button copied from the other group therefore carries the
        ' opposite kind of size constraint.
        button = New RibbonButton()
        ' The Wizard button is the only one here with MinSizeMode Large and a Text. Every other
        ' panel button caps MaxSizeMode at Compact and sets no Text.
        button.MinSizeMode = RibbonElementSizeMode.Large
        ' The translated caption here is the only button Text set in the method. If this line is
        ' dropped, the Wizard button keeps its large size but has no caption.
        button.Text = xForm.GetTranslation("Bridge Wizard", "Ribbon")
        button.Name = "BridgeWizard"
        ' Panel-button AltKeys carry a panel prefix: W alone for the wizard, V for View, P for
        ' Snap, S for Select and D for Display. Drop-down rows use a single letter.
        button.AltKey = "W"
        ' This button sets Image with a 32-pixel resource. Each compact button below sets only
        ' SmallImage with a 16-pixel resource, so a new button should take the image property that
        ' matches its size mode.
        button.Image = My.Resources.miBridgeWizard32
        button.ToolTip = xForm.GetTranslation("The bridge wizard takes you through the steps to define a bridge model.", "Ribbon")
        ' Style is assigned only on this button. Every other RibbonButton keeps whatever Style a
        ' new instance starts with.
        button.Style = RibbonButtonStyle.Normal
        ' HelpContextID is set only on this button. No compact button or drop-down row in this
        ' method passes a help context.
        button.HelpContextID = 124
        ' The button joins panel.Items before the panel joins tab.Panels. Every later panel keeps
        ' the same order: items first, then the panel.
        panel.Items.Add(button)

        ' The Wizard panel is complete at this point, and panel is free to be replaced by the next
        ' New.
        tab.Panels.Add(panel)

        'View ribbon panel 
        '--------------------------------------------------

        panel = New RibbonPanel()
        ' The View panel gets eighteen compact buttons, then one drop-down built from the t7 to
        ' image7 lists. It has no submenus.
        panel.Text = xForm.GetTranslation("View", "Ribbon")
        panel.Name = "View"
        panel.ButtonMoreVisible = False
        panel.Image = My.Resources.miView32

        ' Compact buttons carry no Text, so the translated name goes only into ToolTipTitle.
        button = New RibbonButton()
        ' Only the upper size bound is set here. MinSizeMode keeps its default on this and every
        ' other compact button in the method.
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "RubberBandZoom"
        button.AltKey = "VR"
        ' Each shortcut is written as modifier names joined to the key with plus signs, for
        ' example Shift+F3 or Ctrl+Shift+W, and that is the only form used in this method. Six of
        ' the eighteen View buttons carry a shortcut: F2, Shift+F3, Ctrl+Shift+W, F3, Shift+F2 and
        ' Ctrl+W. The other twelve set none.
        button.ShortCutKey = "F2"
        button.SmallImage = My.Resources.miRubberbandZoom16
        button.ToolTipTitle = xForm.GetTranslation("Rubberband Zoom", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Window around an area to zoom in on it.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "SetDefault3DView"
        ' The second character of an AltKey may be a digit, as V3 shows. The More list below
        ' follows the same pattern with the row keys 3 and 2 for Set 3D View and Set 2D View.
        button.AltKey = "V3"
        button.ShortCutKey = "Shift+F3"
        button.SmallImage = My.Resources.miSetDefault3DView16
        button.ToolTipTitle = xForm.GetTranslation("Set Default 3D View", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Switch to a 3D view with the default view direction.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "RefreshWindow"
        ' VR already belongs to Rubberband Zoom, so this button takes VW. The eighteen View
        ' AltKeys, from VR to VD, are all distinct. A new View button needs a letter not yet
        ' paired with V.
        button.AltKey = "VW"
        button.ShortCutKey = "Ctrl+Shift+W"
        button.SmallImage = My.Resources.miRefreshWindow16
        button.ToolTipTitle = xForm.GetTranslation("Refresh Window", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Redraw the window without rescaling.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "RestoreFullView"
        button.AltKey = "VF"
        button.ShortCutKey = "F3"
        button.SmallImage = My.Resources.miRestoreFullView16
        button.ToolTipTitle = xForm.GetTranslation("Restore Full View", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Clear all zooms and pans restoring the full view.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "SetXYView"
        button.AltKey = "VX"
        ' This Shift+F2 pairs with F2 on Rubberband Zoom. F3 on Restore Full View and Shift+F3 on
        ' Set Default 3D View form a second pair. The Display panel repeats the plain-key and
        ' Shift-key pattern on F4, F6, F7, F8 and F10.
        button.ShortCutKey = "Shift+F2"
        button.SmallImage = My.Resources.miSetXYView16
        button.ToolTipTitle = xForm.GetTranslation("Set XY View", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Switch to a 2D plan view in the XY plane.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "ObjectShrinkToggle"
        ' Nothing in this method sets a checked or pressed state on toggle buttons such as this
        ' one or Perspective Toggle. They are created exactly like the one-shot command buttons.
        button.AltKey = "VS"
        button.SmallImage = My.Resources.miObjectShrinkToggle16
        button.ToolTipTitle = xForm.GetTranslation("Object Shrink Toggle", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Toggle shrinking of objects.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "RestorePreviousZoom"
        ' VV pairs the panel prefix with V. The View drop-down's own key M has no V in front of
        ' it.
        button.AltKey = "VV"
        button.SmallImage = My.Resources.miRestorePreviousZoom16
        button.ToolTipTitle = xForm.GetTranslation("Restore Previous Zoom", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Restore the previous zoom settings.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "SetXZView"
        button.AltKey = "VZ"
        button.SmallImage = My.Resources.miSetXZView16
        button.ToolTipTitle = xForm.GetTranslation("Set XZ View", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Switch to a 2D elevation view in the XZ plane.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "SetDisplayOptions"
        ' Ctrl+W here and Ctrl+Shift+W on Refresh Window differ only by Shift. Both strings appear
        ' in the summary's shortcut list and must be written exactly this way.
        button.AltKey = "VN"
        button.ShortCutKey = "Ctrl+W"
        button.SmallImage = My.Resources.miSetDisplayOptions16
        button.ToolTipTitle = xForm.GetTranslation("Set Display Options", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Show the Display Options for Active Window form.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "ZoomInOneStep"
        button.AltKey = "VI"
        button.SmallImage = My.Resources.miZoomInOneStep16
        button.ToolTipTitle = xForm.GetTranslation("Zoom In One Step", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Zoom in one step (Auto Zoom Step specified in the Tolerances).", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "SetYZView"
        button.AltKey = "VY"
        button.SmallImage = My.Resources.miSetYZView16
        button.ToolTipTitle = xForm.GetTranslation("Set YZ View", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Switch to a 2D elevation view in the YZ plane.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "SetLimits"
        button.AltKey = "VL"
        button.SmallImage = My.Resources.miSetLimits16
        button.ToolTipTitle = xForm.GetTranslation("Set Limits", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Show the Set Limits form.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "ZoomOutOneStep"
        button.AltKey = "VO"
        button.SmallImage = My.Resources.miZoomOutOneStep16
        button.ToolTipTitle = xForm.GetTranslation("Zoom Out One Step", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Zoom out one step (Auto Zoom Step specified in the Tolerances).", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "Rotate3DView"
        button.AltKey = "VT"
        button.SmallImage = My.Resources.miRotate3DView16
        button.ToolTipTitle = xForm.GetTranslation("Rotate 3D View", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Rotate a 3D view about a specified point.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        ' Move Up In List and Move Down In List take VU and VD. Neither has a shortcut.
        button.Name = "MoveUpInList"
        button.AltKey = "VU"
        button.SmallImage = My.Resources.miMoveUpInList16
        button.ToolTipTitle = xForm.GetTranslation("Move Up In List", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Move up in list of similar 2D views.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "Pan"
        button.AltKey = "VP"
        button.SmallImage = My.Resources.miPan16
        button.ToolTipTitle = xForm.GetTranslation("Pan", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Move the view within the window.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "PerspectiveToggle"
        button.AltKey = "VC"
        button.SmallImage = My.Resources.miPerspectiveToggle16
        button.ToolTipTitle = xForm.GetTranslation("Perspective Toggle", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Toggle the perspective of the view in the current window.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "MoveDownInList"
        button.AltKey = "VD"
        button.SmallImage = My.Resources.miMoveDownInList16
        button.ToolTipTitle = xForm.GetTranslation("Move Down In List", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Move down in list of similar 2D views.", "Ribbon")
        panel.Items.Add(button)

        ' This is the View panel's More drop-down. t7 and tt7 hold the same translation, and i7
        ' reuses the panel's own image.
        Dim t7 As String = xForm.GetTranslation("More", "Ribbon")
        ' n7 becomes the drop-down's untranslated Name. No AddSubMenu call in this method passes
        ' the View panel, so no submenu is attached to any row of this list from here.
        Dim n7 As String = "More"
        ' c7 is the drop-down's own access letter and is passed separately from the per-row alt
        ' keys. M does not appear among the row keys of this list, which are 3, 2, G, A, S, I, R,
        ' P, A and F.
        Dim c7 As String = "M"
        Dim tt7 As String = xForm.GetTranslation("More", "Ribbon")
        Dim tts7 As String = xForm.GetTranslation("Click this button for more view options.", "Ribbon")
        ' i7 is the 32-pixel image for the drop-down button itself. Every row uses a 16-pixel
        ' image from image7 instead.
        Dim i7 As Image = My.Resources.miView32
        ' k7 counts every row, separators included: 10 commands plus separators at 3, 6 and 12
        ' make 13. It must equal the highest index assigned below.
        Dim k7 As Integer = 13

        ' Dim with k7 as the upper bound gives 14 elements, indices 0 to 13. Rows use 1 to 13 and
        ' index 0 is never set. Every list in this method follows this 1-based layout.
        Dim sep7(k7) As Boolean
        ' The seven arrays are parallel: the same index in each array describes the same row.
        ' Inserting a row in the middle means shifting every later index in all seven arrays and
        ' raising k7 by one. For example, a row at 4 would move Show Grid to 5 and end the list at
        ' 14.
        Dim name7(k7) As String
        Dim code7(k7) As String
        ' Only rows 4, 7 and 11 set a shortcut, so the other slots stay Nothing.
        Dim key7(k7) As String
        ' Each command row sets a one-character alt key. The only letter used twice in this list
        ' is A, at row 5 (Show Axes) and row 11 (Show All).
        Dim altKey7(k7) As String
        Dim tooltip7(k7) As String
        ' Image and Bitmap rows share one array type, so image7 accepts resources and, in the
        ' Display list, a Bitmap created in code.
        Dim image7(k7) As Image

        ' k is declared once and serves every list in the method: six drop-downs and ten submenus.
        Dim k As Integer

        ' k is the running 1-based row index for every list in this method. It is reset to 1 at
        ' the start of each list.
        k = 1
        ' Command rows set their separator flag to False explicitly, even though a new Boolean
        ' array already holds False. A separator row stands out only by its True.
        sep7(k) = False
        name7(k) = xForm.GetTranslation("Set 3D View", "Ribbon")
        code7(k) = "Set3DView"
        ' The row keys 3 and 2 repeat the digit in each command, the same choice as the V3 AltKey
        ' on the Set Default 3D View button.
        altKey7(k) = "3"
        tooltip7(k) = xForm.GetTranslation("Set 3D view options.", "Ribbon")
        image7(k) = My.Resources.miSet3DView16

        k = 2
        sep7(k) = False
        name7(k) = xForm.GetTranslation("Set 2D View", "Ribbon")
        code7(k) = "Set2DView"
        altKey7(k) = "2"
        tooltip7(k) = xForm.GetTranslation("Set 2D view options.", "Ribbon")
        image7(k) = My.Resources.miSet2DView16

        ' A separator row sets only its sep flag. The name, code, key, alt-key, tooltip and image
        ' slots at that index stay Nothing.
        k = 3
        sep7(k) = True

        k = 4
        sep7(k) = False
        name7(k) = xForm.GetTranslation("Show Grid", "Ribbon")
        code7(k) = "ShowGrid"
        altKey7(k) = "G"
        ' Ctrl+G is set only on this row in the whole method.
        key7(k) = "Ctrl+G"
        tooltip7(k) = xForm.GetTranslation("Toggle display of grids in the current window.", "Ribbon")
        image7(k) = My.Resources.miShowGrid16

        k = 5
        sep7(k) = False
        name7(k) = xForm.GetTranslation("Show Axes", "Ribbon")
        code7(k) = "ShowAxes"
        altKey7(k) = "A"
        tooltip7(k) = xForm.GetTranslation("Toggle display of axes in the current window.", "Ribbon")
        image7(k) = My.Resources.miShowAxis16

        k = 6
        sep7(k) = True

        k = 7
        sep7(k) = False
        name7(k) = xForm.GetTranslation("Show Selection Only", "Ribbon")
        code7(k) = "ShowSelectionOnly"
        altKey7(k) = "S"
        ' Ctrl+Shift+J here and Ctrl+J on the Select panel's Previous button differ only by Shift.
        ' Each is set once.
        key7(k) = "Ctrl+Shift+J"
        tooltip7(k) = xForm.GetTranslation("Show only the selected objects in the current window.", "Ribbon")
        image7(k) = My.Resources.miShowSelectionOnly16

        k = 8
        sep7(k) = False
        name7(k) = xForm.GetTranslation("Invert View Selection", "Ribbon")
        code7(k) = "InvertViewSelection"
        altKey7(k) = "I"
        tooltip7(k) = xForm.GetTranslation("Toggles view in the current window to Show only the selected or unselected  objects.", "Ribbon")
        image7(k) = My.Resources.miInvertViewSelection16

        k = 9
        sep7(k) = False
        name7(k) = xForm.GetTranslation("Remove Selection From View", "Ribbon")
        code7(k) = "RemoveSelectionFromView"
        altKey7(k) = "R"
        tooltip7(k) = xForm.GetTranslation("Removes the selected objects from the view in the current window.", "Ribbon")
        image7(k) = My.Resources.miRemoveSelectionFromView16

        k = 10
        sep7(k) = False
        name7(k) = xForm.GetTranslation("Restore Previous Selection To View", "Ribbon")
        code7(k) = "RestorePreviousSelectionToView"
        altKey7(k) = "P"
        tooltip7(k) = xForm.GetTranslation("Restores the previously selected objects to the view in the current window.", "Ribbon")
        image7(k) = My.Resources.miRestorePreviousSelectionToView16

        k = 11
        sep7(k) = False
        name7(k) = xForm.GetTranslation("Show All", "Ribbon")
        code7(k) = "ShowAll"
        ' This row repeats alt key A from row 5. Both letters are stored in altKey7 as they stand,
        ' and nothing here checks for duplicates.
        altKey7(k) = "A"
        ' Ctrl+Shift+A here and Ctrl+A on the Select panel's All button differ only by Shift.
        key7(k) = "Ctrl+Shift+A"
        tooltip7(k) = xForm.GetTranslation("Shows all objects in the current window; clears showing selection only.", "Ribbon")
        image7(k) = My.Resources.miShowAll16

        k = 12
        sep7(k) = True

        k = 13
        sep7(k) = False
        name7(k) = xForm.GetTranslation("Refresh View", "Ribbon")
        code7(k) = "RefreshView"
        altKey7(k) = "F"
        tooltip7(k) = xForm.GetTranslation("Rescales an redraws the window.", "Ribbon")
        image7(k) = My.Resources.miRefreshView16

        ' In this call the alt-key array comes before the key array, the reverse of their
        ' declaration order above. Both are String arrays, so swapping them still compiles and
        ' silently moves the shortcuts into the alt-key slots.
        AddGeneralDropDownButton(panel, t7, n7, c7, tt7, tts7, i7, k7, sep7, name7, code7, altKey7, key7, tooltip7, image7, False)

        ' The drop-down call before this line passes k7, 13, ahead of the arrays, so the count
        ' must match their upper bound. Its closing False is the same value every
        ' AddGeneralDropDownButton call in this method passes. The panel joins the tab only after
        ' that call has received it.
        tab.Panels.Add(panel)

        'Snap ribbon panel 
        '--------------------------------------------------

        panel = New RibbonPanel()
        ' The Snap panel has six compact toggle buttons. It has no drop-down and no shortcut keys.
        panel.Text = xForm.GetTranslation("Snap", "Ribbon")
        panel.Name = "Snap"
        panel.ButtonMoreVisible = False
        panel.Image = My.Resources.miSnap32

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        ' Each Snap button Name starts with Snap, followed by what it snaps to. The tooltips
        ' describe each one as a toggle.
        button.Name = "SnapPoints"
        ' Snap keys start with P, since S is already the Select panel's prefix.
        button.AltKey = "PP"
        button.SmallImage = My.Resources.miSnapToPoints16
        button.ToolTipTitle = xForm.GetTranslation("Snap to Points", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Toggle for snapping to points and grid intersections.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "SnapEndsAndMidpoints"
        ' The six Snap AltKeys are PP, PM, PI, PR, PL and PF, all distinct. A seventh button needs
        ' a letter not yet paired with P.
        button.AltKey = "PM"
        button.SmallImage = My.Resources.miSnapToEndsAndMidpoints16
        button.ToolTipTitle = xForm.GetTranslation("Snap to Ends and Midpoints", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Toggle for snapping to line ends and mid points of lines and edges.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "SnapIntersections"
        button.AltKey = "PI"
        button.SmallImage = My.Resources.miSnapToIntersections16
        button.ToolTipTitle = xForm.GetTranslation("Snap to Intersections", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Toggle for snapping to intersections of lines and edges.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "SnapPerpendicular"
        ' P is already the second letter of Snap to Points, and this button takes R.
        button.AltKey = "PR"
        button.SmallImage = My.Resources.miSnapPerpendicular16
        button.ToolTipTitle = xForm.GetTranslation("Snap Perpendicular", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Toggle to find and snap to the intersection point of a line drawn from the last entered point perpendicular to the frame object or area edge closest to the mouse pointer.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "SnapLinesAndEdges"
        button.AltKey = "PL"
        button.SmallImage = My.Resources.miSnapToLinesAndEdges16
        button.ToolTipTitle = xForm.GetTranslation("Snap to Lines And Edges", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Toggle for snapping to lines and edges.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        ' AltKey is assigned before Name on this button only. Every other button sets Name first.
        button.AltKey = "PF"
        button.Name = "SnapFineGrid"
        button.SmallImage = My.Resources.miSnapToFineGrid16
        button.ToolTipTitle = xForm.GetTranslation("Snap to Fine Grid", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Toggle for snapping to the fine grid.", "Ribbon")
        panel.Items.Add(button)

        ' The Snap panel joins the tab after its six buttons and before the Select panel is
        ' created.
        tab.Panels.Add(panel)

        'Select ribbon panel 
        '--------------------------------------------------

        panel = New RibbonPanel()
        ' The Select panel holds six compact buttons, then three drop-downs: Select, Deselect and
        ' More. Four AddSubMenu calls name each of the first two drop-downs as their parent.
        panel.Text = xForm.GetTranslation("Select", "Ribbon")
        panel.Name = "Select"
        panel.ButtonMoreVisible = False
        panel.Image = My.Resources.miSelect32

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        ' Button Names on this panel are bare words: All, Previous, Clear, Pointer,
        ' IntersectingLine and Poly. The drop-down rows below use codes with a Select prefix, so
        ' the same command goes by two different identifiers.
        button.Name = "All"
        ' For All, Pointer, Intersecting Line and Poly, the second letter of the AltKey (A, W, I,
        ' G) matches the alt key of the same command's row in the Select drop-down.
        button.AltKey = "SA"
        ' Ctrl+A is set again on row 16 of the Select drop-down. The two assignments are
        ' independent, so editing one leaves the other unchanged.
        button.ShortCutKey = "Ctrl+A"
        button.SmallImage = My.Resources.miSelectAll16
        button.ToolTipTitle = xForm.GetTranslation("Select All", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Select all objects.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "Previous"
        button.AltKey = "SP"
        ' Ctrl+J appears only on this button.
        button.ShortCutKey = "Ctrl+J"
        button.SmallImage = My.Resources.miGetPreviousSelection16
        button.ToolTipTitle = xForm.GetTranslation("Get Previous Selection", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Clear the current selection, if any, and reinstate the previous selection.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "Clear"
        button.AltKey = "SC"
        ' Ctrl+Q appears only on this button. No row in the Select or Deselect lists carries a
        ' clear command.
        button.ShortCutKey = "Ctrl+Q"
        button.SmallImage = My.Resources.miClearSelection16
        button.ToolTipTitle = xForm.GetTranslation("Clear Selection", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Deselect all selected objects.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "Pointer"
        button.AltKey = "SW"
        ' The Pointer button sets no ShortCutKey, and neither does the Pointer/Window row in the
        ' drop-down.
        button.SmallImage = My.Resources.miSelectPointer16
        button.ToolTipTitle = xForm.GetTranslation("Select Pointer/Window", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Select objects by clicking on them or windowing around them.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "IntersectingLine"
        button.AltKey = "SI"
        button.ShortCutKey = "Ctrl+Shift+L"
        button.SmallImage = My.Resources.miSelectUsingIntersectingLine16
        button.ToolTipTitle = xForm.GetTranslation("Select Using Intersecting Line", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Select all objects that intersect a multi-segmented line.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "Poly"
        button.AltKey = "SG"
        ' Ctrl+Shift+O here is assigned a second time on row 2 of the Select drop-down.
        button.ShortCutKey = "Ctrl+Shift+O"
        button.SmallImage = My.Resources.miSelectUsingPolygon16
        button.ToolTipTitle = xForm.GetTranslation("Select Using Polygon", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Selects all objects inside a polygon.", "Ribbon")
        panel.Items.Add(button)

        ' n is the same string as this panel's Name, and t and tt hold the same translation. These
        ' variables are reused for the Deselect, More and submenu calls further down and are
        ' overwritten before each one.
        Dim t As String = xForm.GetTranslation("Select", "Ribbon")
        Dim n As String = "Select"
        ' The access letters of this panel's three drop-downs are L for Select, T for Deselect and
        ' O for More. All three are single letters and carry none of the S prefix used by the
        ' button AltKeys.
        Dim c As String = "L"
        Dim tt As String = xForm.GetTranslation("Select", "Ribbon")
        Dim tts As String = xForm.GetTranslation("Click this button for select options.", "Ribbon")
        ' The Select drop-down reuses the panel's own 32-pixel image. Deselect and More each get a
        ' different 32-pixel resource.
        Dim i As Image = My.Resources.miSelect32
        ' 11 commands plus separators at 5, 7, 9, 11 and 13 make 16.
        Dim k1 As Integer = 16

        Dim sep(k1) As Boolean
        Dim name(k1) As String
        Dim code(k1) As String
        Dim key(k1) As String
        Dim altKey(k1) As String
        Dim tooltip(k1) As String
        Dim imageArray(k1) As Image

        k = 1
        sep(k) = False
        ' Row names drop the word Select that the matching button titles carry: Pointer/Window
        ' here, against Select Pointer/Window on the button.
        name(k) = xForm.GetTranslation("Pointer/Window", "Ribbon")
        code(k) = "SelectPointerWindow"
        altKey(k) = "W"
        tooltip(k) = xForm.GetTranslation("Select objects by clicking on them or windowing around them.", "Ribbon")
        imageArray(k) = My.Resources.miSelectPointer16

        k = 2
        sep(k) = False
        name(k) = xForm.GetTranslation("Poly", "Ribbon")
        code(k) = "SelectPoly"
        ' Alt key G is used twice in this list, at row 2 (Poly) and row 14 (Groups).
        altKey(k) = "G"
        ' The Poly button above sets the same shortcut, Ctrl+Shift+O.
        key(k) = "Ctrl+Shift+O"
        tooltip(k) = xForm.GetTranslation("Select objects by drawing a polygon around them.", "Ribbon")
        imageArray(k) = My.Resources.miSelectUsingPolygon16

        k = 3
        sep(k) = False
        name(k) = xForm.GetTranslation("Intersecting Poly", "Ribbon")
        ' Intersecting Poly has no matching compact button on this panel. Ctrl+Shift+P is set
        ' nowhere else in the method.
        code(k) = "SelectIntersectingPoly"
        altKey(k) = "N"
        key(k) = "Ctrl+Shift+P"
        tooltip(k) = xForm.GetTranslation("Select objects by drawing a polygon around or through them.", "Ribbon")
        imageArray(k) = My.Resources.miSelectUsingIntersectingPolygon16

        k = 4
        sep(k) = False
        name(k) = xForm.GetTranslation("Intersecting Line", "Ribbon")
        code(k) = "SelectIntersectingLine"
        altKey(k) = "I"
        ' The Intersecting Line button above sets the same shortcut, Ctrl+Shift+L.
        key(k) = "Ctrl+Shift+L"
        tooltip(k) = xForm.GetTranslation("Select all objects that intersect a multi-segmented line.", "Ribbon")
        imageArray(k) = My.Resources.miSelectUsingIntersectingLine16

        k = 5
        ' The separators fall at 5, 7, 9, 11 and 13. Rows 6, 8, 10 and 12 therefore each sit alone
        ' between two separators, and those four are exactly the rows whose codes reappear as n in
        ' the four submenus below.
        sep(k) = True

        k = 6
        sep(k) = False
        name(k) = xForm.GetTranslation("Coordinate Specification", "Ribbon")
        ' Renaming this code also means renaming the n set before the first AddSubMenu call below.
        ' Nothing checks that the two strings agree.
        code(k) = "SelectCoordinateSpecification"
        altKey(k) = "C"
        tooltip(k) = xForm.GetTranslation("Provides options to select by coordinates.", "Ribbon")
        imageArray(k) = My.Resources.miSelectUsingCoordinateSpecification16

        k = 7
        sep(k) = True

        k = 8
        sep(k) = False
        name(k) = xForm.GetTranslation("Select Lines Parallel To", "Ribbon")
        code(k) = "SelectLinesParallelTo"
        altKey(k) = "L"
        tooltip(k) = xForm.GetTranslation("Provides options to select lines parallel to other items.", "Ribbon")
        imageArray(k) = My.Resources.miSelectLinesParallelTo16

        k = 9
        sep(k) = True

        k = 10
        sep(k) = False
        name(k) = xForm.GetTranslation("Properties", "Ribbon")
        code(k) = "SelectProperties"
        altKey(k) = "P"
        tooltip(k) = xForm.GetTranslation("Provides options to select objects by their properties.", "Ribbon")
        imageArray(k) = My.Resources.miSelectProperties16

        k = 11
        sep(k) = True

        k = 12
        sep(k) = False
        name(k) = xForm.GetTranslation("Assignments", "Ribbon")
        code(k) = "SelectAssignments"
        altKey(k) = "S"
        tooltip(k) = xForm.GetTranslation("Provides options to select objects by their assignments.", "Ribbon")
        imageArray(k) = My.Resources.miSelectAssignments16

        k = 13
        sep(k) = True

        k = 14
        sep(k) = False
        name(k) = xForm.GetTranslation("Groups", "Ribbon")
        code(k) = "SelectGroups"
        altKey(k) = "G"
        ' Rows 14, 15 and 16, after the last separator, all carry shortcuts: Ctrl+Shift+U,
        ' Ctrl+Shift+B and Ctrl+A. Of these, only Ctrl+A is also on a button.
        key(k) = "Ctrl+Shift+U"
        tooltip(k) = xForm.GetTranslation("Select objects by group.", "Ribbon")
        imageArray(k) = My.Resources.miSelectGroups16

        k = 15
        sep(k) = False
        name(k) = xForm.GetTranslation("Labels", "Ribbon")
        code(k) = "SelectLabels"
        altKey(k) = "B"
        key(k) = "Ctrl+Shift+B"
        tooltip(k) = xForm.GetTranslation("Select objects by their labels.", "Ribbon")
        imageArray(k) = My.Resources.miSelectLabels16

        k = 16
        sep(k) = False
        name(k) = xForm.GetTranslation("All", "Ribbon")
        code(k) = "SelectAll"
        altKey(k) = "A"
        ' The All button above sets the same shortcut, Ctrl+A.
        key(k) = "Ctrl+A"
        tooltip(k) = xForm.GetTranslation("Select all objects.", "Ribbon")
        imageArray(k) = My.Resources.miSelectAll16

        ' Same argument order as the View drop-down, with the alt-key array ahead of the key
        ' array.
        AddGeneralDropDownButton(panel, t, n, c, tt, tts, i, k1, sep, name, code, altKey, key, tooltip, imageArray, False)

        '------------------------------------------------------------------------------------------

        'Submenu for Coordinate Specification

        t = "Select"
        ' n is the same string as code(6) of the Select drop-down. t is that drop-down's
        ' untranslated Name, not its displayed text. These two strings are the only link in this
        ' method between the submenu and its parent row.
        n = "SelectCoordinateSpecification"
        ' 5 commands plus a separator at 3. k1 is reused from the drop-down above, whose list was
        ' 16 rows long.
        k1 = 6

        ' New plural arrays are declared because the singular ones still hold the Select drop-down
        ' list just passed on. From here on, every list reallocates these same arrays with New
        ' before filling them.
        Dim seps(k1) As Boolean
        ' With k1 = 6 each plural array runs from 0 to 6. Index 0 is left unset, as in every list.
        Dim names(k1) As String
        Dim codes(k1) As String
        ' No row in this submenu sets a shortcut, so keys stays all Nothing.
        Dim keys(k1) As String
        Dim altKeys(k1) As String
        Dim tooltips(k1) As String
        Dim images(k1) As Image

        ' k goes back to 1 here. This list and the Select list just passed therefore both use
        ' indices 1 to 6, but they live in different arrays.
        k = 1
        seps(k) = False
        names(k) = xForm.GetTranslation("3D Box", "Ribbon")
        codes(k) = "Select3DBox"
        ' The alt keys in this submenu are 3, R, X, Z and Y. The last three are the plane letter
        ' in each Click Joint row, not the first letter of its name.
        altKeys(k) = "3"
        tooltips(k) = xForm.GetTranslation("Select objects in 3D view in a drawn 3D box.", "Ribbon")
        images(k) = My.Resources.miSelectCoordSpec3DBox16

        k = 2
        seps(k) = False
        names(k) = xForm.GetTranslation("Specified Coordinate Range", "Ribbon")
        codes(k) = "SelectSpecifiedCoordinateRange"
        altKeys(k) = "R"
        tooltips(k) = xForm.GetTranslation("Select objects in a specified coordinate range.", "Ribbon")
        images(k) = My.Resources.miSelectCoordSpecSpecifiedCoordinateRange16

        k = 3
        seps(k) = True

        k = 4
        seps(k) = False
        names(k) = xForm.GetTranslation("Click Joint In XY Plane", "Ribbon")
        codes(k) = "SelectClickJointInXYPlane"
        altKeys(k) = "X"
        tooltips(k) = xForm.GetTranslation("Select objects in an XY plane by clicking a point in that plane.", "Ribbon")
        images(k) = My.Resources.miSelectCoordSpecClickJointInXYPlane16

        k = 5
        seps(k) = False
        names(k) = xForm.GetTranslation("Click Joint In XZ Plane", "Ribbon")
        codes(k) = "SelectClickJointInXZPlane"
        altKeys(k) = "Z"
        tooltips(k) = xForm.GetTranslation("Select objects in an XZ plane by clicking a point in that plane.", "Ribbon")
        images(k) = My.Resources.miSelectCoordSpecClickJointInXZPlane16

        k = 6
        seps(k) = False
        names(k) = xForm.GetTranslation("Click Joint In YZ Plane", "Ribbon")
        codes(k) = "SelectClickJointInYZPlane"
        altKeys(k) = "Y"
        tooltips(k) = xForm.GetTranslation("Select objects in an YZ plane by clicking a point in that plane.", "Ribbon")
        images(k) = My.Resources.miSelectCoordSpecClickJointInYZPlane16

        ' AddSubMenu gets the same row arrays, in the same order, as AddGeneralDropDownButton, but
        ' no access letter, titles, 32-pixel image or closing Boolean. Its parent is named only by
        ' t and n. Here, Select and SelectCoordinateSpecification point at row 6 of the Select
        ' drop-down.
        AddSubMenu(panel, t, n, k1, seps, names, codes, altKeys, keys, tooltips, images)

        '------------------------------------------------------------------------------------------

        'Submenu for Lines Parallel To

        t = "Select"
        ' n repeats code(8) of the Select drop-down, and t is that drop-down's Name.
        n = "SelectLinesParallelTo"
        ' Two commands, no separators.
        k1 = 2

        ' Reallocating clears every slot, so no separator flag, shortcut or alt key from the
        ' previous list carries over into this one.
        seps = New Boolean(k1) {}
        ' With k1 = 2 each array now runs from 0 to 2. The six rows of the previous submenu are no
        ' longer held by these variables.
        names = New String(k1) {}
        codes = New String(k1) {}
        keys = New String(k1) {}
        altKeys = New String(k1) {}
        tooltips = New String(k1) {}
        images = New Image(k1) {}

        k = 1
        seps(k) = False
        names(k) = xForm.GetTranslation("Click Straight Line Object", "Ribbon")
        codes(k) = "SelectClickStraightLineObject"
        altKeys(k) = "S"
        tooltips(k) = xForm.GetTranslation("Select line objects parallel to a clicked straight line object.", "Ribbon")
        images(k) = My.Resources.miSelectLinesParallelToStraightLineObject16

        k = 2
        seps(k) = False
        names(k) = xForm.GetTranslation("Coordinate Axes or Plane", "Ribbon")
        codes(k) = "SelectCoordinateAxesOrPlane"
        altKeys(k) = "A"
        tooltips(k) = xForm.GetTranslation("Select line objects parallel to a coordinate axis or plane.", "Ribbon")
        images(k) = My.Resources.miSelectLinesParallelToCoordAxesOrPlane16

        ' The same variables are passed again. The arrays were reallocated with upper bound 2, so
        ' rows 3 to 6 of the Coordinate Specification submenu cannot leak into this call.
        AddSubMenu(panel, t, n, k1, seps, names, codes, altKeys, keys, tooltips, images)

        '------------------------------------------------------------------------------------------

        'Submenu for Properties

        t = "Select"
        ' n repeats code(10) of the Select drop-down.
        n = "SelectProperties"
        ' Eight commands, no separators.
        k1 = 8

        ' Eight rows, so each array is sized 0 to 8.
        seps = New Boolean(k1) {}
        names = New String(k1) {}
        codes = New String(k1) {}
        keys = New String(k1) {}
        altKeys = New String(k1) {}
        tooltips = New String(k1) {}
        images = New Image(k1) {}

        k = 1
        seps(k) = False
        names(k) = xForm.GetTranslation("Material Properties", "Ribbon")
        codes(k) = "SelectMaterialProperties"
        ' Each Properties row's alt key is the first letter of its object kind: M, F, C, T, A, S
        ' and L. The last row takes D, since Link Properties already holds L.
        altKeys(k) = "M"
        tooltips(k) = xForm.GetTranslation("Select objects by material property.", "Ribbon")
        images(k) = My.Resources.miSelectMaterialProperties16

        k = 2
        seps(k) = False
        names(k) = xForm.GetTranslation("Frame Sections", "Ribbon")
        codes(k) = "SelectFrameSections"
        altKeys(k) = "F"
        tooltips(k) = xForm.GetTranslation("Select frame objects by section property.", "Ribbon")
        images(k) = My.Resources.miSelectFrameSectionProperties16

        k = 3
        seps(k) = False
        names(k) = xForm.GetTranslation("Cable Properties", "Ribbon")
        codes(k) = "SelectCableProperties"
        altKeys(k) = "C"
        tooltips(k) = xForm.GetTranslation("Select cable objects by section property.", "Ribbon")
        images(k) = My.Resources.miSelectCableProperties16

        k = 4
        seps(k) = False
        names(k) = xForm.GetTranslation("Tendon Properties", "Ribbon")
        codes(k) = "SelectTendonProperties"
        altKeys(k) = "T"
        tooltips(k) = xForm.GetTranslation("Select tendon objects by section property.", "Ribbon")
        images(k) = My.Resources.miSelectTendonProperties16

        k = 5
        seps(k) = False
        names(k) = xForm.GetTranslation("Area Sections", "Ribbon")
        codes(k) = "SelectAreaSections"
        altKeys(k) = "A"
        tooltips(k) = xForm.GetTranslation("Select area objects by section property.", "Ribbon")
        images(k) = My.Resources.miSelectAreaSectionProperties16

        k = 6
        seps(k) = False
        names(k) = xForm.GetTranslation("Solid Properties", "Ribbon")
        codes(k) = "SelectSolidProperties"
        altKeys(k) = "S"
        tooltips(k) = xForm.GetTranslation("Select solid objects by section property.", "Ribbon")
        images(k) = My.Resources.miSelectSolidProperties16

        k = 7
        seps(k) = False
        names(k) = xForm.GetTranslation("Link Properties", "Ribbon")
        codes(k) = "SelectLinkProperties"
        altKeys(k) = "L"
        tooltips(k) = xForm.GetTranslation("Select link objects by property.", "Ribbon")
        images(k) = My.Resources.miSelectLinkProperties16

        k = 8
        seps(k) = False
        names(k) = xForm.GetTranslation("Frequency Dependent Link Properties", "Ribbon")
        codes(k) = "SelectFrequencyDependentLinkProperties"
        altKeys(k) = "D"
        tooltips(k) = xForm.GetTranslation("Select link objects by frequency dependent link property.", "Ribbon")
        images(k) = My.Resources.miSelectFrequencyDependentLinkProperties16

        ' The parent is row 10 of the Select drop-down, the third of the four rows that sit alone
        ' between separators.
        AddSubMenu(panel, t, n, k1, seps, names, codes, altKeys, keys, tooltips, images)

        '------------------------------------------------------------------------------------------

        'Submenu for Assignments

        t = "Select"
        ' n repeats code(12) of the Select drop-down.
        n = "SelectAssignments"
        k1 = 2

        seps = New Boolean(k1) {}
        names = New String(k1) {}
        codes = New String(k1) {}
        keys = New String(k1) {}
        altKeys = New String(k1) {}
        tooltips = New String(k1) {}
        images = New Image(k1) {}

        k = 1
        seps(k) = False
        names(k) = xForm.GetTranslation("Joint Supports", "Ribbon")
        ' The visible name says Joint while the code says Point. Editing one does not change the
        ' other.
        codes(k) = "SelectPointSupports"
        altKeys(k) = "S"
        tooltips(k) = xForm.GetTranslation("Select point objects with specified support types.", "Ribbon")
        images(k) = My.Resources.miSelectJointSupportAssignments16

        k = 2
        seps(k) = False
        names(k) = xForm.GetTranslation("Joint Constraints", "Ribbon")
        codes(k) = "SelectPointConstraints"
        altKeys(k) = "C"
        tooltips(k) = xForm.GetTranslation("Select point objects with specified constraints.", "Ribbon")
        images(k) = My.Resources.miSelectJointConstraintAssignments16

        ' This is the last Select submenu. The Deselect drop-down is built next, reusing t, n, c,
        ' tt, tts, i and the plural arrays.
        AddSubMenu(panel, t, n, k1, seps, names, codes, altKeys, keys, tooltips, images)

        '------------------------------------------------------------------------------------------

        'Deselect drop down button 
        '-----------------------------------------------------------------------------

        t = xForm.GetTranslation("Deselect", "Ribbon")
        ' The Deselect drop-down mirrors the Select list: same row count, same separator positions
        ' and the same images, with each code prefixed Deselect.
        n = "Deselect"
        ' T is Deselect's access letter. It differs from Select's L and from the More drop-down's
        ' O on the same panel.
        c = "T"
        tt = xForm.GetTranslation("Deselect", "Ribbon")
        tts = xForm.GetTranslation("Click this button for deselect options.", "Ribbon")
        i = My.Resources.miDeselect32
        ' 11 commands plus separators at 5, 7, 9, 11 and 13, as in the Select list.
        k1 = 16

        seps = New Boolean(k1) {}
        names = New String(k1) {}
        codes = New String(k1) {}
        ' keys is reallocated but never filled. None of the Deselect rows has a shortcut, unlike
        ' Poly, Intersecting Poly, Intersecting Line, Groups, Labels and All in the Select list.
        keys = New String(k1) {}
        altKeys = New String(k1) {}
        tooltips = New String(k1) {}
        images = New Image(k1) {}

        k = 1
        seps(k) = False
        names(k) = xForm.GetTranslation("Pointer/Window", "Ribbon")
        codes(k) = "DeselectPointerWindow"
        ' The Deselect rows reuse the Select rows' alt keys letter for letter: W, G, N, I, C, L,
        ' P, S, G, B and A. This includes G twice, at rows 2 and 14.
        altKeys(k) = "W"
        tooltips(k) = xForm.GetTranslation("Deselect objects by clicking on them or windowing around them.", "Ribbon")
        images(k) = My.Resources.miSelectPointer16

        k = 2
        seps(k) = False
        names(k) = xForm.GetTranslation("Poly", "Ribbon")
        codes(k) = "DeselectPoly"
        altKeys(k) = "G"
        tooltips(k) = xForm.GetTranslation("Deselect objects by drawing a polygon around them.", "Ribbon")
        images(k) = My.Resources.miSelectUsingPolygon16

        k = 3
        seps(k) = False
        names(k) = xForm.GetTranslation("Intersecting Poly", "Ribbon")
        codes(k) = "DeselectIntersectingPoly"
        altKeys(k) = "N"
        tooltips(k) = xForm.GetTranslation("Deselect objects by drawing a polygon around or through them.", "Ribbon")
        images(k) = My.Resources.miSelectUsingIntersectingPolygon16

        k = 4
        seps(k) = False
        names(k) = xForm.GetTranslation("Intersecting Line", "Ribbon")
        codes(k) = "DeselectIntersectingLine"
        altKeys(k) = "I"
        tooltips(k) = xForm.GetTranslation("Deselect all objects that intersect a multi-segmented line.", "Ribbon")
        images(k) = My.Resources.miSelectUsingIntersectingLine16

        k = 5
        seps(k) = True

        k = 6
        seps(k) = False
        names(k) = xForm.GetTranslation("Coordinate Specification", "Ribbon")
        codes(k) = "DeselectCoordinateSpecification"
        altKeys(k) = "C"
        tooltips(k) = xForm.GetTranslation("Provides options to deselect by coordinates.", "Ribbon")
        images(k) = My.Resources.miSelectUsingCoordinateSpecification16

        k = 7
        seps(k) = True

        k = 8
        seps(k) = False
        names(k) = xForm.GetTranslation("Deselect Lines Parallel To", "Ribbon")
        codes(k) = "DeselectLinesParallelTo"
        altKeys(k) = "L"
        tooltips(k) = xForm.GetTranslation("Provides options to deselect lines parallel to other items.", "Ribbon")
        images(k) = My.Resources.miSelectLinesParallelTo16

        k = 9
        seps(k) = True

        k = 10
        seps(k) = False
        names(k) = xForm.GetTranslation("Properties", "Ribbon")
        codes(k) = "DeselectProperties"
        altKeys(k) = "P"
        tooltips(k) = xForm.GetTranslation("Provides options to deselect objects by their properties.", "Ribbon")
        images(k) = My.Resources.miSelectProperties16

        k = 11
        seps(k) = True

        k = 12
        seps(k) = False
        names(k) = xForm.GetTranslation("Assignments", "Ribbon")
        codes(k) = "DeselectAssignments"
        altKeys(k) = "S"
        tooltips(k) = xForm.GetTranslation("Provides options to deselect objects by their assignments.", "Ribbon")
        images(k) = My.Resources.miSelectAssignments16

        k = 13
        seps(k) = True

        k = 14
        seps(k) = False
        names(k) = xForm.GetTranslation("Groups", "Ribbon")
        codes(k) = "DeselectGroups"
        altKeys(k) = "G"
        tooltips(k) = xForm.GetTranslation("Deselect objects by group.", "Ribbon")
        images(k) = My.Resources.miSelectGroups16

        k = 15
        seps(k) = False
        names(k) = xForm.GetTranslation("Labels", "Ribbon")
        codes(k) = "DeselectLabels"
        altKeys(k) = "B"
        tooltips(k) = xForm.GetTranslation("Deselect objects by their labels.", "Ribbon")
        images(k) = My.Resources.miSelectLabels16

        k = 16
        seps(k) = False
        names(k) = xForm.GetTranslation("All", "Ribbon")
        codes(k) = "DeselectAll"
        altKeys(k) = "A"
        tooltips(k) = xForm.GetTranslation("Deselect all objects.", "Ribbon")
        images(k) = My.Resources.miSelectAll16

        ' After this call, the plural arrays are reallocated for each Deselect submenu, so the
        ' local variables stop holding this 16-row list.
        AddGeneralDropDownButton(panel, t, n, c, tt, tts, i, k1, seps, names, codes, altKeys, keys, tooltips, images, False)

        '------------------------------------------------------------------------------------------

        'Submenu for Coordinate Specification

        t = "Deselect"
        ' n repeats code(6) of the Deselect drop-down, and t is that drop-down's untranslated
        ' Name.
        n = "DeselectCoordinateSpecification"
        ' The Deselect submenus repeat the Select submenus' sizes in the same order: 6, 2, 8 and 2
        ' rows.
        k1 = 6

        seps = New Boolean(k1) {}
        names = New String(k1) {}
        codes = New String(k1) {}
        keys = New String(k1) {}
        altKeys = New String(k1) {}
        tooltips = New String(k1) {}
        images = New Image(k1) {}

        k = 1
        seps(k) = False
        names(k) = xForm.GetTranslation("3D Box", "Ribbon")
        codes(k) = "Deselect3DBox"
        altKeys(k) = "3"
        tooltips(k) = xForm.GetTranslation("Deselect objects in 3D view in a drawn 3D box.", "Ribbon")
        images(k) = My.Resources.miSelectCoordSpec3DBox16

        k = 2
        seps(k) = False
        names(k) = xForm.GetTranslation("Specified Coordinate Range", "Ribbon")
        codes(k) = "DeselectSpecifiedCoordinateRange"
        altKeys(k) = "R"
        tooltips(k) = xForm.GetTranslation("Deselect objects in a specified coordinate range.", "Ribbon")
        images(k) = My.Resources.miSelectCoordSpecSpecifiedCoordinateRange16

        k = 3
        seps(k) = True

        k = 4
        seps(k) = False
        names(k) = xForm.GetTranslation("Click Joint In XY Plane", "Ribbon")
        codes(k) = "DeselectClickJointInXYPlane"
        altKeys(k) = "X"
        tooltips(k) = xForm.GetTranslation("Deselect objects in an XY plane by clicking a point in that plane.", "Ribbon")
        images(k) = My.Resources.miSelectCoordSpecClickJointInXYPlane16

        k = 5
        seps(k) = False
        names(k) = xForm.GetTranslation("Click Joint In XZ Plane", "Ribbon")
        codes(k) = "DeselectClickJointInXZPlane"
        altKeys(k) = "Z"
        tooltips(k) = xForm.GetTranslation("Deselect objects in an XZ plane by clicking a point in that plane.", "Ribbon")
        images(k) = My.Resources.miSelectCoordSpecClickJointInXZPlane16

        k = 6
        seps(k) = False
        names(k) = xForm.GetTranslation("Click Joint In YZ Plane", "Ribbon")
        codes(k) = "DeselectClickJointInYZPlane"
        altKeys(k) = "Y"
        tooltips(k) = xForm.GetTranslation("Deselect objects in an YZ plane by clicking a point in that plane.", "Ribbon")
        images(k) = My.Resources.miSelectCoordSpecClickJointInYZPlane16

        ' Each Deselect submenu passes t = Deselect, which matches the drop-down Name set above,
        ' and an n equal to row 6, 8, 10 or 12 of the Deselect list. Here t is Deselect and n is
        ' row 6's code.
        AddSubMenu(panel, t, n, k1, seps, names, codes, altKeys, keys, tooltips, images)

        '------------------------------------------------------------------------------------------

        'Submenu for Lines Parallel To

        t = "Deselect"
        ' n repeats code(8) of the Deselect drop-down.
        n = "DeselectLinesParallelTo"
        k1 = 2

        seps = New Boolean(k1) {}
        names = New String(k1) {}
        codes = New String(k1) {}
        keys = New String(k1) {}
        altKeys = New String(k1) {}
        tooltips = New String(k1) {}
        images = New Image(k1) {}

        k = 1
        seps(k) = False
        names(k) = xForm.GetTranslation("Click Straight Line Object", "Ribbon")
        codes(k) = "DeselectClickStraightLineObject"
        altKeys(k) = "S"
        tooltips(k) = xForm.GetTranslation("Deselect line objects parallel to a clicked straight line object.", "Ribbon")
        images(k) = My.Resources.miSelectLinesParallelToStraightLineObject16

        k = 2
        seps(k) = False
        names(k) = xForm.GetTranslation("Coordinate Axes or Plane", "Ribbon")
        codes(k) = "DeselectCoordinateAxesOrPlane"
        altKeys(k) = "A"
        tooltips(k) = xForm.GetTranslation("Deselect line objects parallel to a coordinate axis or plane.", "Ribbon")
        images(k) = My.Resources.miSelectLinesParallelToCoordAxesOrPlane16

        AddSubMenu(panel, t, n, k1, seps, names, codes, altKeys, keys, tooltips, images)

        '------------------------------------------------------------------------------------------

        'Submenu for Properties

        t = "Deselect"
        ' n repeats code(10) of the Deselect drop-down.
        n = "DeselectProperties"
        k1 = 8

        seps = New Boolean(k1) {}
        names = New String(k1) {}
        codes = New String(k1) {}
        keys = New String(k1) {}
        altKeys = New String(k1) {}
        tooltips = New String(k1) {}
        images = New Image(k1) {}

        k = 1
        seps(k) = False
        names(k) = xForm.GetTranslation("Material Properties", "Ribbon")
        codes(k) = "DeselectMaterialProperties"
        altKeys(k) = "M"
        tooltips(k) = xForm.GetTranslation("Deselect objects by material property.", "Ribbon")
        images(k) = My.Resources.miSelectMaterialProperties16

        k = 2
        seps(k) = False
        names(k) = xForm.GetTranslation("Frame Sections", "Ribbon")
        codes(k) = "DeselectFrameSections"
        altKeys(k) = "F"
        tooltips(k) = xForm.GetTranslation("Deselect frame objects by section property.", "Ribbon")
        images(k) = My.Resources.miSelectFrameSectionProperties16

        k = 3
        seps(k) = False
        names(k) = xForm.GetTranslation("Cable Properties", "Ribbon")
        codes(k) = "DeselectCableProperties"
        altKeys(k) = "C"
        tooltips(k) = xForm.GetTranslation("Deselect cable objects by section property.", "Ribbon")
        images(k) = My.Resources.miSelectCableProperties16

        k = 4
        seps(k) = False
        names(k) = xForm.GetTranslation("Tendon Properties", "Ribbon")
        codes(k) = "DeselectTendonProperties"
        altKeys(k) = "T"
        tooltips(k) = xForm.GetTranslation("Deselect tendon objects by section property.", "Ribbon")
        images(k) = My.Resources.miSelectTendonProperties16

        k = 5
        seps(k) = False
        names(k) = xForm.GetTranslation("Area Sections", "Ribbon")
        codes(k) = "DeselectAreaSections"
        altKeys(k) = "A"
        tooltips(k) = xForm.GetTranslation("Deselect area objects by section property.", "Ribbon")
        images(k) = My.Resources.miSelectAreaSectionProperties16

        k = 6
        seps(k) = False
        names(k) = xForm.GetTranslation("Solid Properties", "Ribbon")
        codes(k) = "DeselectSolidProperties"
        altKeys(k) = "S"
        tooltips(k) = xForm.GetTranslation("Deselect solid objects by section property.", "Ribbon")
        images(k) = My.Resources.miSelectSolidProperties16

        k = 7
        seps(k) = False
        names(k) = xForm.GetTranslation("Link Properties", "Ribbon")
        codes(k) = "DeselectLinkProperties"
        altKeys(k) = "L"
        tooltips(k) = xForm.GetTranslation("Deselect link objects by property.", "Ribbon")
        images(k) = My.Resources.miSelectLinkProperties16

        k = 8
        seps(k) = False
        names(k) = xForm.GetTranslation("Frequency Dependent Link Properties", "Ribbon")
        codes(k) = "DeselectFrequencyDependentLinkProperties"
        altKeys(k) = "D"
        tooltips(k) = xForm.GetTranslation("Deselect link objects by frequency dependent link property.", "Ribbon")
        images(k) = My.Resources.miSelectFrequencyDependentLinkProperties16

        AddSubMenu(panel, t, n, k1, seps, names, codes, altKeys, keys, tooltips, images)

        '------------------------------------------------------------------------------------------

        'Submenu for Assignments

        t = "Deselect"
        ' n repeats code(12) of the Deselect drop-down.
        n = "DeselectAssignments"
        k1 = 2

        seps = New Boolean(k1) {}
        names = New String(k1) {}
        codes = New String(k1) {}
        keys = New String(k1) {}
        altKeys = New String(k1) {}
        tooltips = New String(k1) {}
        images = New Image(k1) {}

        k = 1
        seps(k) = False
        names(k) = xForm.GetTranslation("Joint Supports", "Ribbon")
        ' As in the Select version, the codes say Point where the visible names say Joint.
        codes(k) = "DeselectPointSupports"
        altKeys(k) = "S"
        tooltips(k) = xForm.GetTranslation("Deselect point objects with specified support types.", "Ribbon")
        images(k) = My.Resources.miSelectJointSupportAssignments16

        k = 2
        seps(k) = False
        names(k) = xForm.GetTranslation("Joint Constraints", "Ribbon")
        codes(k) = "DeselectPointConstraints"
        altKeys(k) = "C"
        tooltips(k) = xForm.GetTranslation("Deselect point objects with specified constraints.", "Ribbon")
        images(k) = My.Resources.miSelectJointConstraintAssignments16

        AddSubMenu(panel, t, n, k1, seps, names, codes, altKeys, keys, tooltips, images)

        '------------------------------------------------------------------------------------------

        t = xForm.GetTranslation("More", "Ribbon")
        ' The View and Display panels also add a drop-down named More. Only the panel passed with
        ' each call tells them apart.
        n = "More"
        ' O is this panel's third access letter. The View More drop-down uses M, and the Display
        ' More drop-down uses R.
        c = "O"
        tt = xForm.GetTranslation("More", "Ribbon")
        tts = xForm.GetTranslation("Click this button for for more select/deselect options.", "Ribbon")
        i = My.Resources.miSelectMore32
        ' Two commands, no separators.
        k1 = 2

        seps = New Boolean(k1) {}
        names = New String(k1) {}
        codes = New String(k1) {}
        keys = New String(k1) {}
        altKeys = New String(k1) {}
        tooltips = New String(k1) {}
        images = New Image(k1) {}

        k = 1
        seps(k) = False
        names(k) = xForm.GetTranslation("Select Using Tables", "Ribbon")
        ' Select Using Tables has one code, and its tooltip covers both selecting and deselecting.
        ' There is no Deselect-prefixed counterpart in this list.
        codes(k) = "SelectUsingTables"
        altKeys(k) = "T"
        tooltips(k) = xForm.GetTranslation("Select/deselect using tables.", "Ribbon")
        images(k) = My.Resources.miSelectUsingTables16

        k = 2
        seps(k) = False
        names(k) = xForm.GetTranslation("Invert Selection", "Ribbon")
        codes(k) = "InvertSelection"
        altKeys(k) = "I"
        ' Ctrl+K is set nowhere else in this method.
        keys(k) = "Ctrl+K"
        tooltips(k) = xForm.GetTranslation("Deselect all selected objects and select all unselected objects.", "Ribbon")
        images(k) = My.Resources.miInvertSelection16

        ' This third drop-down passes k1 = 2. No AddSubMenu call names it as parent, so it is the
        ' last list on the Select panel.
        AddGeneralDropDownButton(panel, t, n, c, tt, tts, i, k1, seps, names, codes, altKeys, keys, tooltips, images, False)

        ' The Select panel joins the tab only after eleven calls have received it: three
        ' drop-downs and eight submenus.
        tab.Panels.Add(panel)

        'Display ribbon panel 
        '--------------------------------------------------

        panel = New RibbonPanel()
        ' The Display panel has twelve compact buttons, each with a shortcut. They are followed by
        ' the NamedDisplay and More drop-downs, then two submenus under More.
        panel.Text = xForm.GetTranslation("Display", "Ribbon")
        panel.Name = "Display"
        panel.ButtonMoreVisible = False
        panel.Image = My.Resources.miDisplay32

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "ShowUndeformedShape"
        ' The Display AltKeys are DU, DL, DT, DF, DD, DI, DM, DR, DC, DS, DO and DK, all distinct.
        ' A new Display button needs a letter not yet paired with D.
        button.AltKey = "DU"
        button.ShortCutKey = "F4"
        button.SmallImage = My.Resources.miShowUndeformedShape16
        button.ToolTipTitle = xForm.GetTranslation("Show Undeformed Shape", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Show the undeformed shape (also clears display of assignments).", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "ShowBridgeLoads"
        button.AltKey = "DL"
        button.ShortCutKey = "Shift+F4"
        button.SmallImage = My.Resources.miLoadDefinitionArea16
        button.ToolTipTitle = xForm.GetTranslation("Show Bridge Loads", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Show bridge point, line and area load assignments.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "ShowTables"
        button.AltKey = "DT"
        ' Ctrl+T appears only on this button. It is the only Display shortcut that does not use a
        ' function key.
        button.ShortCutKey = "Ctrl+T"
        button.SmallImage = My.Resources.miShowTables16
        button.ToolTipTitle = xForm.GetTranslation("Show Tables", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Show tabulated data.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "ShowBridgeSuperstructureForcesStresses"
        button.AltKey = "DF"
        ' F10, Shift+F10 and Ctrl+Shift+F10 on the next three buttons are the only place in the
        ' method where one key is used with three modifier combinations.
        button.ShortCutKey = "F10"
        button.SmallImage = My.Resources.miShowBridgeSuperstructureForcesStresses16
        button.ToolTipTitle = xForm.GetTranslation("Show Bridge Superstructure Forces/Stresses", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Show bridge superstructure forces, stresses and design results.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "ShowBridgeSuperstructureDesignResults"
        ' DF was taken by the forces button just above, and this button uses DD.
        button.AltKey = "DD"
        button.ShortCutKey = "Shift+F10"
        button.SmallImage = My.Resources.miShowBridgeSuperstructureDesignResults16
        button.ToolTipTitle = xForm.GetTranslation("Show Bridge Superstructure Design Results", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Show bridge superstructure design results and forces, stresses.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "ShowInfluenceLinesSurfaces"
        button.AltKey = "DI"
        button.ShortCutKey = "Ctrl+Shift+F10"
        button.SmallImage = My.Resources.miShowInfluenceLinesSurfaces16
        button.ToolTipTitle = xForm.GetTranslation("Show Influence Lines/Surfaces", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Show moving load influence lines and surfaces.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "ShowDeformedShape"
        button.AltKey = "DM"
        button.ShortCutKey = "F6"
        button.SmallImage = My.Resources.miShowDeformedShape16
        button.ToolTipTitle = xForm.GetTranslation("Show Deformed Shape", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Show the displaced shape.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "ShowJointReactionForces"
        button.AltKey = "DR"
        button.ShortCutKey = "Shift+F6"
        button.SmallImage = My.Resources.miShowJointReactionForces16
        button.ToolTipTitle = xForm.GetTranslation("Show Joint Reaction Forces", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Show joint reaction forces.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "ShowFrameCableTendonForceDiagrams"
        button.AltKey = "DC"
        button.ShortCutKey = "F7"
        button.SmallImage = My.Resources.miShowFrameForceDiagrams16
        button.ToolTipTitle = xForm.GetTranslation("Show Frame/Cable/Tendon Force Diagrams", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Show force diagrams for frame, cable and tendon objects.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "ShowShellForceStressPlots"
        button.AltKey = "DS"
        button.ShortCutKey = "Shift+F7"
        button.SmallImage = My.Resources.miShowShellForceStressPlots16
        button.ToolTipTitle = xForm.GetTranslation("Show Shell Force/Stress Plots", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Show force/stress plots for shell-type area objects.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "ShowSolidStressPlots"
        button.AltKey = "DO"
        button.ShortCutKey = "F8"
        button.SmallImage = My.Resources.miShowSolidStressPlots16
        button.ToolTipTitle = xForm.GetTranslation("Show Solid Stress Plots", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Show stress plots for solid objects.", "Ribbon")
        panel.Items.Add(button)

        button = New RibbonButton()
        button.MaxSizeMode = RibbonElementSizeMode.Compact
        button.Name = "ShowLinkForceDiagrams"
        button.AltKey = "DK"
        button.ShortCutKey = "Shift+F8"
        button.SmallImage = My.Resources.miShowLinkForceDiagrams16
        button.ToolTipTitle = xForm.GetTranslation("Show Link Force Diagrams", "Ribbon")
        button.ToolTip = xForm.GetTranslation("Show force diagrams for link objects.", "Ribbon")
        panel.Items.Add(button)

        t = xForm.GetTranslation("Named Display", "Ribbon")
        ' NamedDisplay is a separate drop-down Name. No AddSubMenu call passes it as t, so its
        ' three rows get no submenus from here.
        n = "NamedDisplay"
        c = "N"
        tt = xForm.GetTranslation("Named Display", "Ribbon")
        tts = xForm.GetTranslation("Click this button for named display options.", "Ribbon")
        i = My.Resources.miNamedDisplay32
        ' Three commands, no separators. keys stays all Nothing.
        k1 = 3

        seps = New Boolean(k1) {}
        names = New String(k1) {}
        codes = New String(k1) {}
        keys = New String(k1) {}
        altKeys = New String(k1) {}
        tooltips = New String(k1) {}
        images = New Image(k1) {}

        k = 1
        seps(k) = False
        ' The visible name mentions Display/View, but the code is SaveNamedDisplay. There is no
        ' separate save-view code.
        names(k) = xForm.GetTranslation("Save Named Display/View", "Ribbon")
        codes(k) = "SaveNamedDisplay"
        altKeys(k) = "S"
        tooltips(k) = xForm.GetTranslation("Save the current window display settings.", "Ribbon")
        images(k) = My.Resources.miSaveNamedDisplay16

        k = 2
        seps(k) = False
        names(k) = xForm.GetTranslation("Show Named Display", "Ribbon")
        codes(k) = "ShowNamedDisplay"
        altKeys(k) = "H"
        tooltips(k) = xForm.GetTranslation("Show a named display in the current window.", "Ribbon")
        images(k) = My.Resources.miShowNamedDisplay16

        k = 3
        seps(k) = False
        names(k) = xForm.GetTranslation("Show Named View", "Ribbon")
        codes(k) = "ShowNamedView"
        altKeys(k) = "V"
        tooltips(k) = xForm.GetTranslation("Show a named view in the current window (display direction and zoom).", "Ribbon")
        images(k) = My.Resources.miShowNameView16

        ' N and R are the access letters of the two Display drop-downs. Neither collides with the
        ' D-prefixed button AltKeys.
        AddGeneralDropDownButton(panel, t, n, c, tt, tts, i, k1, seps, names, codes, altKeys, keys, tooltips, images, False)

        t = xForm.GetTranslation("More", "Ribbon")
        n = "More"
        ' The access letter R sits beside N from the NamedDisplay drop-down. M and O, used by the
        ' other two More drop-downs, are not used here.
        c = "R"
        tt = xForm.GetTranslation("More", "Ribbon")
        tts = xForm.GetTranslation("Click this button to show more display options.", "Ribbon")
        i = My.Resources.miDisplay32

        ' Release builds get 15 rows: 11 commands plus separators at 3, 5, 11 and 14. Other builds
        ' get 18, adding a separator at 16 and the two placeholder entries at 17 and 18.
        If xApplication.ProgramForRelease Then
            ' In a release build, k1 is 15 and the arrays below run from 0 to 15. Rows 1 to 15
            ' fill them completely.
            k1 = 15
        Else
            ' In any other build, k1 is 18 and the arrays run from 0 to 18. Indices 16 to 18 are
            ' filled by the If block after row 15.
            k1 = 18
        End If

        ' The arrays are sized only after the build test, so in release builds indices 16 to 18 do
        ' not exist.
        seps = New Boolean(k1) {}
        ' The size is read from k1 at this moment, so the branch above must run before any of
        ' these reallocations.
        names = New String(k1) {}
        codes = New String(k1) {}
        keys = New String(k1) {}
        altKeys = New String(k1) {}
        tooltips = New String(k1) {}
        images = New Image(k1) {}

        k = 1
        seps(k) = False
        names(k) = xForm.GetTranslation("Show Load Assignments", "Ribbon")
        ' Row 1's code is the n of the first Display submenu below, and row 2's code is the n of
        ' the second. Both rows are below index 15, so they exist in every build.
        codes(k) = "ShowLoadAssignments"
        altKeys(k) = "L"
        tooltips(k) = xForm.GetTranslation("Show load assignments to objects.", "Ribbon")
        images(k) = My.Resources.miShowLoadAssignments16

        k = 2
        seps(k) = False
        names(k) = xForm.GetTranslation("Show Miscellaneous Assignments", "Ribbon")
        codes(k) = "ShowMiscellaneousAssignments"
        altKeys(k) = "M"
        tooltips(k) = xForm.GetTranslation("Show miscellaneous assignments to objects.", "Ribbon")
        images(k) = My.Resources.miShowMiscellaneousAssignments16

        k = 3
        seps(k) = True

        k = 4
        seps(k) = False
        names(k) = xForm.GetTranslation("Show Lanes", "Ribbon")
        codes(k) = "ShowLanes"
        ' L is already row 1's alt key, and Show Lanes takes W.
        altKeys(k) = "W"
        tooltips(k) = xForm.GetTranslation("Show lanes.", "Ribbon")
        images(k) = My.Resources.miShowLanes16

        k = 5
        seps(k) = True

        k = 6
        seps(k) = False
        names(k) = xForm.GetTranslation("Show Plot Functions", "Ribbon")
        codes(k) = "ShowPlotFunctions"
        altKeys(k) = "F"
        tooltips(k) = xForm.GetTranslation("Show plot function input and result plots.", "Ribbon")
        images(k) = My.Resources.miShowPlotFunctions16

        k = 7
        seps(k) = False
        names(k) = xForm.GetTranslation("Show Static Pushover Curve", "Ribbon")
        codes(k) = "ShowStaticPushoverCurve"
        altKeys(k) = "P"
        tooltips(k) = xForm.GetTranslation("Show static pushover curve result plots.", "Ribbon")
        images(k) = My.Resources.miShowStaticPushoverCurve16

        k = 8
        seps(k) = False
        names(k) = xForm.GetTranslation("Show Hinge Results", "Ribbon")
        codes(k) = "ShowHingeResults"
        altKeys(k) = "H"
        tooltips(k) = xForm.GetTranslation("Show frame hinge result plots.", "Ribbon")
        images(k) = My.Resources.miShowHingeResults16

        k = 9
        seps(k) = False
        names(k) = xForm.GetTranslation("Show Response Spectrum Curves", "Ribbon")
        codes(k) = "ShowResponseSpectrumCurves"
        altKeys(k) = "R"
        tooltips(k) = xForm.GetTranslation("Show response spectrum curves generated at specified points from time history results.", "Ribbon")
        images(k) = My.Resources.miShowResponseSpectrumCurves16

        k = 10
        seps(k) = False
        names(k) = xForm.GetTranslation("Show Virtual Work Diagrams", "Ribbon")
        codes(k) = "ShowVirtualWorkDiagrams"
        altKeys(k) = "V"
        tooltips(k) = xForm.GetTranslation("Show virtual work diagrams with force and displacement from two specified linear static load cases.", "Ribbon")
        images(k) = My.Resources.miShowVirtualWorkDiagrams16

        k = 11
        seps(k) = True

        k = 12
        seps(k) = False
        names(k) = xForm.GetTranslation("Show Plane Stress Plots", "Ribbon")
        codes(k) = "ShowPlaneStressPlots"
        altKeys(k) = "N"
        tooltips(k) = xForm.GetTranslation("Show stress plots for plane-type area objects.", "Ribbon")
        images(k) = My.Resources.miShowPlaneStressPlots16

        k = 13
        seps(k) = False
        names(k) = xForm.GetTranslation("Show Asolid Stress Plots", "Ribbon")
        codes(k) = "ShowAsolidStressPlots"
        altKeys(k) = "A"
        tooltips(k) = xForm.GetTranslation("Show stress plots for asolid-type area objects.", "Ribbon")
        images(k) = My.Resources.miShowAsolidStressPlots16

        k = 14
        seps(k) = True

        k = 15
        seps(k) = False
        names(k) = xForm.GetTranslation("Show Input/Log Files", "Ribbon")
        codes(k) = "ShowInputLogFiles"
        altKeys(k) = "I"
        ' Ctrl+Shift+F is the only shortcut in this list. It sits on row 15, the last row that
        ' both builds share.
        keys(k) = "Ctrl+Shift+F"
        tooltips(k) = xForm.GetTranslation("Show input or log text files.", "Ribbon")
        images(k) = My.Resources.miShowInputAndLogFiles16

        ' This test must stay the exact negation of the one that sets k1 above. Writing indices 16
        ' to 18 into arrays created with upper bound 15 throws IndexOutOfRangeException. Skipping
        ' them when k1 is 18 leaves three counted rows with nothing in them.
        If Not xApplication.ProgramForRelease Then
            ' In non-release builds, index 16 adds a separator ahead of the two placeholder rows,
            ' so they form their own group after Show Input/Log Files.
            k = 16
            seps(k) = True

            k = 17
            seps(k) = False
            ' The placeholder rows set no alt key, and both share the one dummyBitmap instance.
            names(k) = xForm.GetTranslation("Dummy 1", "Ribbon")
            ' Dummy1 and Dummy2 follow the code pattern of the real rows. No AddSubMenu call names
            ' either one as a parent.
            codes(k) = "Dummy1"
            tooltips(k) = xForm.GetTranslation("Dummy 1.", "Ribbon")
            ' Both placeholder rows hold a reference to the same Bitmap object. Nothing in this
            ' method draws on it, so it stays blank.
            images(k) = dummyBitmap

            k = 18
            seps(k) = False
            names(k) = xForm.GetTranslation("Dummy 2", "Ribbon")
            codes(k) = "Dummy2"
            tooltips(k) = xForm.GetTranslation("Dummy 2.", "Ribbon")
            images(k) = dummyBitmap
        End If

        ' The k1 passed here was chosen by the same ProgramForRelease test that decided whether
        ' rows 16 to 18 were filled. The count therefore matches the arrays in both builds: 15 or
        ' 18.
        AddGeneralDropDownButton(panel, t, n, c, tt, tts, i, k1, seps, names, codes, altKeys, keys, tooltips, images, False)

        '------------------------------------------------------------------------------------------

        'Submenu for Show Load Assignments

        t = "More"
        ' t is the untranslated Name of this panel's More drop-down. n repeats that drop-down's
        ' code(1).
        n = "ShowLoadAssignments"
        ' Five commands, no separators. keys stays all Nothing.
        k1 = 5

        ' Five rows, so each array runs from 0 to 5. The build-dependent rows of the More list are
        ' dropped along with the old arrays.
        seps = New Boolean(k1) {}
        names = New String(k1) {}
        codes = New String(k1) {}
        keys = New String(k1) {}
        altKeys = New String(k1) {}
        tooltips = New String(k1) {}
        images = New Image(k1) {}

        k = 1
        seps(k) = False
        names(k) = xForm.GetTranslation("Joint", "Ribbon")
        codes(k) = "ShowLoadAssignmentsJoint"
        ' The alt keys are J, F, A, S and L, the first letter of each object kind. The
        ' miscellaneous submenu uses the same five letters in the same order.
        altKeys(k) = "J"
        tooltips(k) = xForm.GetTranslation("Show load assignments on point objects.", "Ribbon")
        images(k) = My.Resources.miShowLoadAssignmentsJoint16

        k = 2
        seps(k) = False
        names(k) = xForm.GetTranslation("Frame/Cable/Tendon", "Ribbon")
        codes(k) = "ShowLoadAssignmentsFrameCableTendon"
        altKeys(k) = "F"
        tooltips(k) = xForm.GetTranslation("Show load assignments on frame, cable and tendon objects.", "Ribbon")
        images(k) = My.Resources.miShowLoadAssignmentsFrame16

        k = 3
        seps(k) = False
        names(k) = xForm.GetTranslation("Area", "Ribbon")
        codes(k) = "ShowLoadAssignmentsArea"
        altKeys(k) = "A"
        tooltips(k) = xForm.GetTranslation("Show load assignments on area objects.", "Ribbon")
        images(k) = My.Resources.miShowLoadAssignmentsArea16

        k = 4
        seps(k) = False
        names(k) = xForm.GetTranslation("Solid", "Ribbon")
        codes(k) = "ShowLoadAssignmentsSolid"
        altKeys(k) = "S"
        tooltips(k) = xForm.GetTranslation("Show load assignments on solid objects.", "Ribbon")
        images(k) = My.Resources.miShowLoadAssignmentsSolid16

        k = 5
        seps(k) = False
        names(k) = xForm.GetTranslation("Link", "Ribbon")
        codes(k) = "ShowLoadAssignmentsLink"
        altKeys(k) = "L"
        tooltips(k) = xForm.GetTranslation("Show load assignments on link objects.", "Ribbon")
        images(k) = My.Resources.miShowLoadAssignmentsLink16

        ' The parent is t = More with row 1's code, passed together with the Display panel. That
        ' panel argument is what separates this call from the View and Select drop-downs that
        ' share the Name More.
        AddSubMenu(panel, t, n, k1, seps, names, codes, altKeys, keys, tooltips, images)

        '------------------------------------------------------------------------------------------

        'Submenu for Show Miscellaneous Assignments

        t = "More"
        ' n repeats code(2) of this panel's More drop-down.
        n = "ShowMiscellaneousAssignments"
        ' Five commands, no separators, matching the load-assignment submenu row for row.
        k1 = 5

        seps = New Boolean(k1) {}
        names = New String(k1) {}
        codes = New String(k1) {}
        keys = New String(k1) {}
        altKeys = New String(k1) {}
        tooltips = New String(k1) {}
        images = New Image(k1) {}

        k = 1
        seps(k) = False
        ' Apart from the ShowMiscellaneousAssignments prefix on each code and the wording of the
        ' tooltips and images, each row mirrors the load-assignment submenu row for row.
        names(k) = xForm.GetTranslation("Joint", "Ribbon")
        codes(k) = "ShowMiscellaneousAssignmentsJoint"
        altKeys(k) = "J"
        tooltips(k) = xForm.GetTranslation("Show miscellaneous assignments on point objects.", "Ribbon")
        images(k) = My.Resources.miShowMiscellaneousAssignmentsJoint16

        k = 2
        seps(k) = False
        names(k) = xForm.GetTranslation("Frame/Cable/Tendon", "Ribbon")
        codes(k) = "ShowMiscellaneousAssignmentsFrameCableTendon"
        altKeys(k) = "F"
        tooltips(k) = xForm.GetTranslation("Show miscellaneous assignments on frame, cable and tendon objects.", "Ribbon")
        images(k) = My.Resources.miShowMiscellaneousAssignmentsFrame16

        k = 3
        seps(k) = False
        names(k) = xForm.GetTranslation("Area", "Ribbon")
        codes(k) = "ShowMiscellaneousAssignmentsArea"
        altKeys(k) = "A"
        tooltips(k) = xForm.GetTranslation("Show miscellaneous assignments on area objects.", "Ribbon")
        images(k) = My.Resources.miShowMiscellaneousAssignmentsArea16

        k = 4
        seps(k) = False
        names(k) = xForm.GetTranslation("Solid", "Ribbon")
        codes(k) = "ShowMiscellaneousAssignmentsSolid"
        altKeys(k) = "S"
        tooltips(k) = xForm.GetTranslation("Show miscellaneous assignments on solid objects.", "Ribbon")
        images(k) = My.Resources.miShowMiscellaneousAssignmentsSolid16

        k = 5
        seps(k) = False
        names(k) = xForm.GetTranslation("Link", "Ribbon")
        codes(k) = "ShowMiscellaneousAssignmentsLink"
        altKeys(k) = "L"
        tooltips(k) = xForm.GetTranslation("Show miscellaneous assignments on link objects.", "Ribbon")
        images(k) = My.Resources.miShowMiscellaneousAssignmentsLink16

        ' This is the last AddSubMenu call in the method. The Display panel joins the tab right
        ' after it.
        AddSubMenu(panel, t, n, k1, seps, names, codes, altKeys, keys, tooltips, images)

        '------------------------------------------------------------------------------------------

        tab.Panels.Add(panel)

        ' The return value is assigned only here, and there is no earlier exit. A normal run
        ' therefore always returns True, and an exception from any call above leaves the function
        ' before this line.
        LoadTabHome = True
    End Function

End Class
