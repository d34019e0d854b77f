' Builds the Draw menu by looking up the existing top-level item named mnuDraw in the given
' MenuStrip, giving it translated text, and appending a fixed run of commands and disabled
' separators to its drop-down. Each command is created with its English caption, then retitled
' through xForm.GetTranslation under the SAPMenus group, named, and, where it has one, given a
' resource image whose magenta pixels draw as transparent. One entry, Sn&ap to, gets its own
' nested drop-down of snap options. Only those snap options are passed to FindEventsByName with
' xApplication.MDIMe. Because items are only appended, the on-screen order is the order of the Add
' calls.
Option Strict Off
Option Explicit On
Imports System.Drawing.Color

Partial Public Class xMdi

	''' <summary>
	''' Precondition: msMain must already hold an item named mnuDraw. Each call appends to that
	''' item's drop-down and removes nothing, so a second call on the same strip would list every
	''' command twice.
	''' </summary>
	Private Shared Function LoadMenuItemDraw(ByVal MdiMe As MainForm, ByRef msMain As MenuStrip) As Boolean

		Dim psOpt As String
		psOpt = xApplication.ResourceDirectory
		Dim item As ToolStripMenuItem
		Dim m As ToolStripMenuItem
		Dim menu As ToolStripMenuItem
		Dim newitem As ToolStripMenuItem
		Dim subItem As ToolStripItem
		Dim sep As ToolStripSeparator
		Dim bRet As Boolean

		' Items.Item with a string matches on the Name property and yields Nothing when no item
		' matches, in which case the next line fails with a NullReferenceException.
		item = CType(msMain.Items.Item("mnuDraw"), ToolStripMenuItem)
		' The ampersand marks the access key, so "D&raw" shows R underlined and the ampersand
		' itself is not drawn.
		item.Text = xForm.GetTranslation("D&raw", "SAPMenus")

		m = item

		' Add(String) creates the item with the English text, and the following line replaces it
		' with the translation. The Name set next stays fixed whatever the language.
		subItem = m.DropDown.Items.Add("Set &Select Mode")
		subItem.Text = xForm.GetTranslation("Set &Select Mode", "SAPMenus")
		subItem.Name = "miSelectObject"
		subItem.Image = My.Resources.msSelectObject
		' Magenta is the key colour for every image in this menu, so resource bitmaps must use it
		' for their background to show through.
		subItem.ImageTransparentColor = Magenta

		subItem = m.DropDown.Items.Add("Set &Reshape Element Mode")
		subItem.Text = xForm.GetTranslation("Set &Reshape Element Mode", "SAPMenus")
		subItem.Name = "miReshapeObject"
		subItem.Image = My.Resources.msReshapeObject
		subItem.ImageTransparentColor = Magenta

		' A new separator is created for each group because a ToolStripItem can belong to only one
		' item collection, and re-adding the same instance would move it instead of adding a
		' second line. Disabling it keeps it from taking focus or a click.
		sep = New ToolStripSeparator
		sep.Enabled = False
		m.DropDown.Items.Add(sep)

		subItem = m.DropDown.Items.Add("Draw Special &Joint")
		subItem.Text = xForm.GetTranslation("Draw Special &Joint", "SAPMenus")
		subItem.Name = "miDrawSpecialJoint"
		subItem.Image = My.Resources.msDrawSpecialJoint
		subItem.ImageTransparentColor = Magenta


		subItem = m.DropDown.Items.Add("Draw &Frame/Cable/Tendon")
		subItem.Text = xForm.GetTranslation("Draw &Frame/Cable/Tendon", "SAPMenus")
		subItem.Name = "miDrawFrame/CableElement"
		subItem.Image = My.Resources.msDrawFrameCableElement
		subItem.ImageTransparentColor = Magenta

		subItem = m.DropDown.Items.Add("Quic&k Draw Frame/Cable/Tendon")
		subItem.Text = xForm.GetTranslation("Quic&k Draw Frame/Cable/Tendon", "SAPMenus")
		subItem.Name = "miQuickDrawFrame/CableElement"
		subItem.Image = My.Resources.msQuickDrawFrameCableElement
		subItem.ImageTransparentColor = Magenta

		subItem = m.DropDown.Items.Add("Quick Draw &Braces")
		subItem.Text = xForm.GetTranslation("Quick Draw &Braces", "SAPMenus")
		subItem.Name = "miQuickDrawBraces"
		subItem.Image = My.Resources.msQuickDrawBraces
		subItem.ImageTransparentColor = Magenta

		subItem = m.DropDown.Items.Add("Quick Draw S&econdary Beams")
		subItem.Text = xForm.GetTranslation("Quick Draw S&econdary Beams", "SAPMenus")
		subItem.Name = "miQuickDrawSecondaryBeams"
		subItem.Image = My.Resources.msQuickDrawSecondaryBeams
		subItem.ImageTransparentColor = Magenta

		sep = New ToolStripSeparator
		sep.Enabled = False
		m.DropDown.Items.Add(sep)

		subItem = m.DropDown.Items.Add("Draw &Poly Area")
		subItem.Text = xForm.GetTranslation("Draw &Poly Area", "SAPMenus")
		subItem.Name = "miDrawQuadAreaElement"
		subItem.Image = My.Resources.msDrawQuadAreaElement
		subItem.ImageTransparentColor = Magenta


		subItem = m.DropDown.Items.Add("Draw Rec&tangular Area")
		subItem.Text = xForm.GetTranslation("Draw Rec&tangular Area", "SAPMenus")
		subItem.Name = "miDrawRectangularAreaElement"
		subItem.Image = My.Resources.msDrawRectangularAreaElement
		subItem.ImageTransparentColor = Magenta

		subItem = m.DropDown.Items.Add("Quick &Draw Area")
		subItem.Text = xForm.GetTranslation("Quick &Draw Area", "SAPMenus")
		subItem.Name = "miQuickDrawAreaElement"
		subItem.Image = My.Resources.msQuickDrawAreaElement
		subItem.ImageTransparentColor = Magenta

		subItem = m.DropDown.Items.Add("Draw &Solid")
		subItem.Text = xForm.GetTranslation("Draw &Solid", "SAPMenus")
		subItem.Name = "miDrawSolid"
		subItem.Image = My.Resources.msDrawSolid
		subItem.ImageTransparentColor = Magenta

		sep = New ToolStripSeparator
		sep.Enabled = False
		m.DropDown.Items.Add(sep)

		' The link, section-cut, reference-line, Snap to and New Labels entries are given no
		' image, so they show text only.
		subItem = m.DropDown.Items.Add("Draw &1 Joint Link")
		subItem.Text = xForm.GetTranslation("Draw &1 Joint Link", "SAPMenus")
		subItem.Name = "miDraw1JointLink"

		subItem = m.DropDown.Items.Add("Draw &2 Joint Link")
		subItem.Text = xForm.GetTranslation("Draw &2 Joint Link", "SAPMenus")
		subItem.Name = "miDraw2JointLink"

		subItem = m.DropDown.Items.Add("Quick Draw &Link")
		subItem.Text = xForm.GetTranslation("Quick Draw &Link", "SAPMenus")
		subItem.Name = "miQuickDrawLink"

		sep = New ToolStripSeparator
		sep.Enabled = False
		m.DropDown.Items.Add(sep)

		subItem = m.DropDown.Items.Add("Draw Section &Cut...")
		subItem.Text = xForm.GetTranslation("Draw Section &Cut...", "SAPMenus")
		subItem.Name = "miDrawSectionCut"

		sep = New ToolStripSeparator
		sep.Enabled = False
		m.DropDown.Items.Add(sep)

		subItem = m.DropDown.Items.Add("Draw De&veloped Elevation Definition...")
		subItem.Text = xForm.GetTranslation("Draw De&veloped Elevation Definition...", "SAPMenus")
		subItem.Name = "miDrawDevelopedElevationDefinition"
		subItem.Image = My.Resources.msDrawDevelopedElevationDefinition
		subItem.ImageTransparentColor = Magenta

		subItem = m.DropDown.Items.Add("Draw Reference P&oint")
		subItem.Text = xForm.GetTranslation("Draw Reference P&oint", "SAPMenus")
		subItem.Name = "miDrawReferencePoint"
		subItem.Image = My.Resources.msDrawReferencePoint
		subItem.ImageTransparentColor = Magenta

		subItem = m.DropDown.Items.Add("Draw/Edit General Reference Li&ne")
		subItem.Text = xForm.GetTranslation("Draw/Edit General Reference Li&ne", "SAPMenus")
		subItem.Name = "miDrawGenRefLine"

		sep = New ToolStripSeparator
		sep.Enabled = False
		m.DropDown.Items.Add(sep)

		' This entry becomes a parent rather than a command, and the snap options below are added
		' to its drop-down instead of the Draw drop-down.
		subItem = m.DropDown.Items.Add("Sn&ap to")
		subItem.Text = xForm.GetTranslation("Sn&ap to", "SAPMenus")
		subItem.Name = "miSnapto"

		' Add(String) returns a ToolStripItem, and the cast to ToolStripMenuItem is needed to
		' reach DropDown. It succeeds because a menu item's drop-down creates menu items by
		' default.
		newitem = CType(subItem, ToolStripMenuItem)

		menu = newitem

		' Snap options follow the same caption, translation, name and image steps as the Draw
		' commands, plus one FindEventsByName call each.
		subItem = menu.DropDown.Items.Add("&Points and Grid Intersections")
		subItem.Text = xForm.GetTranslation("&Points and Grid Intersections", "SAPMenus")
		subItem.Name = "miPointsandGridIntersections"
		subItem.Image = My.Resources.msPointsandGridIntersections
		subItem.ImageTransparentColor = Magenta
		' Each snap option, and no other item in this method, is handed to FindEventsByName with
		' the main form from xApplication.MDIMe and the strings "MenuItemOn" and "_General". That
		' call comes after the Name is set, so the item already carries its final name when it is
		' passed.
		FindEventsByName(subItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
		subItem = menu.DropDown.Items.Add("&Ends and Midpoints")
		subItem.Text = xForm.GetTranslation("&Ends and Midpoints", "SAPMenus")
		subItem.Name = "miEndsandMidpoints"
		subItem.Image = My.Resources.msEndsandMidpoints
		subItem.ImageTransparentColor = Magenta
		FindEventsByName(subItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
		subItem = menu.DropDown.Items.Add("&Intersections")
		subItem.Text = xForm.GetTranslation("&Intersections", "SAPMenus")
		subItem.Name = "miIntersections"
		subItem.Image = My.Resources.msIntersections
		subItem.ImageTransparentColor = Magenta
		FindEventsByName(subItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
		subItem = menu.DropDown.Items.Add("Perpen&dicular Projections")
		subItem.Text = xForm.GetTranslation("Perpen&dicular Projections", "SAPMenus")
		subItem.Name = "miPerpendicularProjections"
		subItem.Image = My.Resources.msPerpendicularProjections
		subItem.ImageTransparentColor = Magenta
		FindEventsByName(subItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
		subItem = menu.DropDown.Items.Add("Lines and &Edges")
		subItem.Text = xForm.GetTranslation("Lines and &Edges", "SAPMenus")
		subItem.Name = "miLinesandEdges"
		subItem.Image = My.Resources.msLinesandEdges
		subItem.ImageTransparentColor = Magenta
		FindEventsByName(subItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
		subItem = menu.DropDown.Items.Add("&Fine Grid")
		subItem.Text = xForm.GetTranslation("&Fine Grid", "SAPMenus")
		subItem.Name = "miFineGrid"
		subItem.Image = My.Resources.msFineGrid
		subItem.ImageTransparentColor = Magenta
		FindEventsByName(subItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
		subItem = menu.DropDown.Items.Add("Ortho &Grids")
		subItem.Text = xForm.GetTranslation("Ortho &Grids", "SAPMenus")
		subItem.Name = "miSnapOrthoGrids"
		subItem.Image = My.Resources.msSnapOrthoGrids
		subItem.ImageTransparentColor = Magenta
		FindEventsByName(subItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
		subItem = menu.DropDown.Items.Add("&Ortho Previous")
		subItem.Text = xForm.GetTranslation("&Ortho Previous", "SAPMenus")
		subItem.Name = "miSnapOrthoPreviousSnap"
		subItem.Image = My.Resources.msSnapOrthoPreviousSnap
		subItem.ImageTransparentColor = Magenta
		FindEventsByName(subItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
		subItem = menu.DropDown.Items.Add("Ortho Poin&ts")
		subItem.Text = xForm.GetTranslation("Ortho Poin&ts", "SAPMenus")
		subItem.Name = "miSnapOrthoPoints"
		subItem.Image = My.Resources.msSnapOrthoPoints
		subItem.ImageTransparentColor = Magenta
		FindEventsByName(subItem, xApplication.MDIMe, True, "MenuItemOn", "_General")
		subItem = menu.DropDown.Items.Add("Ortho &Recent Points")
		subItem.Text = xForm.GetTranslation("Ortho &Recent Points", "SAPMenus")
		subItem.Name = "miSnapOrthoRecentPoints"
		subItem.Image = My.Resources.msSnapOrthoRecentPoints
		subItem.ImageTransparentColor = Magenta
		FindEventsByName(subItem, xApplication.MDIMe, True, "MenuItemOn", "_General")

		' Clearing the local reference does not detach anything. The snap items stay in the Snap
		' to drop-down, and later Add calls go to m, the Draw drop-down, again.
		menu = Nothing

		' This separator is added to m, so it closes the Snap to group at the Draw level rather
		' than inside the snap submenu.
		sep = New ToolStripSeparator
		sep.Enabled = False
		m.DropDown.Items.Add(sep)

		' New Labels is the last entry in the Draw drop-down.
		subItem = m.DropDown.Items.Add("Ne&w Labels...")
		subItem.Text = xForm.GetTranslation("Ne&w Labels...", "SAPMenus")
		subItem.Name = "miNewLabels"

		' As with menu above, setting m to Nothing releases only the local variable, and the Draw
		' item keeps all the entries added here.
		m = Nothing

		Return bRet

	End Function

End Class
