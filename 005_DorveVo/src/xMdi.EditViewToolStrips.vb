' Builds the main window's edit, snap, bridge, view, display and select toolbars and keeps toolbar
' and menu check states in step. Each shared LoadToolStrip function adds image-only buttons to the
' strip it is given; every button gets a Name key, a tooltip translated through
' xForm.GetTranslation from the "SAPMenus" group, and an image from the project resources. Those
' Name keys are what ToolBarButtonSwitch later looks up to check or uncheck a button. The display
' strip also holds a drop-down whose entries are wired by reflection, through FindEventsByName, to
' handler methods on xApplication.MDIMe. The remaining helpers read a language name from an XML
' file beside the executable and take the file part of a path.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Xml
Imports System.IO
Imports System.Reflection

Partial Public Class xMdi

	''' <summary>
	''' Fills the edit strip in a fixed order: clipboard actions, then replicate, then point tools,
	''' then area meshing, then frame tools, with disabled separators between the groups.
	''' </summary>
	Public Shared Function LoadToolStripEdit(ByRef tsEdit As ToolStrip) As Boolean 'called when form loads
		Dim tNC As ToolStripItem
		Dim tsSeparator As ToolStripSeparator
		Dim i As Integer

		' Items.Add with a string makes a default ToolStrip item, a ToolStripButton, with empty
		' text, so only the image shows. The Name set below is the key other code passes to
		' Items.Item to find this button again.
		tNC = tsEdit.Items.Add("")
		With tNC
			.Name = "miCut"
			' The English text is the lookup key for the translation, so changing it here changes
			' which translated string the tooltip shows.
			.ToolTipText = xForm.GetTranslation("Cut", "SAPMenus")
			.Image = My.Resources.Resources.tsCut
		End With
		tNC = tsEdit.Items.Add("")
		With tNC
			.Name = "miCopy"
			.ToolTipText = xForm.GetTranslation("Copy", "SAPMenus")
			.Image = My.Resources.Resources.tsCopy
		End With
		tNC = tsEdit.Items.Add("")
		With tNC
			.Name = "miPaste"
			.ToolTipText = xForm.GetTranslation("Paste...", "SAPMenus")
			.Image = My.Resources.Resources.tsPaste
		End With
		tNC = tsEdit.Items.Add("")
		With tNC
			.Name = "miDelete"
			.ToolTipText = xForm.GetTranslation("Delete", "SAPMenus")
			.Image = My.Resources.Resources.tsDelete
		End With
		' Each separator is a new object because one ToolStripItem can belong to only one strip
		' position; disabling it keeps it from taking focus or clicks.
		tsSeparator = New System.Windows.Forms.ToolStripSeparator
		tsSeparator.Enabled = False
		tsEdit.Items.Add(tsSeparator)
		tNC = tsEdit.Items.Add("")
		With tNC
			.Name = "miReplicate"
			.ToolTipText = xForm.GetTranslation("Replicate...", "SAPMenus")
			.Image = My.Resources.Resources.tsReplicate
		End With

		tsSeparator = New System.Windows.Forms.ToolStripSeparator
		tsSeparator.Enabled = False
		tsEdit.Items.Add(tsSeparator)
		tNC = tsEdit.Items.Add("")
		With tNC
			.Name = "miMergePoints"
			.ToolTipText = xForm.GetTranslation("Merge Points...", "SAPMenus")
			.Image = My.Resources.Resources.tsMergePoints
		End With

		tNC = tsEdit.Items.Add("")
		With tNC
			.Name = "miAlignPoints"
			.ToolTipText = xForm.GetTranslation("Align Points...", "SAPMenus")
			.Image = My.Resources.Resources.tsAlignPoints
		End With

		tNC = tsEdit.Items.Add("")
		With tNC
			.Name = "miMove"
			.ToolTipText = xForm.GetTranslation("Move Points/Lines/Areas...", "SAPMenus")
			.Image = My.Resources.Resources.tsMove
		End With

		tsSeparator = New System.Windows.Forms.ToolStripSeparator
		tsSeparator.Enabled = False
		tsEdit.Items.Add(tsSeparator)
		tNC = tsEdit.Items.Add("")
		With tNC
			.Name = "miDivideAreas"
			.ToolTipText = xForm.GetTranslation("Mesh Areas...", "SAPMenus")
			.Image = My.Resources.Resources.tsDivideAreas
		End With

		tsSeparator = New System.Windows.Forms.ToolStripSeparator
		tsSeparator.Enabled = False
		tsEdit.Items.Add(tsSeparator)
		tNC = tsEdit.Items.Add("")
		With tNC
			.Name = "miJoinFrames"
			.ToolTipText = xForm.GetTranslation("Join Frames", "SAPMenus")
			.Image = My.Resources.Resources.tsJoinFrames
		End With

		tNC = tsEdit.Items.Add("")
		With tNC
			.Name = "miDivideFrames"
			.ToolTipText = xForm.GetTranslation("Divide Frames...", "SAPMenus")
			.Image = My.Resources.Resources.tsDivideFrames
		End With

		' Sets the same transparent colour on every item, separators included, so image pixels of
		' exactly that ARGB value are drawn see-through. The empty Catch means a failure on one
		' item does not stop the loop for the rest.
		For i = 0 To tsEdit.Items.Count - 1
			Try
				tsEdit.Items(i).ImageTransparentColor = System.Drawing.Color.FromArgb(0, 255, 255, 255)
			Catch ex As Exception
			End Try
		Next

	End Function

	''' <summary>
	''' Lays the six snap buttons out in a vertical stack that overflows when the strip is too
	''' short, instead of the default horizontal row.
	''' </summary>
	Public Shared Function LoadToolStripSnap(ByRef tsSnap As ToolStrip) As Boolean  'called when form loads
		Dim tNC As ToolStripItem
		Dim i As Integer

		tsSnap.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
		' A fixed 300 by 1000 size gives the vertical stack room before items spill into the
		' overflow.
		tsSnap.Size = New Size(300, 1000)
		tNC = tsSnap.Items.Add("")
		With tNC
			.Name = "miPointsandGridIntersections"
			.ToolTipText = xForm.GetTranslation("Points and Grid Intersections", "SAPMenus")
			.Image = My.Resources.Resources.tsPointsandGridIntersections
		End With
		tNC = tsSnap.Items.Add("")
		With tNC
			.Name = "miEndsandMidpoints"
			.ToolTipText = xForm.GetTranslation("Ends and Midpoints", "SAPMenus")
			.Image = My.Resources.Resources.tsEndsandMidpoints
		End With
		tNC = tsSnap.Items.Add("")
		With tNC
			.Name = "miIntersections"
			.ToolTipText = xForm.GetTranslation("Intersections", "SAPMenus")
			.Image = My.Resources.Resources.tsIntersections
		End With
		tNC = tsSnap.Items.Add("")
		With tNC
			.Name = "miPerpendicularProjections"
			.ToolTipText = xForm.GetTranslation("Perpendicular Projections", "SAPMenus")
			.Image = My.Resources.Resources.tsPerpendicularProjections
		End With
		tNC = tsSnap.Items.Add("")
		With tNC
			.Name = "miLinesandEdges"
			.ToolTipText = xForm.GetTranslation("Lines and Edges", "SAPMenus")
			.Image = My.Resources.Resources.tsLinesandEdges
		End With
		tNC = tsSnap.Items.Add("")
		With tNC
			.Name = "miFineGrid"
			.ToolTipText = xForm.GetTranslation("Fine Grid", "SAPMenus")
			.Image = My.Resources.Resources.tsFineGrid
		End With
		For i = 0 To tsSnap.Items.Count - 1
			Try
				tsSnap.Items(i).ImageTransparentColor = System.Drawing.Color.FromArgb(0, 255, 255, 255)
			Catch ex As Exception
			End Try
		Next
	End Function
	''' <summary>
	''' Adds four bridge buttons and sets each one's properties through its position rather than
	''' through the returned item.
	''' </summary>
	Public Shared Function LoadToolStripBridge(ByRef tsBridge As ToolStrip) As Boolean  'called when form loads
		Dim i As Integer
		Dim AppDirectory As String = xApplication.ResourceDirectory
		' The strip must be empty on entry: the new buttons are addressed as items 0 to 3, so any
		' item already present would be renamed and re-imaged instead.
		tsBridge.Items.Add("")
		tsBridge.Items.Item(0).Name = "miLanes"
		tsBridge.Items.Item(0).ToolTipText = xForm.GetTranslation("Define Bridge Lanes...", "SAPMenus")
		tsBridge.Items.Item(0).Image = My.Resources.Resources.tsLanes
		tsBridge.Items.Add("")
		tsBridge.Items.Item(1).Name = "miVehicles"
		tsBridge.Items.Item(1).ToolTipText = xForm.GetTranslation("Vehicles...", "SAPMenus")
		tsBridge.Items.Item(1).Image = My.Resources.Resources.tsVehicles
		tsBridge.Items.Add("")
		tsBridge.Items.Item(2).Name = "miVehicleClasses"
		tsBridge.Items.Item(2).ToolTipText = xForm.GetTranslation("Define Vehicle Classes...", "SAPMenus")
		tsBridge.Items.Item(2).Image = My.Resources.Resources.tsVehicleClasses

		tsBridge.Items.Add("")
		tsBridge.Items.Item(3).Name = "miBridgeResponses"
		tsBridge.Items.Item(3).ToolTipText = xForm.GetTranslation("Define Bridge Responses...", "SAPMenus")
		tsBridge.Items.Item(3).Image = My.Resources.Resources.tsBridgeResponses

		For i = 0 To tsBridge.Items.Count - 1
			Try
				tsBridge.Items(i).ImageTransparentColor = System.Drawing.Color.FromArgb(0, 255, 255, 255)
			Catch ex As Exception
			End Try
		Next

	End Function
	''' <summary>
	''' Builds the view strip of show and hide toggles. Some names start with "ti" and others with
	''' "mi", and callers must use each key exactly as written here.
	''' </summary>
	Public Shared Function LoadToolStripView(ByRef tsView As ToolStrip) As Boolean  'called when form loads
		Dim tNC As ToolStripItem

		Dim tsSeparator As ToolStripSeparator

		Dim i As Integer

		tNC = tsView.Items.Add("")
		With tNC
			.Name = "tiShowJoints"
			.ToolTipText = xForm.GetTranslation("Show Joints", "SAPMenus")
			.Image = My.Resources.Resources.tsShowJoints
		End With
		tNC = tsView.Items.Add("")
		With tNC
			.Name = "tiShowFrames"
			.ToolTipText = xForm.GetTranslation("Show Frames", "SAPMenus")
			.Image = My.Resources.Resources.tsShowFrames
		End With
		tNC = tsView.Items.Add("")
		With tNC
			.Name = "tiShowShells"
			.ToolTipText = xForm.GetTranslation("Show Shells", "SAPMenus")
			.Image = My.Resources.Resources.tsShowShells
		End With
		tsSeparator = New System.Windows.Forms.ToolStripSeparator
		tsSeparator.Enabled = False
		tsView.Items.Add(tsSeparator)
		tNC = tsView.Items.Add("")
		With tNC
			.Name = "tiShowGrid"
			.ToolTipText = xForm.GetTranslation("Show Grids", "SAPMenus")
			.Image = My.Resources.Resources.tsShowGrid
		End With
		tNC = tsView.Items.Add("")
		With tNC
			.Name = "miShowAxes"
			.ToolTipText = xForm.GetTranslation("Show Axes", "SAPMenus")
			.Image = My.Resources.Resources.tsShowAxes
		End With
		tsSeparator = New System.Windows.Forms.ToolStripSeparator
		tsSeparator.Enabled = False
		tsView.Items.Add(tsSeparator)
		tNC = tsView.Items.Add("")
		With tNC
			.Name = "miShowSelectionOnly"
			.ToolTipText = xForm.GetTranslation("Show Selection Only", "SAPMenus")
			.Image = My.Resources.Resources.tsShowSelectionOnly
		End With
		tNC = tsView.Items.Add("")
		With tNC
			.Name = "miShowAll"
			.ToolTipText = xForm.GetTranslation("Show All", "SAPMenus")
			.Image = My.Resources.Resources.tsShowAll
		End With

		For i = 0 To tsView.Items.Count - 1
			Try
				tsView.Items(i).ImageTransparentColor = System.Drawing.Color.FromArgb(0, 255, 255, 255)
			Catch ex As Exception
			End Try
		Next


	End Function

	''' <summary>
	''' Builds the display strip. The forces and stresses entry is a drop-down button whose menu
	''' entries are given event handlers at once; the other entries are plain buttons like those on
	''' the other strips.
	''' </summary>
	Public Shared Function LoadToolStripDisplay(ByRef tsDisplay As ToolStrip) As Boolean  'called when form loads
		Dim tcTemp As ToolStripItem
		Dim thnFEModel As ToolStripItem
		Dim tsSeparator As ToolStripSeparator

		Dim i As Integer
		Dim AppDirectory As String = xApplication.ResourceDirectory

		Dim thnShowForcesStresses As New ToolStripDropDownButton

		tcTemp = tsDisplay.Items.Add("")
		With tcTemp
			.Name = "miShowUndeformedShape"
			.ToolTipText = xForm.GetTranslation("Show Undeformed Shape", "SAPMenus")
			.Image = My.Resources.Resources.tsShowUndeformedShape
		End With
		tcTemp = tsDisplay.Items.Add("")
		With tcTemp
			.Name = "miShowDeformedShape"
			.ToolTipText = xForm.GetTranslation("Show Deformed Shape...", "SAPMenus")
			.Image = My.Resources.Resources.tsShowDeformedShape
		End With

		' The drop-down button is created and added to the strip before its properties are set, so
		' it sits third, after the two shape buttons.
		thnShowForcesStresses = New ToolStripDropDownButton
		tsDisplay.Items.Add(thnShowForcesStresses)
		With thnShowForcesStresses
			.Name = "miShowElementForces/Stresses"
			.ToolTipText = xForm.GetTranslation("Show Forces/Stresses", "SAPMenus")
			.Image = My.Resources.Resources.tsShowElementForcesStresses
		End With
		With thnShowForcesStresses
			' On a drop-down menu, Add with a string makes a menu item. The English text given to
			' Add is replaced at once by the translated text, which keeps the ampersand that marks
			' the access key.
			thnFEModel = .DropDown.Items.Add("&Joints...")
			thnFEModel.Text = xForm.GetTranslation("&Joints...", "SAPMenus")
			thnFEModel.Name = "miShowJointForces"
			' Wires the menu item's events to MDIMe methods named "MenuItemOn" + event name +
			' "_General", for example the Click event to MenuItemOnClick_General. Any event with
			' no matching method is left unbound.
			FindEventsByName(thnFEModel, xApplication.MDIMe, True, "MenuItemOn", "_General")
		End With
		With thnShowForcesStresses
			thnFEModel = .DropDown.Items.Add("&Frames/Cables/Tendons...")
			thnFEModel.Text = xForm.GetTranslation("&Frames/Cables/Tendons...", "SAPMenus")
			thnFEModel.Name = "miShowFrameForces"
			FindEventsByName(thnFEModel, xApplication.MDIMe, True, "MenuItemOn", "_General")
		End With
		With thnShowForcesStresses
			thnFEModel = .DropDown.Items.Add("S&hells...")
			thnFEModel.Text = xForm.GetTranslation("S&hells...", "SAPMenus")
			thnFEModel.Name = "miShowAreasForces/Stresses"

			FindEventsByName(thnFEModel, xApplication.MDIMe, True, "MenuItemOn", "_General")
		End With
		With thnShowForcesStresses
			thnFEModel = .DropDown.Items.Add("&Planes...")
			thnFEModel.Text = xForm.GetTranslation("&Planes...", "SAPMenus")
			thnFEModel.Name = "miShowPlaneStresses"
			FindEventsByName(thnFEModel, xApplication.MDIMe, True, "MenuItemOn", "_General")
		End With
		With thnShowForcesStresses
			thnFEModel = .DropDown.Items.Add("Asoli&ds...")
			thnFEModel.Text = xForm.GetTranslation("Asoli&ds...", "SAPMenus")
			thnFEModel.Name = "miShowAsolidStresses"
			FindEventsByName(thnFEModel, xApplication.MDIMe, True, "MenuItemOn", "_General")
		End With
		With thnShowForcesStresses
			thnFEModel = .DropDown.Items.Add("&Solids...")
			thnFEModel.Text = xForm.GetTranslation("&Solids...", "SAPMenus")
			thnFEModel.Name = "miShowSolidStresses"
			FindEventsByName(thnFEModel, xApplication.MDIMe, True, "MenuItemOn", "_General")
		End With
		With thnShowForcesStresses
			thnFEModel = .DropDown.Items.Add("&Links...")
			thnFEModel.Text = xForm.GetTranslation("&Links...", "SAPMenus")
			thnFEModel.Name = "miShowLinkForces"
			FindEventsByName(thnFEModel, xApplication.MDIMe, True, "MenuItemOn", "_General")
		End With

		' Added after the drop-down, so the named display button follows it directly on the strip.
		tcTemp = tsDisplay.Items.Add("")
		With tcTemp
			.Name = "miShowNamedDisplay"
			.ToolTipText = xForm.GetTranslation("Show Named Display...", "SAPMenus")
			.Image = My.Resources.Resources.tsNamedDisplay
		End With

		tsSeparator = New System.Windows.Forms.ToolStripSeparator
		tsSeparator.Enabled = False
		tsDisplay.Items.Add(tsSeparator)
		tcTemp = tsDisplay.Items.Add("")
		With tcTemp
			.Name = "tiShowJointLoads"
			.ToolTipText = xForm.GetTranslation("Show Joint Loads...", "SAPMenus")
			.Image = My.Resources.Resources.tsShowJointLoads
		End With
		tcTemp = tsDisplay.Items.Add("")
		With tcTemp
			.Name = "tiShowFrameLoads"
			.ToolTipText = xForm.GetTranslation("Show Frame Loads...", "SAPMenus")
			.Image = My.Resources.Resources.tsShowFrameLoads
		End With
		tcTemp = tsDisplay.Items.Add("")
		With tcTemp
			.Name = "tiShowAreaLoads"
			.ToolTipText = xForm.GetTranslation("Show Area Loads...", "SAPMenus")
			.Image = My.Resources.Resources.tsShowAreaLoads
		End With
		tsSeparator = New System.Windows.Forms.ToolStripSeparator
		tsSeparator.Enabled = False
		tsDisplay.Items.Add(tsSeparator)
		tcTemp = tsDisplay.Items.Add("")
		With tcTemp
			.Name = "miShowTables"
			.ToolTipText = xForm.GetTranslation("Show Input DB Tables...", "SAPMenus")
			.Image = My.Resources.Resources.tsShowTables
		End With


		tsSeparator = New System.Windows.Forms.ToolStripSeparator
		tsSeparator.Enabled = False
		tsDisplay.Items.Add(tsSeparator)
		tcTemp = tsDisplay.Items.Add("")
		With tcTemp
			.Name = "tiShowEnergy/VirtualWorkDiagram"
			.ToolTipText = xForm.GetTranslation("Show Energy/Virtual Work Diagram...", "SAPMenus")
			.Image = My.Resources.Resources.tsShowEnergyVirtualWorkDiagram
		End With
		tsSeparator = New System.Windows.Forms.ToolStripSeparator
		tsSeparator.Enabled = False
		tsDisplay.Items.Add(tsSeparator)
		tcTemp = tsDisplay.Items.Add("")
		With tcTemp
			.Name = "tiShowResponseSpectrumCurves"
			.ToolTipText = xForm.GetTranslation("Show Response Spectrum Curves...", "SAPMenus")
			.Image = My.Resources.Resources.tsShowResponseSpectrumCurves
		End With

		tcTemp = tsDisplay.Items.Add("")
		With tcTemp
			.Name = "tiShowPlotFunctions"
			.ToolTipText = xForm.GetTranslation("Show Plot Functions...", "SAPMenus")
			.Image = My.Resources.Resources.tsShowPlotFunctions
		End With

		tcTemp = tsDisplay.Items.Add("")
		With tcTemp
			.Name = "tiShowStaticPushoverCurve"
			.ToolTipText = xForm.GetTranslation("Show Static Pushover Curve...", "SAPMenus")
			.Image = My.Resources.Resources.tsShowStaticPushoverCurve
		End With

		' Loops over the strip's top-level items only, so the drop-down button gets the
		' transparent colour but its menu entries do not.
		For i = 0 To tsDisplay.Items.Count - 1
			Try
				tsDisplay.Items(i).ImageTransparentColor = System.Drawing.Color.FromArgb(0, 255, 255, 255)
			Catch ex As Exception
			End Try
		Next

	End Function
	''' <summary>
	''' Adds four selection buttons with no separators, in the order they appear on the strip.
	''' </summary>
	Public Shared Function LoadToolStripSelect(ByRef tsSelect As ToolStrip) As Boolean  'called when form loads
		Dim tNC As ToolStripItem
		Dim i As Integer

		tNC = tsSelect.Items.Add("")
		With tNC
			.Name = "miAll"
			.ToolTipText = xForm.GetTranslation("Select All", "SAPMenus")
			.Image = My.Resources.Resources.tsAll
		End With
		tNC = tsSelect.Items.Add("")
		With tNC
			.Name = "miGetPreviousSelection"
			.ToolTipText = xForm.GetTranslation("Get Previous Selection", "SAPMenus")
			.Image = My.Resources.Resources.tsGetPreviousSelection
		End With
		tNC = tsSelect.Items.Add("")
		With tNC
			.Name = "miClearSelection"
			.ToolTipText = xForm.GetTranslation("Clear Selection", "SAPMenus")
			.Image = My.Resources.Resources.tsClearSelection
		End With
		tNC = tsSelect.Items.Add("")
		With tNC
			.Name = "miIntersectingLine"
			.ToolTipText = xForm.GetTranslation("Select using Intersecting Line", "SAPMenus")
			.Image = My.Resources.Resources.tsIntersectingLine
		End With

		For i = 0 To tsSelect.Items.Count - 1
			Try
				tsSelect.Items(i).ImageTransparentColor = System.Drawing.Color.FromArgb(0, 255, 255, 255)
			Catch ex As Exception
			End Try
		Next


	End Function

	Sub ActivateChildModelForm()
	End Sub
	''' <summary>
	''' Attaches or detaches handlers by naming convention: for each public event on the sender, it
	''' looks for a method on the receiver called handlerPrefix + event name + handlerSuffix. With
	''' bind True the handler is added, with False the same delegate is removed.
	''' </summary>
	Public Overloads Shared Sub FindEventsByName(ByVal sender As Object, ByVal receiver As Object, ByVal bind As Boolean, ByVal handlerPrefix As String, ByVal handlerSuffix As String)
		Dim sourceEvent As EventInfo
		Dim sourceDelegate As [Delegate]
		Dim targetMethod As MethodInfo

		Dim senderType As Type = sender.[GetType]()
		Dim events As EventInfo() = senderType.GetEvents()
		Dim receiverType As Type = receiver.[GetType]()
		For Each sourceEvent In events
			' The lookup ignores case and finds only non-public instance methods, so a public
			' handler with the right name is not found. For prefix "MenuItemOn", event
			' "MouseEnter" and suffix "_General", the name sought is MenuItemOnMouseEnter_General.
			targetMethod = receiverType.[GetMethod]([String].Format("{0}{1}{2}", handlerPrefix, sourceEvent.Name, handlerSuffix), BindingFlags.IgnoreCase Or BindingFlags.Instance Or BindingFlags.NonPublic)
			If targetMethod IsNot Nothing Then
				Try
					' If the method's signature does not fit the event's delegate type,
					' CreateDelegate throws. The empty Catch skips that event and goes on to the
					' next one.
					sourceDelegate = [Delegate].CreateDelegate(sourceEvent.EventHandlerType, receiver, targetMethod.Name)
					' Removing works because delegates made from the same receiver and method
					' compare equal, so this new delegate matches one added by an earlier bind
					' call.
					If bind Then
						sourceEvent.AddEventHandler(sender, sourceDelegate)
					Else
						sourceEvent.RemoveEventHandler(sender, sourceDelegate)
					End If
				Catch ex As Exception
				End Try
			End If
		Next
	End Sub
	Public Sub ToolBarListFill()
	End Sub
	Sub ShowNonModalForm(ByRef FormName As String)
	End Sub
	Sub LastFile(ByVal ToolName As String)
	End Sub

	Sub LockModel(ByRef Lockit As Boolean)
	End Sub

	Private Sub RefreshWindowsAfterResultsDeletion()
	End Sub

	Sub ViewOptions(ByRef ViewOption As String)
	End Sub
	Sub ToolBarButtonClick(ByRef ButtonKey As String, Optional ByVal DoNotDisposeOfPropGridMe As Boolean = False)
	End Sub
	Shared Sub InitializeToolBar()
	End Sub

	''' <summary>
	''' Returns a language name read from an XML resource file beside the executable, or an empty
	''' string when the file is missing, has no Language element, or cannot be read.
	''' </summary>
	Private Function GetAlternativeLanguageName() As String

		Dim altLanguageName As String = ""
		Try
			' The file name is appended directly to whatever xGlobal.GetFilePath returns for the
			' executable path.
			Dim resFile As String = xGlobal.GetFilePath(System.Windows.Forms.Application.ExecutablePath) & "ZENLELIXLanguageResource.xml" 'GET THE DEFAULT LANGUAGE
			If Not File.Exists(resFile) Then
				Return altLanguageName
			End If
			Dim reader As XmlReader = XmlReader.Create(resFile)
			Using (reader)
				' ReadToFollowing stops on the first Language start tag. Read then steps to the
				' following node, and MoveToContent skips whitespace and comments, so the value
				' comes from the first content node after that tag.
				If reader.ReadToFollowing("Language") Then
					reader.Read()
					reader.MoveToContent()
					' If that node has attributes, the first one's value is returned. If it has
					' none, MoveToFirstAttribute fails and Value is read from the node itself,
					' which is empty for an element.
					reader.MoveToFirstAttribute()
					altLanguageName = reader.Value
					Return altLanguageName
				Else
					Return altLanguageName
				End If
			End Using
		Catch ex As Exception
			Return altLanguageName
		End Try

	End Function


	''' <summary>
	''' Disables the main window's GUI through MDIMe; AllowEvents below turns it back on through
	''' GUIEnable.
	''' </summary>
	Public Shared Sub ShutoffEvents()
		xApplication.MDIMe.GUIDisable()

	End Sub
	Public Shared Sub AllowEvents()
		xApplication.MDIMe.GUIEnable()


	End Sub

	''' <summary>
	''' Checks or unchecks the item with Name ButtonKey, first in the draw menu and then on the draw
	''' or main strip. It returns True when a strip button was found; otherwise it returns the menu
	''' result. For example, a key found only in mnuDraw gives True, and a key found nowhere gives
	''' False.
	''' </summary>
	Public Shared Function ToolBarButtonSwitch(ByVal ButtonKey As String, ByVal value As Boolean) As Boolean
		Dim tic As System.Windows.Forms.ToolStripButton
		' The menu result is stored as the return value first, so it stands whenever neither strip
		' holds the key or the strip lookup throws.
		ToolBarButtonSwitch = ToolBarButtonSwitchForMenu(ButtonKey, value)
		Try
			With xApplication.MDIMe
				' Items.Item with a string returns Nothing when no item has that Name, and CType
				' passes Nothing through. An item that is not a ToolStripButton throws
				' InvalidCastException, which the Catch swallows.
				tic = CType(.tsDraw.Items.Item(ButtonKey), ToolStripButton)
				If Not tic Is Nothing Then
					tic.Checked = value
					Return True
				End If
				' Reached only when tsDraw has no item with the key, so a key found on tsDraw is
				' never also set on tsMain.
				tic = CType(.tsMain.Items.Item(ButtonKey), ToolStripButton)
				If Not tic Is Nothing Then
					tic.Checked = value
					Return True
				End If
			End With
		Catch ex As Exception

		End Try
	End Function

	''' <summary>
	''' Searches only the top-level entries of the draw menu by Name, not nested submenus, and
	''' returns True when the key is found there.
	''' </summary>
	Private Shared Function ToolBarButtonSwitchForMenu(ByVal ButtonKey As String, ByVal value As Boolean) As Boolean
		Dim tmi As System.Windows.Forms.ToolStripMenuItem
		Try
			With xApplication.MDIMe
				' With Option Strict Off the found item is converted to ToolStripMenuItem
				' implicitly. A separator or other item type with that name throws, and the
				' function returns False.
				tmi = .mnuDraw.DropDownItems.Item(ButtonKey)
				If Not tmi Is Nothing Then
					tmi.Checked = value
					Return True
				End If

			End With
		Catch ex As Exception

		End Try


	End Function

	Sub ConstrainAngleDefault(ByVal s As Integer)
	End Sub

	''' <summary>
	''' Returns the part of fileName after its last backslash, or the whole string when there is
	''' none. Forward slashes are not treated as separators.
	''' </summary>
	Function GetFileTitle(ByVal fileName As String) As String
		Dim sc1 As Integer
		Dim ss1 As Integer
		Dim st As String

		sc1 = 1
		' Each pass restarts InStr one character past the last backslash found. For "C:\a\b.sdb",
		' sc1 goes from 1 to 4 to 6, and the next search finds nothing.
		Do
			ss1 = InStr(sc1, fileName, "\")
			If (ss1 = 0) Then
				Exit Do
			End If
			sc1 = ss1 + 1
		Loop
		' Mid from that position keeps the rest of the string: "b.sdb" in the example above, or an
		' empty string if fileName ends with a backslash.
		st = Mid(fileName, sc1)
		GetFileTitle = st
	End Function

	Function SelectedLineObjectTypeExists(ByVal MyType As Integer) As Boolean
	End Function
	Function SelectedAreaObjectTypeExists(ByVal MyType As Integer) As Boolean
	End Function
	Sub FillPreviousPointObjectForPunchingOverwrite()
	End Sub

	Function CheckAnyAlive(ByVal Item As String) As Boolean
	End Function

	Sub SetProgramActive(ByVal Active As Boolean)
	End Sub

End Class
