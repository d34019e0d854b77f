' Sets the enabled and checked state of the Select menu on the main MDI window from two flags read
' through the ribbon callback object: whether a selection is showing, and whether a previous
' selection can be restored. The menu is walked twice by item name: the first walk enables items
' at the top and second levels and sets check marks on four top-level commands, and the second
' walk enables nested items down to the third level and then sets the Enabled state of Deselect,
' Invert Selection, Get Previous Selection and Clear Selection from the flags. Because the second
' walk writes last, its Enabled values are the ones the user sees.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports ZENLELIXForm

Partial Public Class xMdi

	''' <summary>
	''' Function: SetMenuSelect
	''' ================================================================
	''' This function sets the Select Menu items. Call this function
	''' after loading the MDI form, or before showing the Select Menu.
	''' It enables and disables the selection items based on the data
	''' available. If you dont call this fucntion, no menu items will
	''' be enable or disabled based on the data availability.
	''' ================================================================
	'''
	''' </summary>
	''' <returns></returns>
	Public Shared Function SetMenuSelect() As Boolean

		' The variables follow menu depth: MenuItemP and MenuStrip hold a top-level item of the
		' Select drop-down and its menu-item cast, MenuItemSP and MenuItemMP hold a second-level
		' item and its cast, and MenuItemSSP holds a third-level item; each is reused for every
		' sibling at its depth.
		Dim MenuSelect As ToolStripMenuItem
		Dim MenuItemP As ToolStripItem
		Dim MenuStrip As ToolStripMenuItem
		Dim MenuItemSP As ToolStripItem
		Dim MenuItemMP As ToolStripMenuItem
		Dim MenuItemSSP As ToolStripItem
		Dim PreviousSelectDataAvailable As Boolean
		Dim ResourceFFlag As String = xApplication.ResourceDirectory

		' The menu is reached through xApplication.MDIMe, so that reference has to be set before
		' this function runs.
		MenuSelect = xApplication.MDIMe.mnuSelect

		' The return value is set to False here and no later line changes it, so callers receive
		' False whatever menu state results.
		SetMenuSelect = False

		' Preset to False so that, unless the ribbon callback writes a value for the
		' "GetShowingSelects" request, the selection-dependent items end up disabled and
		' unchecked.
		Dim SelectDataAvailable As Boolean = False
		xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetShowingSelects", SelectDataAvailable)

		' The previous-selection flag follows the same pattern and is read under
		' "GetPreviousSelectAvailable"; it alone drives Get Previous Selection.
		PreviousSelectDataAvailable = False
		xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("GetPreviousSelectAvailable", PreviousSelectDataAvailable)

		' First walk. Every lookup is by the item's Name in its drop-down, so renaming an item in
		' the designer means changing the matching string here and in the second walk; a name with
		' no match yields Nothing, and the Enabled assignment then throws.
		With MenuSelect

			'Select Menu
			'========================================================================================

			.DropDown.Items.Item("miSelectSelect").Enabled = True
			MenuItemP = .DropDown.Items.Item("miSelectSelect")
			' CType throws InvalidCastException if the named item is not a ToolStripMenuItem, so
			' each entry whose own drop-down is opened must stay a menu item rather than, say, a
			' separator or button.
			MenuStrip = CType(MenuItemP, System.Windows.Forms.ToolStripMenuItem)
			With MenuStrip

				'Select Polygon
				.DropDown.Items.Item("miSelectPoly").Enabled = True
				MenuItemSP = .DropDown.Items.Item("miSelectPoly")

				'Select Intersecting Polygon
				.DropDown.Items.Item("miSelectPolyIntersecting").Enabled = True
				MenuItemSP = .DropDown.Items.Item("miSelectPolyIntersecting")

				'Select Lines Crossing Intersecting Line
				.DropDown.Items.Item("miIntersectingLine").Enabled = True
				MenuItemSP = .DropDown.Items.Item("miIntersectingLine")

				'Select >> Specified Coordinate Range SubMenu
				.DropDown.Items.Item("miSelectCoordSpecSubMenu").Enabled = True
				MenuItemSP = .DropDown.Items.Item("miSelectCoordSpecSubMenu")

				'Select >> Parallel Lines SubMenu
				.DropDown.Items.Item("miSelectParallelLinesSubMenu").Enabled = True
				MenuItemSP = .DropDown.Items.Item("miSelectParallelLinesSubMenu")

				'Select >> Properties SubMenu
				.DropDown.Items.Item("miSelectPropertiesSubMenu").Enabled = True
				MenuItemSP = .DropDown.Items.Item("miSelectPropertiesSubMenu")

				'Select >> Assignments SubMenu
				.DropDown.Items.Item("miSelectAssignmentsSubMenu").Enabled = True
				MenuItemSP = .DropDown.Items.Item("miSelectAssignmentsSubMenu")

			End With

			'Deselect SubMenu
			'===========================================================================================

			.DropDown.Items.Item("miDeselect").Enabled = True
			' Deselect is enabled here unconditionally; the second walk then sets it from
			' SelectDataAvailable, and that is the value that remains.
			MenuItemP = .DropDown.Items.Item("miDeselect")
			MenuStrip = CType(MenuItemP, System.Windows.Forms.ToolStripMenuItem)
			With MenuStrip

				'Deselect Pointer Window
				.DropDown.Items.Item("miDeselectPointerWindow").Enabled = True
				MenuItemSP = .DropDown.Items.Item("miDeselectPointerWindow")

				'Deselect Polygon
				.DropDown.Items.Item("miDeselectPoly").Enabled = True
				MenuItemSP = .DropDown.Items.Item("miDeselectPoly")

				'Deselect Intersecting Polygon
				.DropDown.Items.Item("miDeselectPolyIntersecting").Enabled = True
				MenuItemSP = .DropDown.Items.Item("miDeselectPolyIntersecting")

				'Deselect Intersecting Line...
				.DropDown.Items.Item("miDeselectIntersectingLine").Enabled = True
				MenuItemSP = .DropDown.Items.Item("miDeselectIntersectingLine")

				'Deselect >> Specified Coordinate Range SubMenu
				.DropDown.Items.Item("miDeselectCoordSpecSubMenu").Enabled = True
				MenuItemSP = .DropDown.Items.Item("miDeselectCoordSpecSubMenu")

				'Deselect >> Parallel Lines SubMenu
				.DropDown.Items.Item("miDeselectParallelLinesSubMenu").Enabled = True
				MenuItemSP = .DropDown.Items.Item("miDeselectParallelLinesSubMenu")

				'Deselect >> Properties SubMenu
				.DropDown.Items.Item("miDeselectPropertiesSubMenu").Enabled = True
				MenuItemSP = .DropDown.Items.Item("miDeselectPropertiesSubMenu")

				'Deselect >> Assignments SubMenu
				.DropDown.Items.Item("miDeselectAssignmentsSubMenu").Enabled = True
				MenuItemSP = .DropDown.Items.Item("miDeselectAssignmentsSubMenu")

				'Deselect >> Groups
				.DropDown.Items.Item("miDeselectGroups").Enabled = True
				MenuItemSP = .DropDown.Items.Item("miDeselectGroups")

				'Deselect >> Labels
				.DropDown.Items.Item("miDeselectLabels").Enabled = True
				MenuItemSP = .DropDown.Items.Item("miDeselectLabels")

				'Deselect >> All
				.DropDown.Items.Item("miDeselectAll").Enabled = True
				MenuItemSP = .DropDown.Items.Item("miDeselectAll")

			End With

			'Select Using Tables
			.DropDown.Items.Item("miSelectUsingTables").Enabled = True
			' The four commands below get a check mark equal to their flag. Example: if a
			' selection is showing and no previous one is stored, Using Tables, Invert and Clear
			' are checked and Get Previous is not.
			MenuItemP = .DropDown.Items.Item("miSelectUsingTables")
			MenuStrip = CType(MenuItemP, System.Windows.Forms.ToolStripMenuItem)
			MenuStrip.Checked = SelectDataAvailable

			'Invert Selection
			.DropDown.Items.Item("miInvertSelection").Enabled = True
			MenuItemP = .DropDown.Items.Item("miInvertSelection")
			MenuStrip = CType(MenuItemP, System.Windows.Forms.ToolStripMenuItem)
			MenuStrip.Checked = SelectDataAvailable

			'Get Previous Selection
			.DropDown.Items.Item("miGetPreviousSelection").Enabled = True
			MenuItemP = .DropDown.Items.Item("miGetPreviousSelection")
			MenuStrip = CType(MenuItemP, System.Windows.Forms.ToolStripMenuItem)
			MenuStrip.Checked = PreviousSelectDataAvailable

			'Clear Selection
			.DropDown.Items.Item("miClearSelection").Enabled = True
			MenuItemP = .DropDown.Items.Item("miClearSelection")
			MenuStrip = CType(MenuItemP, System.Windows.Forms.ToolStripMenuItem)
			MenuStrip.Checked = SelectDataAvailable
		End With

		' Second walk, which must run after the first: it repeats the enables, reaches the third
		' level, and its Enabled values for the flag-driven items replace the unconditional True
		' set above. Swapping the two blocks would leave those items enabled whatever the flags
		' say.
		With MenuSelect

			'Select Menu
			'========================================================================================

			MenuItemP = .DropDown.Items.Item("miSelectSelect")
			MenuItemP.Enabled = True
			MenuStrip = CType(MenuItemP, System.Windows.Forms.ToolStripMenuItem)
			' Pointer Window, Groups, Labels and All in this drop-down are touched only in this
			' walk, so their state depends on it rather than on the first walk.
			With MenuStrip

				'Select Pointer Window
				MenuItemSP = .DropDown.Items.Item("miPointerWindow")
				MenuItemSP.Enabled = True

				'Select Polygon
				MenuItemSP = .DropDown.Items.Item("miSelectPoly")
				MenuItemSP.Enabled = True

				'Select Intersecting Polygon
				MenuItemSP = .DropDown.Items.Item("miSelectPolyIntersecting")
				MenuItemSP.Enabled = True

				'Select Lines Crossing Intersecting Line
				MenuItemSP = .DropDown.Items.Item("miIntersectingLine")
				MenuItemSP.Enabled = True

				'Select >> Specified Coordinate Range SubMenu
				MenuItemSP = .DropDown.Items.Item("miSelectCoordSpecSubMenu")
				MenuItemSP.Enabled = True
				' Entries that have their own drop-down are cast to ToolStripMenuItem because only
				' that type exposes DropDown; the three submenus below follow the same rule.
				MenuItemMP = CType(MenuItemSP, System.Windows.Forms.ToolStripMenuItem)
				With MenuItemMP
					MenuItemSSP = .DropDown.Items.Item("mi3DBox")
					MenuItemSSP.Enabled = True
					MenuItemSSP = .DropDown.Items.Item("miSelectSpecifiedCoordRange")
					MenuItemSSP.Enabled = True
					MenuItemSSP = .DropDown.Items.Item("miXYPlane")
					MenuItemSSP.Enabled = True
					MenuItemSSP = .DropDown.Items.Item("miXZPlane")
					MenuItemSSP.Enabled = True
					MenuItemSSP = .DropDown.Items.Item("miYZPlane")
					MenuItemSSP.Enabled = True
				End With

				'Select >> Parallel Lines SubMenu
				MenuItemSP = .DropDown.Items.Item("miSelectParallelLinesSubMenu")
				MenuItemSP.Enabled = True
				MenuItemMP = CType(MenuItemSP, System.Windows.Forms.ToolStripMenuItem)
				With MenuItemMP
					MenuItemSSP = .DropDown.Items.Item("miSelectParallelLinesClickLine")
					MenuItemSSP.Enabled = True
					MenuItemSSP = .DropDown.Items.Item("miSelectParallelLinesCoordAxes")
					MenuItemSSP.Enabled = True
				End With

				'Select >> Properties SubMenu
				MenuItemSP = .DropDown.Items.Item("miSelectPropertiesSubMenu")
				MenuItemSP.Enabled = True
				MenuItemMP = CType(MenuItemSP, System.Windows.Forms.ToolStripMenuItem)
				With MenuItemMP
					MenuItemSSP = .DropDown.Items.Item("miSelectMaterialProps")
					MenuItemSSP.Enabled = True
					MenuItemSSP = .DropDown.Items.Item("miSelectFrameSections")
					MenuItemSSP.Enabled = True
					MenuItemSSP = .DropDown.Items.Item("miSelectCableProps")
					MenuItemSSP.Enabled = True
					MenuItemSSP = .DropDown.Items.Item("miSelectTendonProps")
					MenuItemSSP.Enabled = True
					MenuItemSSP = .DropDown.Items.Item("miSelectAreaSections")
					MenuItemSSP.Enabled = True
					MenuItemSSP = .DropDown.Items.Item("miSelectSolidMaterials")
					MenuItemSSP.Enabled = True
					MenuItemSSP = .DropDown.Items.Item("miSelectLinkProperties")
					MenuItemSSP.Enabled = True
					MenuItemSSP = .DropDown.Items.Item("miSelectFDLinkProperties")
					MenuItemSSP.Enabled = True
				End With

				'Select >> Assignments SubMenu
				MenuItemSP = .DropDown.Items.Item("miSelectAssignmentsSubMenu")
				MenuItemSP.Enabled = True
				MenuItemMP = CType(MenuItemSP, System.Windows.Forms.ToolStripMenuItem)
				With MenuItemMP
					MenuItemSSP = .DropDown.Items.Item("miSelectSupports")
					MenuItemSSP.Enabled = True
					MenuItemSSP = .DropDown.Items.Item("miSelectConstraints")
					MenuItemSSP.Enabled = True
				End With

				'Select >> Groups
				MenuItemSP = .DropDown.Items.Item("miSelectGroups")
				MenuItemSP.Enabled = True

				'Select >> Labels
				MenuItemSP = .DropDown.Items.Item("miLabels")
				MenuItemSP.Enabled = True

				'Select >> All
				MenuItemSP = .DropDown.Items.Item("miAll")
				MenuItemSP.Enabled = True
			End With

			'Deselect SubMenu
			'===========================================================================================

			MenuItemP = .DropDown.Items.Item("miDeselect")
			' Deselect is the only submenu whose own Enabled state follows a flag. With no
			' selection showing it is disabled, and although its children below are still set
			' enabled, a disabled parent's drop-down cannot be opened from the menu.
			MenuItemP.Enabled = SelectDataAvailable
			MenuStrip = CType(MenuItemP, System.Windows.Forms.ToolStripMenuItem)
			With MenuStrip

				'Deselect Pointer Window
				MenuItemSP = .DropDown.Items.Item("miDeselectPointerWindow")
				MenuItemSP.Enabled = True

				'Deselect Polygon
				MenuItemSP = .DropDown.Items.Item("miDeselectPoly")
				MenuItemSP.Enabled = True

				'Deselect Intersecting Polygon
				MenuItemSP = .DropDown.Items.Item("miDeselectPolyIntersecting")
				MenuItemSP.Enabled = True

				'Deselect Intersecting Line...
				MenuItemSP = .DropDown.Items.Item("miDeselectIntersectingLine")
				MenuItemSP.Enabled = True

				'Deselect >> Specified Coordinate Range SubMenu
				MenuItemSP = .DropDown.Items.Item("miDeselectCoordSpecSubMenu")
				MenuItemSP.Enabled = True
				MenuItemMP = CType(MenuItemSP, System.Windows.Forms.ToolStripMenuItem)
				With MenuItemMP
					MenuItemSSP = .DropDown.Items.Item("miDeselect3DBox")
					MenuItemSSP.Enabled = True
					MenuItemSSP = .DropDown.Items.Item("miDeselectSpecifiedCoordRange")
					MenuItemSSP.Enabled = True
					MenuItemSSP = .DropDown.Items.Item("miDeselectXYPlane")
					MenuItemSSP.Enabled = True
					MenuItemSSP = .DropDown.Items.Item("miDeselectXZPlane")
					MenuItemSSP.Enabled = True
					MenuItemSSP = .DropDown.Items.Item("miDeselectYZPlane")
					MenuItemSSP.Enabled = True
				End With

				'Deselect >> Parallel Lines SubMenu
				MenuItemSP = .DropDown.Items.Item("miDeselectParallelLinesSubMenu")
				MenuItemSP.Enabled = True
				MenuItemMP = CType(MenuItemSP, System.Windows.Forms.ToolStripMenuItem)
				With MenuItemMP
					MenuItemSSP = .DropDown.Items.Item("miDeselectParallelLinesClickLine")
					MenuItemSSP.Enabled = True
					MenuItemSSP = .DropDown.Items.Item("miDeselectParallelLinesCoordAxes")
					MenuItemSSP.Enabled = True
				End With

				'Deselect >> Properties SubMenu
				MenuItemSP = .DropDown.Items.Item("miDeselectPropertiesSubMenu")
				MenuItemSP.Enabled = True
				MenuItemMP = CType(MenuItemSP, System.Windows.Forms.ToolStripMenuItem)
				With MenuItemMP
					MenuItemSSP = .DropDown.Items.Item("miDeselectMaterialProps")
					MenuItemSSP.Enabled = True
					MenuItemSSP = .DropDown.Items.Item("miDeselectFrameSections")
					MenuItemSSP.Enabled = True
					MenuItemSSP = .DropDown.Items.Item("miDeselectCableProps")
					MenuItemSSP.Enabled = True
					MenuItemSSP = .DropDown.Items.Item("miDeselectTendonProps")
					MenuItemSSP.Enabled = True
					MenuItemSSP = .DropDown.Items.Item("miDeselectAreaSections")
					MenuItemSSP.Enabled = True
					MenuItemSSP = .DropDown.Items.Item("miDeselectSolidMaterials")
					MenuItemSSP.Enabled = True
					MenuItemSSP = .DropDown.Items.Item("miDeselectLinkProperties")
					MenuItemSSP.Enabled = True
					MenuItemSSP = .DropDown.Items.Item("miDeselectFDLinkProperties")
					MenuItemSSP.Enabled = True
				End With

				'Deselect >> Assignments SubMenu
				MenuItemSP = .DropDown.Items.Item("miDeselectAssignmentsSubMenu")
				MenuItemSP.Enabled = True
				MenuItemMP = CType(MenuItemSP, System.Windows.Forms.ToolStripMenuItem)
				With MenuItemMP
					MenuItemSSP = .DropDown.Items.Item("miDeselectSupports")
					MenuItemSSP.Enabled = True
					MenuItemSSP = .DropDown.Items.Item("miDeselectConstraints")
					MenuItemSSP.Enabled = True
				End With

				'Deselect >> Groups
				MenuItemSP = .DropDown.Items.Item("miDeselectGroups")
				MenuItemSP.Enabled = True

				'Deselect >> Labels
				MenuItemSP = .DropDown.Items.Item("miDeselectLabels")
				MenuItemSP.Enabled = True

				'Deselect >> All
				MenuItemSP = .DropDown.Items.Item("miDeselectAll")
				MenuItemSP.Enabled = True
			End With

			'Select Using Tables
			MenuItemP = .DropDown.Items.Item("miSelectUsingTables")
			' Select Using Tables stays enabled in both walks; only its check mark follows
			' SelectDataAvailable.
			MenuItemP.Enabled = True

			'Invert Selection
			MenuItemP = .DropDown.Items.Item("miInvertSelection")
			' Worked case: with SelectDataAvailable False, Invert Selection and Clear Selection
			' end up both disabled and unchecked, and Deselect above is disabled too.
			MenuItemP.Enabled = SelectDataAvailable

			'Get Previous Selection
			MenuItemP = .DropDown.Items.Item("miGetPreviousSelection")
			' Get Previous Selection follows only PreviousSelectDataAvailable, so it can be
			' enabled while no selection is showing. For example, flags False and True leave Get
			' Previous enabled and checked while Invert, Clear and Deselect are disabled.
			MenuItemP.Enabled = PreviousSelectDataAvailable

			'Clear Selection
			MenuItemP = .DropDown.Items.Item("miClearSelection")
			' Clear Selection mirrors Invert Selection: both read SelectDataAvailable here and for
			' their check marks in the first walk, so changing when either applies means changing
			' both places.
			MenuItemP.Enabled = SelectDataAvailable
		End With

	End Function
End Class
