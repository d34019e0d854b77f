' Brings the Options, Help and Tools menus and the Draw, Select and Snap toolbars of the main MDI
' window in line with the current program state, by enabling, hiding, checking and relabelling
' items looked up by name. Model state such as lock status, open model, selection counts and snap
' settings comes from string-keyed queries on CallBackObjectRibbon, while display preferences come
' from MiscOptions. The Tools menu is rebuilt rather than edited: its drop-down is cleared,
' reloaded, and then one item per plug-in is appended. Suspending and resuming the layout of the
' thirteen toolbars are separate calls, so a batch of item changes can sit between them and be
' laid out once on resume.
Imports System
Imports Microsoft.VisualBasic
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Threading
Imports ZENLELIXForm.BasicAPI
Imports ZENLELIXSapModel
Imports DorveVo.SAP2000Form


Partial Public Class xMdi

#Region " Shared MDI Procedures "

	''' <summary>
	''' Enables the Options menu entries and copies option flags into their check marks. Every name
	''' used must exist in the drop-down it is looked up in: the string indexer of a
	''' ToolStripItemCollection gives Nothing for an unknown key, and setting Enabled on Nothing
	''' throws.
	''' </summary>
	Public Shared Function SetMenuOptions() As Boolean
		Dim m As ToolStripMenuItem
		Dim i As ToolStripItem
		Dim sd As String

		sd = ResourceDirectory
		m = MDIMe.mnuOptions

		' Starts False and is handed to the ribbon callback under the key GetModelIsUnlocked; its
		' value after the call picks which of the lock and unlock items is shown below.
		Dim bModelIsUnlocked As Boolean = Nothing
		CallBackObjectRibbon.RibbonCallBackBoolean("GetModelIsUnlocked", bModelIsUnlocked)

		With m

			.DropDown.Items.Item("miDimensions/Tolerances").Enabled = True
			i = .DropDown.Items("miDimensions/Tolerances")

			.DropDown.Items.Item("miColors").Enabled = True
			i = .DropDown.Items("miColors")
			' With evaluates its target once, so reassigning i inside this block does not move the
			' .DropDown references away from the Colors submenu; the same holds for each nested
			' With below.
			With DirectCast(i, ToolStripMenuItem)

				.DropDown.Items.Item("miDisplayColors").Enabled = True
				i = .DropDown.Items("miDisplayColors")

				.DropDown.Items.Item("miOutputColors").Enabled = True
				i = .DropDown.Items("miOutputColors")

			End With

			.DropDown.Items.Item("miNumberFormat").Enabled = True
			i = .DropDown.Items("miNumberFormat")

			.DropDown.Items.Item("miDatabase").Enabled = True
			i = .DropDown.Items("miDatabase")
			With DirectCast(i, ToolStripMenuItem)

				.DropDown.Items.Item("miSetStylesheet").Enabled = True
				i = .DropDown.Items("miSetStylesheet")

				.DropDown.Items.Item("miEditStyleSheet").Enabled = True
				i = .DropDown.Items("miEditStyleSheet")

				.DropDown.Items.Item("miSetTableNames").Enabled = True
				i = .DropDown.Items("miSetTableNames")

				.DropDown.Items.Item("miWriteTableNames").Enabled = True
				i = .DropDown.Items("miWriteTableNames")

				.DropDown.Items.Item("miDocumentationToWord").Enabled = True
				i = .DropDown.Items("miDocumentationToWord")

				.DropDown.Items.Item("miDBRegenerateHinge").Enabled = True
				i = .DropDown.Items("miDBRegenerateHinge")
				With DirectCast(i, ToolStripMenuItem)
					' The check mark mirrors DBRegenerateHingeAfterImport; it is only read here,
					' not written back.
					.Checked = DBRegenerateHingeAfterImport
				End With

				.DropDown.Items("miCreateExternalControlDB").Visible = False
				i = .DropDown.Items("miCreateExternalControlDB")

			End With

			.DropDown.Items.Item("miGraphicsMode").Enabled = True
			i = .DropDown.Items("miGraphicsMode")
			With DirectCast(i, ToolStripMenuItem)

				.DropDown.Items("miGDI").Visible = False
				i = .DropDown.Items("miGDI")

				.DropDown.Items("miOpenGL").Visible = False
				i = .DropDown.Items("miOpenGL")

				' Only the first child window decides the graphics items: with GDI current,
				' DirectX is disabled and GDIPlus enabled, and with any other graphics type the
				' reverse; with no child window both keep their earlier state.
				Dim cf As ChildForm
				Try
					cf = GetChildForm(1)
					If (cf IsNot Nothing) Then
						If (cf.CurrentGraphics = GraphicType.GDI) Then
							.DropDown.Items.Item("miDirectX").Enabled = False
							i = .DropDown.Items("miDirectX")

							.DropDown.Items.Item("miGDIPlus").Enabled = True
							i = .DropDown.Items("miGDIPlus")
						Else
							.DropDown.Items.Item("miDirectX").Enabled = True
							i = .DropDown.Items("miDirectX")

							.DropDown.Items.Item("miGDIPlus").Enabled = False
							i = .DropDown.Items("miGDIPlus")
						End If
					End If
				Catch ex As Exception

					' If looking up or reading the child window throws, both graphics choices are
					' disabled.
					.DropDown.Items.Item("miDirectX").Enabled = False

					.DropDown.Items.Item("miGDIPlus").Enabled = False

				End Try

				.DropDown.Items.Item("miGraphicsParameters").Visible = True
				i = .DropDown.Items("miGraphicsParameters")
			End With

			' The Windows submenu is hidden, yet its layout items are still enabled.
			.DropDown.Items("miWindows").Visible = False
			i = .DropDown.Items("miWindows")
			With DirectCast(i, ToolStripMenuItem)
				.DropDown.Items.Item("miOne").Enabled = True
				i = .DropDown.Items("miOne")

				.DropDown.Items.Item("miTwoTiledVertically").Enabled = True
				i = .DropDown.Items("miTwoTiledVertically")

				.DropDown.Items.Item("miTwoTiledHorizontally").Enabled = True
				i = .DropDown.Items("miTwoTiledHorizontally")

				.DropDown.Items.Item("miThree").Enabled = True
				i = .DropDown.Items("miThree")

				.DropDown.Items.Item("miFour").Enabled = True
				i = .DropDown.Items("miFour")
			End With

			.DropDown.Items.Item("miSetCalculatorMemory").Enabled = True
			i = .DropDown.Items("miSetCalculatorMemory")

			.DropDown.Items.Item("miAutoRefresh").Enabled = True
			i = .DropDown.Items("miAutoRefresh")
			With DirectCast(i, ToolStripMenuItem)
				' The Auto Refresh check mark follows MiscOptions.SmallModel.
				.Checked = MiscOptions.SmallModel
			End With

			.DropDown.Items.Item("miShowTipsatStartup").Enabled = True
			i = .DropDown.Items("miShowTipsatStartup")
			With DirectCast(i, ToolStripMenuItem)
				.Checked = MiscOptions.ShowTips
			End With

			.DropDown.Items.Item("miShowBoundingPlane").Enabled = True
			i = .DropDown.Items("miShowBoundingPlane")
			With DirectCast(i, ToolStripMenuItem)
				.Checked = MiscOptions.ShowBoundingPlane
			End With

			.DropDown.Items.Item("miMomentDiagramsonTensionSide").Enabled = True
			i = .DropDown.Items("miMomentDiagramsonTensionSide")
			With DirectCast(i, ToolStripMenuItem)
				.Checked = MiscOptions.OnTensionSide
			End With

			.DropDown.Items.Item("miSound").Enabled = True
			i = .DropDown.Items("miSound")
			With DirectCast(i, ToolStripMenuItem)
				.Checked = MiscOptions.Sound
			End With

			.DropDown.Items.Item("mi3DViewUpDirection").Enabled = True
			i = .DropDown.Items("mi3DViewUpDirection")
			With DirectCast(i, ToolStripMenuItem)
				' ViewUp3D values 1, 2 and 3 check X, Y and Z up respectively; for example a value
				' of 2 checks only miYUp, and any value outside 1 to 3 leaves all three unchecked.
				.DropDown.Items.Item("miXUp").Enabled = True
				i = .DropDown.Items("miXUp")
				With DirectCast(i, ToolStripMenuItem)
					.Checked = (MiscOptions.ViewUp3D = 1)
				End With

				.DropDown.Items.Item("miYUp").Enabled = True
				i = .DropDown.Items("miYUp")
				With DirectCast(i, ToolStripMenuItem)
					.Checked = MiscOptions.ViewUp3D = 2
				End With

				.DropDown.Items.Item("miZUp").Enabled = True
				i = .DropDown.Items("miZUp")
				With DirectCast(i, ToolStripMenuItem)
					.Checked = MiscOptions.ViewUp3D = 3
				End With
			End With

			' Exactly one of the two lock items is visible. When the model is unlocked the unlock
			' item is shown, labelled with the translated Lock Model text and unchecked; when
			' locked the lock item is shown, labelled Unlock Model and checked. The label thus
			' names the action that would change the current state, and both items stay enabled.
			If bModelIsUnlocked Then
				.DropDown.Items.Item("miUnLockModel").Visible = True
				.DropDown.Items.Item("miUnLockModel").Enabled = True
				.DropDown.Items.Item("miLockModel").Visible = False
				.DropDown.Items.Item("miLockModel").Enabled = True
				i = .DropDown.Items("miUnLockModel")
				' Localize
				i.Text = xForm.GetTranslation("&Lock Model", "SAPMenus")
				i.Image = My.Resources.tsUnLockModel
				With DirectCast(i, ToolStripMenuItem)
					.Checked = False
				End With
			Else
				.DropDown.Items.Item("miUnLockModel").Visible = False
				.DropDown.Items.Item("miUnLockModel").Enabled = True
				.DropDown.Items.Item("miLockModel").Visible = True
				.DropDown.Items.Item("miLockModel").Enabled = True
				i = .DropDown.Items("miLockModel")
				' Localize
				i.Text = xForm.GetTranslation("Un&lock Model", "SAPMenus")
				i.Image = My.Resources.tsLockModel
				With DirectCast(i, ToolStripMenuItem)
					.Checked = True
				End With
			End If

			.DropDown.Items.Item("miAutoSaveModel").Enabled = True
			i = .DropDown.Items("miAutoSaveModel")

			.DropDown.Items.Item("miShowAerialViewWindow").Visible = False
			i = .DropDown.Items("miShowAerialViewWindow")

			.DropDown.Items.Item("miShowFloatingPropertyWindow").Enabled = True
			i = .DropDown.Items("miShowFloatingPropertyWindow")
			With DirectCast(i, ToolStripMenuItem)
				.Checked = MiscOptions.AssignPropShowing
			End With

			.DropDown.Items.Item("miShowResultValuesWhileScrolling").Enabled = True
			i = .DropDown.Items("miShowResultValuesWhileScrolling")
			With DirectCast(i, ToolStripMenuItem)
				' Any non-zero ShowScrollResults counts as on.
				.Checked = (MiscOptions.ShowScrollResults <> 0)
			End With

			.DropDown.Items.Item("miShowToolTipsInForms").Enabled = True
			i = .DropDown.Items("miShowToolTipsInForms")
			With DirectCast(i, ToolStripMenuItem)
				.Checked = MiscOptions.ShowToolTipsInForms
			End With

			.DropDown.Items.Item("miResetToolbars").Enabled = True
			i = .DropDown.Items("miResetToolbars")

			.DropDown.Items.Item("miSetMenuLevel").Enabled = True
			i = .DropDown.Items("miSetMenuLevel")
			With DirectCast(i, ToolStripMenuItem)
			End With

		End With
	End Function

	''' <summary>
	''' Refreshes the Help menu and the Change Language entry. The two Static locals keep their
	''' values between calls, so the state they hold depends on the history of
	''' UseExternalResourceFile across calls, not only on its current value.
	''' </summary>
	Public Shared Function SetMenuHelp(ByVal ipw As Long) As Boolean
		Dim m As ToolStripMenuItem
		Dim i As ToolStripItem
		Dim sd As String
		Static bFirstCall As Boolean
		Static sPreviousLanguage As String = ""

		sd = ResourceDirectory
		m = MDIMe.mnuHelp

		' While bFirstCall is still False and no external resource file is used, only English is
		' recorded; bFirstCall is set True the first time this test fails, and from then on the
		' Else branch runs on every call.
		If (Not bFirstCall) And (Not UseExternalResourceFile) Then
			sPreviousLanguage = "English"
		Else
			Dim nLanguageHasChanged As Boolean
			nLanguageHasChanged = True
			If sPreviousLanguage = "" Then
				If UseExternalResourceFile Then
					sPreviousLanguage = "Other Language"
				Else
					sPreviousLanguage = "English"
				End If
			End If
			If bFirstCall Then
				If ((Not UseExternalResourceFile) And (sPreviousLanguage = "English")) Then
					nLanguageHasChanged = False
				End If
				If (UseExternalResourceFile And (sPreviousLanguage <> "English")) Then
					nLanguageHasChanged = False
				End If
			Else
				bFirstCall = True
			End If
			' Whichever branch ran, sPreviousLanguage now holds Other Language exactly when
			' UseExternalResourceFile is True, and English otherwise.
			If UseExternalResourceFile Then
				sPreviousLanguage = "Other Language"
			Else
				sPreviousLanguage = "English"
			End If
		End If

		With m

			.DropDown.Items.Item("miSearchforHelpon").Enabled = True
			i = .DropDown.Items("miSearchforHelpon")

			.DropDown.Items.Item("miDocumentation").Enabled = True
			i = .DropDown.Items("miDocumentation")

			.DropDown.Items.Item("miCSIontheWeb").Enabled = True
			i = .DropDown.Items("miCSIontheWeb")

			.DropDown.Items.Item("miAboutSAP2000").Enabled = True
			i = .DropDown.Items("miAboutSAP2000")

			.DropDown.Items.Item("miSAP2000V15News").Enabled = True
			i = .DropDown.Items("miSAP2000V15News")

			' With no external resource file in use or available, the entry is disabled and keeps
			' its translated default text.
			If ((Not UseExternalResourceFile) AndAlso (Not ExternalResourceFileAvailable)) Then
				.DropDown.Items.Item("miChangeLanguage").Enabled = False
				i = .DropDown.Items("miChangeLanguage")
				' Localize
				i.Text = xForm.GetTranslation("Change &Language", "SAPMenus")
			Else
				' Given the stored language above, this branch is taken exactly when an external
				' resource file is in use, offering a switch back to English; otherwise the label
				' names the language from xForm.GetAlternativeLanguageName. These two labels are
				' built without GetTranslation.
				If (UseExternalResourceFile OrElse (sPreviousLanguage <> "English")) Then
					.DropDown.Items.Item("miChangeLanguage").Enabled = True
					i = .DropDown.Items("miChangeLanguage")
					i.Text = "Change Language to English"
				Else
					.DropDown.Items.Item("miChangeLanguage").Enabled = True
					i = .DropDown.Items("miChangeLanguage")
					i.Text = "Change Language to " + xForm.GetAlternativeLanguageName()
				End If
			End If

		End With
	End Function

	''' <summary>
	''' Rebuilds the Tools drop-down each time. The plug-in count and captions are fetched first,
	''' existing plug-in items are passed to FindEventsByName with False, the whole drop-down is
	''' cleared and reloaded by LoadMenuItemTools, and the plug-in items are then added again and
	''' passed with True.
	''' </summary>
	Public Shared Function SetMenuTools(ByRef mdiMe As MainForm, ByRef msmain As MenuStrip) As Boolean

		Dim m As ToolStripMenuItem
		Dim i As ToolStripItem
		Dim nPlugIn As Integer
		Dim sd As String
		Dim saPlugInCaption() As String
		Dim k As Integer, sName As String

		sd = ResourceDirectory
		m = xApplication.MDIMe.mnuTools
		' saPlugInCaption is read from index 1 up to nPlugIn, so the returned array must reach at
		' least that bound; index 0 is not used. A count of zero skips both loops and leaves the
		' separator hidden.
		CallBackObjectRibbon.RibbonCallBackStringArray("PlugIn", nPlugIn, saPlugInCaption)
		For k = 1 To nPlugIn
			' Trim on the integer yields its digits with no leading space, so plug-in 3 becomes
			' miTool3; the same names are rebuilt below, so both loops refer to the same items.
			sName = "miTool" + Trim(k)
			i = m.DropDown.Items.Item(sName)
			' A name with no matching item gives Nothing and is skipped, so only plug-in items
			' that already exist are handled.
			If Not (i Is Nothing) Then
				FindEventsByName(i, xApplication.MDIMe, False, "MenuItemOn", "_General")
			End If
		Next k
		' After Clear, every item referenced below must be recreated by LoadMenuItemTools, or the
		' lookups return Nothing and the property assignments throw.
		m.DropDown.Items.Clear()
		LoadMenuItemTools(mdiMe, msmain)
		With m

			.DropDown.Items.Item("miMacro").Enabled = True
			i = .DropDown.Items("miMacro")
			i.Visible = False

			.DropDown.Items.Item("miVBEditor").Enabled = True
			i = .DropDown.Items("miVBEditor")
			i.Visible = False

			.DropDown.Items.Item("miAddShowPlugIns").Enabled = True
			i = .DropDown.Items("miAddShowPlugIns")
			.DropDown.Items.Item("sep1").Visible = False
			If nPlugIn >= 1 Then
				.DropDown.Items.Item("sep1").Visible = True
			End If
			For k = 1 To nPlugIn
				sName = "miTool" & Trim(k)
				' Items.Add with a string creates an item showing that string; its text is then
				' replaced by the caption and its Name set so later calls can find it by key.
				i = .DropDown.Items.Add(sName)
				i.Visible = False
				i.Text = saPlugInCaption(k)
				i.Visible = True
				i.Name = sName
				' As usual, we should connect the newly-created
				' toolstrip item to its event procedure...
				FindEventsByName(i, xApplication.MDIMe, True, "MenuItemOn", "_General")
			Next k

		End With

	End Function

	''' <summary>
	''' Sets the Draw, Select and Snap toolbars from model state queried through the ribbon
	''' callback. Drawing tools need an unlocked model, the selection tools need CanSelect, and the
	''' snap buttons need an open model.
	''' </summary>
	Public Shared Function SetSideToolbar() As Boolean
		Dim b As ToolStripButton
		Dim b1 As Boolean, b2 As Boolean
		Dim b3 As Boolean, b4 As Boolean
		Dim nw As Integer
		Dim b5 As Boolean
		Dim b6 As Boolean
		Dim ddb As ToolStripDropDownButton
		Dim nSelectedPoints As Integer
		Dim nSelectedLines As Integer
		Dim nSelectedAreas As Integer
		Dim bHasPreviousSelect As Boolean = False
		Call CallBackObjectRibbon.RibbonCallBackBoolean("GetShowingSelects", bHasPreviousSelect)
		Dim bPreviousSelectAvailable As Boolean = False
		Call CallBackObjectRibbon.RibbonCallBackBoolean("GetPreviousSelectAvailable", bPreviousSelectAvailable)

		Dim bModelIsUnlocked As Boolean = False
		Call CallBackObjectRibbon.RibbonCallBackBoolean("GetModelIsUnlocked", bModelIsUnlocked)
		Dim bModelOpen As Boolean
		Call CallBackObjectRibbon.RibbonCallBackBoolean("GetModelOpen", bModelOpen)

		' waCurrent is filled from the present window's state only when a model is open; otherwise
		' it is not assigned here, yet it still feeds the Quick Draw Area test below.
		Dim waCurrent As WINDOWSTATEARRAY
		nw = PresentWindow
		If bModelOpen Then
			waCurrent = OneWs(nw)
		End If
		' b1 first holds CanSelect for the Select toolbar and is reused later for the end-point
		' snap flag, so the Select toolbar must be set before b1 is reset.
		b1 = CanSelect
		nSelectedPoints = 0
		' The three counts gate the extrude tools: for example two selected lines and no selected
		' areas enable Extrude Lines to Areas but not Extrude Areas to Solids, and only if the
		' model is unlocked.
		Call CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedPointObjects", nSelectedPoints)
		Call CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedLineObjects", nSelectedLines)
		Call CallBackObjectRibbon.RibbonCallBackInteger("GetNumberSelectedAreaObjects", nSelectedAreas)
		With MDIMe.tsDraw
			.Items("miSelectObject").Enabled = True
			.Items("miReshapeObject").Enabled = bModelIsUnlocked
			.Items("miDrawSpecialJoint").Enabled = bModelIsUnlocked
			.Items("miDrawFrame/CableElement").Enabled = bModelIsUnlocked
			.Items("miQuickDrawFrame/CableElement").Enabled = bModelIsUnlocked
			.Items("miQuickDrawBraces").Enabled = bModelIsUnlocked
			.Items("miQuickDrawSecondaryBeams").Enabled = bModelIsUnlocked
			.Items("miDrawQuadAreaElement").Enabled = bModelIsUnlocked
			.Items("miDrawRectangularAreaElement").Enabled = bModelIsUnlocked
			' Quick Draw Area also needs the present view's Orthoview to be non-zero.
			.Items("miQuickDrawAreaElement").Enabled = bModelIsUnlocked And Not (waCurrent.Display.Orthoview = 0)
			.Items("miExtrudePointstoFrames/Cables").Enabled = (nSelectedPoints > 0) And bModelIsUnlocked
			.Items("miExtrudeLinestoAreas").Enabled = (nSelectedLines > 0) And bModelIsUnlocked
			.Items("miExtrudeAreastoSolids").Enabled = (nSelectedAreas > 0) And bModelIsUnlocked
			If bModelIsUnlocked Then
				.Items("miDrawDevelopedElevationDefinition").Enabled = True
				' Reference Point drawing additionally depends on AllowDraftingButton for the
				' present window.
				.Items("miDrawReferencePoint").Enabled = AllowDraftingButton("ReferenceLineTool", nw)
			Else
				.Items("miDrawDevelopedElevationDefinition").Enabled = False
				.Items("miDrawReferencePoint").Enabled = False
			End If
			' Each of the three toolbars has a drop-down button named ddb that is made visible and
			' enabled whatever the model state.
			ddb = .Items("ddb")
			ddb.Visible = True
			ddb.Enabled = True
		End With
		With MDIMe.tsSelect
			If b1 Then
				.Items("miAll").Enabled = True
				.Items("miGetPreviousSelection").Enabled = bPreviousSelectAvailable
				.Items("miClearSelection").Enabled = bHasPreviousSelect
				.Items("miIntersectingLine").Enabled = True
			Else
				.Items("miAll").Enabled = False
				.Items("miGetPreviousSelection").Enabled = False
				.Items("miClearSelection").Enabled = False
				.Items("miIntersectingLine").Enabled = False
			End If
			ddb = .Items("ddb")
			ddb.Visible = True
			ddb.Enabled = True
		End With
		' All six snap flags are reset to False before querying, so a button stays unchecked
		' unless its callback sets the flag.
		b2 = False
		b1 = False
		b3 = False
		b4 = False
		b5 = False
		b6 = False

		Call CallBackObjectRibbon.RibbonCallBackBoolean("GetSnapToGridIntersection", b2)
		Call CallBackObjectRibbon.RibbonCallBackBoolean("GetSnapToEndPoint", b1)
		Call CallBackObjectRibbon.RibbonCallBackBoolean("GetSnapToLineIntersection", b3)
		Call CallBackObjectRibbon.RibbonCallBackBoolean("GetSnapToLinePerpendicular", b4)
		Call CallBackObjectRibbon.RibbonCallBackBoolean("GetSnapToLine", b5)
		Call CallBackObjectRibbon.RibbonCallBackBoolean("GetSnapToInvisibleGrid", b6)

		' Each snap button is enabled only while a model is open, and its check mark shows the
		' matching snap setting.
		With MDIMe.tsSnap
			.Items("miPointsandGridIntersections").Enabled = bModelOpen
			b = .Items("miPointsandGridIntersections")
			b.Checked = b2

			.Items("miEndsandMidpoints").Enabled = bModelOpen
			b = .Items("miEndsandMidpoints")
			b.Checked = b1

			.Items("miIntersections").Enabled = bModelOpen
			b = .Items("miIntersections")
			b.Checked = b3

			.Items("miPerpendicularProjections").Enabled = bModelOpen
			b = .Items("miPerpendicularProjections")
			b.Checked = b4

			.Items("miLinesandEdges").Enabled = bModelOpen
			b = .Items("miLinesandEdges")
			b.Checked = b5

			.Items("miFineGrid").Enabled = bModelOpen
			b = .Items("miFineGrid")
			b.Checked = b6

			ddb = .Items("ddb")
			ddb.Visible = True
			ddb.Enabled = True
		End With
		Call SetAllToolStripItemShow(False)
	End Function
	''' <summary>
	''' Suspends layout on all thirteen toolbars; On Error Resume Next lets the remaining toolbars
	''' be suspended even if one call fails. Layout stays suspended until ToolstripResumeLayout is
	''' called, so the two must be paired.
	''' </summary>
	Public Shared Function ToolstripSuspendLayout() As Boolean
		On Error Resume Next
		MDIMe.tsMain.SuspendLayout()
		MDIMe.tsDisplay.SuspendLayout()
		MDIMe.tsDesign.SuspendLayout()
		MDIMe.tsDefine.SuspendLayout()
		MDIMe.tsBridge.SuspendLayout()
		MDIMe.tsEdit.SuspendLayout()
		MDIMe.tsView.SuspendLayout()
		MDIMe.tsAssignPoint.SuspendLayout()
		MDIMe.tsAssignLine.SuspendLayout()
		MDIMe.tsAssignArea.SuspendLayout()
		MDIMe.tsDraw.SuspendLayout()
		MDIMe.tsSelect.SuspendLayout()
		MDIMe.tsSnap.SuspendLayout()
	End Function

	''' <summary>
	''' Resumes layout on the same thirteen toolbars in the same order; the parameterless
	''' ResumeLayout also performs any layout held back while suspended, and On Error Resume Next
	''' keeps one failure from skipping the rest.
	''' </summary>
	Public Shared Function ToolstripResumeLayout() As Boolean
		On Error Resume Next
		MDIMe.tsMain.ResumeLayout()
		MDIMe.tsDisplay.ResumeLayout()
		MDIMe.tsDesign.ResumeLayout()
		MDIMe.tsDefine.ResumeLayout()
		MDIMe.tsBridge.ResumeLayout()
		MDIMe.tsEdit.ResumeLayout()
		MDIMe.tsView.ResumeLayout()
		MDIMe.tsAssignPoint.ResumeLayout()
		MDIMe.tsAssignLine.ResumeLayout()
		MDIMe.tsAssignArea.ResumeLayout()
		MDIMe.tsDraw.ResumeLayout()
		MDIMe.tsSelect.ResumeLayout()
		MDIMe.tsSnap.ResumeLayout()
	End Function
#End Region
End Class
