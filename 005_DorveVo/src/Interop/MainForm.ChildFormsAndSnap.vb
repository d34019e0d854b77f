' Exposes the docking MDI window, its child model windows and their snap markers, selection
' overlays, refreshes, hit testing and image export to a VB6 client through an
' InteropFormProxyBase proxy. Most methods look up a child form by its integer index through
' xMdi.GetChildForm and then work on either the GDI+ path (cGdiPlus) or the DirectX path (frm.dx),
' chosen by the form's CurrentGraphics value. Snap state is shared per form: SetSnapValuesFromVB6
' stores it and ShowSnapPreviouslyDrawn redraws it later. Exceptions are caught in almost every
' method and shown through xGlobal.PgmMsgBox only when ProgramForRelease is False, so the VB6
' caller never sees them. HookCustomEvents subscribes to the form's events so that the cast
' handlers can re-raise them to the client.
Option Strict Off
Option Explicit On
Imports ZenleLixForm
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices.ComTypes
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Drawing.Pen
Imports System.Windows.Forms
Imports Microsoft.InteropFormTools
Imports ZenleLixForm.ZenleLixForm
Imports Microsoft.VisualBasic
Imports System.Math

Namespace Interop

	Partial Public Class MainForm
		Inherits InteropFormProxyBase

#Region "Declaring public methods"

#Region "Just leave as they are"

#End Region


		' Adds a new Child Form to the MDI.
		Public Overridable Sub AddOneChildFormFromVB6(ByRef InName As String, ByRef FormNumber As Integer)
			' The flag stays raised for the whole add-and-dock sequence and is cleared in Finally,
			' so it is reset even when creating or docking the form throws.
			xApplication.MDIMe.AddingChildWindow = True
			Try
				' Add new form and assign it to the array
				FormNumber = xMdi.AddChildForm(InName)
				Dim frm As ChildForm = xMdi.GetChildForm(FormNumber)
				If Not frm Is Nothing Then
					' With exactly two windows, the new form gets a document pane of its own,
					' split to the right of the existing document pane. Otherwise it is shown as
					' another tab in the current pane.
					If xApplication.MDIMe.NumberWindows = 2 Then
						Dim dw As ZenleLixForm.DockPane = Nothing
						' The loop keeps overwriting dw, so the last pane in Document state wins.
						' If no pane is in that state, Panes(0) is used. An empty Panes collection
						' throws, and the Catch below handles it.
						For Each pane As ZenleLixForm.DockPane In xApplication.MDIMe.dockPanel.Panes
							If pane.DockState = ZenleLixForm.DockState.Document Then dw = pane
						Next pane
						If dw Is Nothing Then dw = xApplication.MDIMe.dockPanel.Panes(0)

						Dim pn2 As ZenleLixForm.DockPane = xApplication.MDIMe.dockPanel.DockPaneFactory.CreateDockPane(frm, ZenleLixForm.DockState.Document, True)
						Dim pc As ZenleLixForm.INestedPanesContainer = dw.NestedPanesContainer
						' The 0.5 proportion gives the new pane half of the target pane's area.
						pn2.DockTo(pc, dw, ZenleLixForm.DockAlignment.Right, 0.5)
						pn2.DockState = ZenleLixForm.DockState.Document
					Else
						Dim pn As ZenleLixForm.DockPane = xApplication.MDIMe.CurrentDockPane
						' The new form is inserted after the last content of the current pane.
						' When there is no current pane, the form is created but not shown here.
						If Not xApplication.MDIMe.CurrentDockPane Is Nothing Then frm.Show(pn, pn.Contents.Last())
					End If
				End If
				xApplication.MDIMe.Refresh()
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
			Finally
				xApplication.MDIMe.AddingChildWindow = False
			End Try
		End Sub

		' Finds the reference to the proper child form and removes it from the MDI.
		<DebuggerStepThrough()> _
		Public Overridable Sub RemoveOneChildFormFromVB6(ByRef FormNumber As Integer)
			Try
				xMdi.RemoveChildForm(FormNumber)
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
			End Try
		End Sub

		<DebuggerStepThrough()> _
		Public Overridable Sub SetOneChildFormCaptionFromVB6(ByVal ipw As Integer, ByRef inCaption As String)
			Try
				Dim frm As ChildForm = xMdi.GetChildForm(ipw)
				If frm Is Nothing Then Exit Sub
				frm.Text = inCaption
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
			End Try
		End Sub

		<DebuggerStepThrough()> _
		Public Overridable Sub ShowSnapFromVB6(ByVal ipw As Integer, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByRef inText As String)
			Try
				xMdi.ShowSnapDot(ipw, x, y, z, inText)
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
			End Try
		End Sub

		Public Overridable Sub ShowSnapPreviouslyDrawn(ByVal ipw As Integer, ByVal Incolor As Integer, ByVal incolorText As Integer, Optional ByVal Refresh As Boolean = False)
			Dim frm As ChildForm = xMdi.GetChildForm(ipw)
			If frm Is Nothing Then Exit Sub
			' A CurrentGraphics value of 0 takes the GDI path, which redraws from the stored
			' screen coordinates (Xp, Yp). Any other value takes the DirectX path, which uses the
			' stored world X, Y, Z and lets ShowDXSnapFromVB6 project them.
			If frm.CurrentGraphics = 0 Then
				' An empty GlobalSnapType means no snap is stored, so nothing is drawn on either
				' path.
				If frm.GlobalSnapType <> "" Then
					xMdi.ShowSnapDotRefresh(ipw, frm.GlobalSnapXp, frm.GlobalSnapYp, 0, frm.GlobalSnapType)
				End If
			Else
				If frm.GlobalSnapType <> "" Then
					If Refresh = True Then Refresh = Refresh
					' The DX marker is drawn first, and the window is then re-rendered only when
					' the caller asked for Refresh.
					ShowDXSnapFromVB6(ipw, frm.GlobalSnapX, frm.GlobalSnapY, frm.GlobalSnapZ, frm.GlobalSnapType, Incolor, incolorText)
					If Refresh = True Then RefreshChildFormVB6(ipw)
				End If
			End If
		End Sub

		Public Overridable Sub SetSnapValuesFromVB6(ByVal ipw As Integer, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal xp As Double, ByVal yp As Double, ByVal inText As String)
			'This sub is important to be called everytime we leave snap mode.
			Try
				Dim frm As ChildForm = xMdi.GetChildForm(ipw)
				If frm Is Nothing Then Exit Sub
				' Both branches leave the text as it was, so an empty string is stored as empty.
				' ShowSnapPreviouslyDrawn treats that empty string as "no snap".
				If inText <> "" Then
					inText = inText
				Else
					inText = ""
				End If
				' The world point and the screen point are stored together, so that either
				' graphics path can redraw the same snap later.
				frm.GlobalSnapType = inText
				frm.GlobalSnapX = x
				frm.GlobalSnapY = y
				frm.GlobalSnapZ = z
				frm.GlobalSnapXp = xp
				frm.GlobalSnapYp = yp
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
			End Try
		End Sub

		Public Overridable Sub RefreshWithoutSelectionFromVB6(ByVal ipw As Integer)
			Try
				Dim frm As ChildForm = xMdi.GetChildForm(ipw)
				If frm Is Nothing Then Exit Sub
				' On GDI the drawing area is set to the background, the window image is rebuilt
				' from the dummy picture and then repainted. This drops any selection drawn on top
				' of it.
				If frm.CurrentGraphics = GraphicType.GDI Then
					cGdiPlus.SetCurrentDA(ipw, cSapDataStructures.ac.BackGround)
					cGdiPlus.CreateNewImageForModelWindowFromPicDummy(ipw, cSapDataStructures.ac.BackGround)
					cGdiPlus.RefreshModelWindowDrawArea(ipw)
				Else
					If Not frm.dx Is Nothing Then
						' A DX frame is rendered only when the device is not already inside a
						' scene, so this call never starts a nested render.
						If frm.dx.BeginSceneVar = False Then frm.dx.oneFrameRender()
					End If
				End If
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
			End Try
		End Sub

		Public Overridable Sub ShowDXSnapFromVB6(ByVal ipw As Integer, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal inText As String, ByVal inColor As Integer, ByVal incolorText As Integer, Optional ByVal IsScreen As Boolean = False)
			Try
				Dim frm As ChildForm = xMdi.GetChildForm(ipw)
				If frm IsNot Nothing AndAlso frm.dx IsNot Nothing Then
					Dim xa As Double, xb As Double, xc As Double, xd As Double
					Dim ya, yb, yc, yd As Double
					Dim ybx, ycx, ydx As Double
					Dim zx, zdx As Double
					Dim xp, yp As Double
					' With IsScreen True, x and y are already pixel coordinates. Otherwise the
					' world point is projected to the screen first.
					If IsScreen = True Then
						xa = x : ya = y : zx = z
					Else
						frm.dx.TransformRealToScreen(x, y, z, xa, ya, zx)
					End If
					' The four corners build a 10-pixel square centred on the projected point. For
					' example, a point at (100, 200) gives (95,195), (105,195), (105,205) and
					' (95,205). The centre (xa, ya) is passed as the text anchor.
					xb = xa - 5 : yb = ya - 5 : ybx = zx
					xc = xa + 5 : yc = ya - 5 : ycx = zx
					xd = xa + 5 : yd = ya + 5 : ydx = zx
					xp = xa - 5 : yp = ya + 5 : zdx = zx
					inColor = 255
					' The device is presented before ShowSnap draws the marker and text.
					frm.dx.PresentDevice()
					frm.dx.ShowSnap(xb, yb, xc, yc, xd, yd, xp, yp, xa, ya, inColor, incolorText, inText)
				End If
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
			End Try
		End Sub

		Public Overridable Function DXCameraDistance(ByVal ipw As Integer) As Double
			Try
				Dim frm As ChildForm = xMdi.GetChildForm(ipw)
				If frm IsNot Nothing AndAlso frm.dx IsNot Nothing Then
					' When the form or its DX view is missing, the function returns the Double
					' default of 0. It also returns 0 when CameraDistance throws.
					Return frm.dx.CameraDistance()
				End If
				Exit Function
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
			End Try
		End Function

		Public Overridable Sub AddOneDXSelectionLineFromVB6(ByVal ipw As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal inColor As Integer, ByVal InColor2 As Integer, Optional ByVal Line As Boolean = False)
			Try
				Dim frm As ChildForm = xMdi.GetChildForm(ipw)
				If frm IsNot Nothing AndAlso frm.dx IsNot Nothing Then
					' The selection line is only added to the DX view's list here. It appears once
					' the view renders again, for example through RefreshChildFormVB6 with
					' DXOneFrameRender.
					frm.dx.DXAddOneSelectionLine(x1, y1, z1, x2, y2, z2, inColor, InColor2, Line)
				End If
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
			End Try
		End Sub

		Public Overridable Sub AddOneDXSelectionPointFromVB6(ByVal ipw As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal inColor As Integer)
			Try
				Dim frm As ChildForm = xMdi.GetChildForm(ipw)
				If frm IsNot Nothing AndAlso frm.dx IsNot Nothing Then
					frm.dx.DXAddOneSelectionPoint(x1, y1, z1, inColor)
				End If
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
			End Try
		End Sub

		Public Overridable Sub InitializeDXSelectionFromVB6(ByVal ipw As Integer)
			Try
				Dim frm As ChildForm = xMdi.GetChildForm(ipw)
				If frm IsNot Nothing AndAlso frm.dx IsNot Nothing Then
					' This resets the DX selection lines, so call it before adding a new set with
					' AddOneDXSelectionLineFromVB6 or AddOneDXSelectionPointFromVB6.
					frm.dx.DXInitializeSelectionLines()
				End If
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
			End Try
		End Sub

		<DebuggerStepThrough()> _
		Public Overridable Sub DoSnapVB6(ByVal ipw As Integer, ByRef x As Double, ByRef y As Double, ByRef CX As Double, ByRef CY As Double, ByRef Cz As Double, ByRef SnapType As String)
			'This method is just a wrapper calling the appropriate method
			Try
				' x and y are passed in, and CX, CY, Cz and SnapType are ByRef, so results from
				' cSnap.DoSnap reach the VB6 caller through the same arguments.
				cSnap.DoSnap(ipw, x, y, CX, CY, Cz, SnapType)
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
			End Try
		End Sub

		Public Overridable Sub RefreshChildFormVB6(ByVal ipw As Integer, Optional ByVal DXOneFrameRender As Boolean = False)
			'This method is just a wrapper calling the appropriate method
			Try
				Dim frm As ChildForm = xMdi.GetChildForm(ipw)
				If frm IsNot Nothing Then
					' The flag picks the path, not the form's CurrentGraphics. With the flag True,
					' the DX view renders one frame with its render-time check turned off.
					' Otherwise the GDI draw area is repainted.
					If DXOneFrameRender = True Then
						frm.dx.CheckTimeWhileRendering = False
						frm.dx.oneFrameRender()
					Else
						cGdiPlus.RefreshModelWindowDrawArea(ipw)
					End If
				End If
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
			End Try
		End Sub

		Public Overridable Sub RefreshChildFormForSnapVB6(ByVal ipw As Integer)
			Try
				Dim frm As ChildForm = xMdi.GetChildForm(ipw)
				If frm Is Nothing Then Exit Sub
				' On GDI, the window image is rebuilt only when a snap is marked as shown, which
				' erases it. DX forms present the device whether or not ShowingSnap is set. Both
				' paths clear ShowingSnap.
				If frm.ShowingSnap = True AndAlso frm.CurrentGraphics = 0 Then
					If frm.CurrentGraphics = 0 Then
						cGdiPlus.CreateNewImageForModelWindowFromPicDummy(ipw, cSapDataStructures.ac.BackGround)
						frm.ShowingSnap = False
					End If
				ElseIf frm.CurrentGraphics = 1 Then
					frm.dx.PresentDevice()
					frm.ShowingSnap = False
				End If
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
			End Try
		End Sub

		Public Overridable Sub RefreshChildFormForDXSnapVB6(ByVal ipw As Integer)
			Try
				Dim frm As ChildForm = xMdi.GetChildForm(ipw)
				If frm IsNot Nothing AndAlso frm.dx IsNot Nothing Then
					' This clears the DX view's temporary lines and texts, which is where DX snap
					' markers and labels are drawn.
					frm.dx.DXInitializeTempLinesAndTexts()
				End If
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
			End Try
		End Sub

		<DebuggerStepThrough()> _
		Public Overridable Sub BlinkerPack(ByRef i As Integer, ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef x3 As Double, ByRef y3 As Double, ByRef x4 As Double, ByRef y4 As Double, ByRef Color As Integer, ByRef Itype As Integer)
			' Just a wrapper
			Try
				' The parameters are ByRef and are handed straight to xMdi.BlinkerPack, so any
				' changes it makes reach the VB6 caller.
				xMdi.BlinkerPack(i, x1, y1, x2, y2, x3, y3, x4, y4, Color, Itype)
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
			End Try
		End Sub

		<DebuggerStepThrough()> _
		Public Overridable Sub BlinkerPackLineArray(ByRef i As Integer, ByRef xx() As Double, ByRef yy() As Double, ByRef Color As Integer, Optional ByVal NoCommonPoints As Boolean = False)
			' Just a wrapper
			Try
				xMdi.BlinkerPackLineArray(i, xx, yy, Color, NoCommonPoints)
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
			End Try
		End Sub

		<DebuggerStepThrough()> _
		Public Overridable Sub BlinkerOff(Optional ByVal DonNotRefreshBuffer As Boolean = False)
			' Just a wrapper
			Try
				' The flag is passed on to xMdi.BlinkerOff and, by its name, controls whether the
				' buffer is left unrefreshed after the blinker stops.
				xMdi.BlinkerOff(DonNotRefreshBuffer)
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
			End Try
		End Sub

		Public Overridable Sub RearrangeChildFormsTags(ByRef NumberLoadedForms As Integer)
			Try
				' NumberLoadedForms is ByRef, so the count set by xMdi.RearrangeChildFormsTags is
				' returned to the caller.
				xMdi.RearrangeChildFormsTags(NumberLoadedForms)
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
			End Try
		End Sub

		Public Overridable Sub ModelDrawAreaPaintByForce(ByVal ipw As Integer, Optional ByVal DXOneFrameRender As Boolean = False)
			Try
				Dim frm As ChildForm = xMdi.GetChildForm(ipw)
				If frm Is Nothing Then Exit Sub
				frm.ModelDrawAreaPaintByForce(DXOneFrameRender)
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
			End Try
		End Sub


		Public Overridable Sub FocusChildForm(ByVal ipw As Integer)
		End Sub

		Public Overridable Sub SetUseExternalResourceFile(ByVal Value As Boolean)
			'For non DirectX version. Has to be used before xProgram is instantiated
			Try
				xGlobal.UseExternalResourceFile = Value
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
			End Try
		End Sub

		Public Overridable Function SAveImageToFile(ByVal ipw As Integer, ByVal ToolName As String, ByVal PictureType As String, ByVal BitMapFileName As String) As Boolean
			'Save Model window
			'Returns True If complete. Otherwise False
			Try

				' ToolName selects the capture source. A name that matches no case, or a window
				' case whose form is not found, writes no file and still returns True. Only an
				' exception returns False.
				Select Case ToolName
					Case "miBitmapEntireScreen"
						' The entire screen and the whole MDI window are captured without a child
						' form, so ipw is ignored for these two cases.
						Dim img As Image = cAnimate.GetScreenShot()
						cAnimate.SaveImageToFile(BitMapFileName, PictureType, img)
					Case "miBitmapSAP2000"
						Dim img As Image = cAnimate.GetMdiFormCapture()
						cAnimate.SaveImageToFile(BitMapFileName, PictureType, img)
					Case "miBitmapWindowWithTitle"
						Dim frm As ChildForm = xMdi.GetChildForm(ipw)
						If Not frm Is Nothing Then
							Dim img As Image = cAnimate.GetDecoratedFormImageWithTitle(frm)
							cAnimate.SaveImageToFile(BitMapFileName, PictureType, img)
						End If
					Case "miBitmapWindowWithoutTitle"
						Dim frm As ChildForm = xMdi.GetChildForm(ipw)
						If Not frm Is Nothing Then
							Dim img As Image = cAnimate.GetDecoratedFormImage(frm)
							cAnimate.SaveImageToFile(BitMapFileName, PictureType, img)
						End If
					Case "miBitmapUserRegion"
						Dim frm As ChildForm = xMdi.GetChildForm(ipw)
						If Not frm Is Nothing Then
							Dim img As Image = cAnimate.GetDecoratedFormImage(frm)
							cAnimate.SaveImageToFile(BitMapFileName, PictureType, img)
						End If
				End Select

				Return True
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
				Return False
			End Try
		End Function


		Public Overridable Sub InitializeStrings()
			Try
				xApplication.MDIMe.InitializeStrings()
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
			End Try
		End Sub

		<DebuggerStepThrough()> _
		Public Overridable Sub CloseMdiFormFromVB6()
			' Just a wrapper
			Try
				xApplication.MDIMe.Close()
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
			End Try
		End Sub

		<DebuggerStepThrough()> _
		Public Overridable Sub FindObjectAtClick(ByRef i As Integer, ByRef x As Double, ByRef y As Double, ByRef ObjectType As String)
			Try
				cSelect.FindObjectAtClick(i, x, y, ObjectType)
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
			End Try
		End Sub

		Public Overridable Function DXHitTest(ByVal ipw As Integer, ByVal x As Integer, ByVal y As Integer, ByRef TotalObjects As Integer, ByRef ObjectTypes As String(), ByRef ObjectNumber As Integer(), ByRef Distance As Double()) As Boolean
			Try
				Dim Result As Boolean
				Dim CurrentObject() As Integer
				Dim CurrentDistance() As Double

				Dim frm As ChildForm = xMdi.GetChildForm(ipw)
				If frm IsNot Nothing AndAlso frm.dx IsNot Nothing Then
					Result = True
				Else
					Result = False
				End If
				If Result = False Then
					TotalObjects = 0
					ReDim ObjectTypes(0)
					ReDim ObjectNumber(0)
					Return False
				End If
				Dim i, j, pos As Integer
				' Direct3D event handling is switched off for the hit test and switched back on at
				' every exit after this point, including the Catch.
				Microsoft.DirectX.Direct3D.Device.IsUsingEventHandlers = False
				If frm.dx.GraphicsObjects.PerformHitTest(x, y, CurrentObject, CurrentDistance, frm.dx.m_D3DDev) Then
					' CurrentObject is read from index 1, so UBound gives the hit count and index
					' 0 of every output array stays unused. For example, UBound 3 means hits 1 to
					' 3.
					TotalObjects = UBound(CurrentObject)
					ReDim ObjectTypes(TotalObjects)
					ReDim ObjectNumber(TotalObjects)
					ReDim Distance(TotalObjects)
					For i = 1 To TotalObjects
						' Model indices are zero-based, while the hit-test results are one-based,
						' so 1 is subtracted.
						ObjectTypes(i) = frm.dx.GraphicsObjects.Models(CurrentObject(i) - 1).Name
						Distance(i) = CurrentDistance(i)
						pos = 0
						' The model name is split at its first digit. For example, "Frame12" gives
						' pos 6, so ObjectNumber is 12 and ObjectTypes is "Frame". A name with no
						' digit keeps its full text and gets number 0.
						For j = 1 To Len(ObjectTypes(i))
							If IsNumeric(Mid(ObjectTypes(i), j, 1)) Then
								pos = j
								Exit For
							End If
						Next j
						If pos > 0 Then
							' With Option Strict Off, the tail string is converted to Integer
							' implicitly. A tail that is not numeric, such as "1B2", throws, and
							' the method returns False through the Catch.
							ObjectNumber(i) = Mid(ObjectTypes(i), pos, Len(ObjectTypes(i)) - pos + 1)
							ObjectTypes(i) = Mid(ObjectTypes(i), 1, pos - 1)
						Else
							ObjectNumber(i) = 0
						End If
					Next i
				Else
					TotalObjects = 0
					ReDim ObjectTypes(0)
					ReDim ObjectNumber(0)
					Microsoft.DirectX.Direct3D.Device.IsUsingEventHandlers = True
					Return False
				End If

				Microsoft.DirectX.Direct3D.Device.IsUsingEventHandlers = True

				Return True
			Catch ex As Exception
				Microsoft.DirectX.Direct3D.Device.IsUsingEventHandlers = True
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
				Return False
			End Try
		End Function

#End Region
		''' <summary>
		''' Each event of the wrapped form is routed to a handler in this proxy. The handlers below
		''' re-raise the event as a proxy event for the VB6 client.
		''' </summary>
		Protected Overrides Sub HookCustomEvents()


			AddHandler CType(FormInstance, DorveVo.MainForm).MainMenuClicked, AddressOf castFormInstance_MainMenuClicked
			AddHandler CType(FormInstance, DorveVo.MainForm).StatusBarAction, AddressOf castFromInstance_StatusBarAction


			AddHandler CType(FormInstance, DorveVo.MainForm).ChildFormMouseDown, AddressOf castFromInstance_ChildFormMouseDown
			AddHandler CType(FormInstance, DorveVo.MainForm).ChildFormMouseMove, AddressOf castFromInstance_ChildFormMouseMove
			AddHandler CType(FormInstance, DorveVo.MainForm).ChildFormMouseUp, AddressOf castFromInstance_ChildFormMouseUp

			AddHandler CType(FormInstance, DorveVo.MainForm).ChildFormMouseDblClick, AddressOf castFromInstance_ChildFormMouseDblClick
			AddHandler CType(FormInstance, DorveVo.MainForm).MdiFormDisposed, AddressOf castFromInstance_MdiFormDisposed
			AddHandler CType(FormInstance, DorveVo.MainForm).MdiFormClosing, AddressOf castFromInstance_MdiFormClosing
			AddHandler CType(FormInstance, DorveVo.MainForm).ChildFormClicked, AddressOf castFormInstance_ChildFormClicked

			AddHandler CType(FormInstance, DorveVo.MainForm).ChildFormClosed, AddressOf castFromInstance_ChildFormClosed

			'Shortcut Keys
			AddHandler CType(FormInstance, DorveVo.MainForm).ChildFormMouseWheel, AddressOf CastFormInstance_ChildFormMouseWheel
			AddHandler CType(FormInstance, DorveVo.MainForm).ChildFormKeyDown, AddressOf CastFormInstance_ChildFormKeyDown
			AddHandler CType(FormInstance, DorveVo.MainForm).ChildFormKeyUp, AddressOf CastFormInstance_ChildFormKeyUp
			AddHandler CType(FormInstance, DorveVo.MainForm).ChildFormKeyPress, AddressOf CastFormInstance_ChildFormKeyPress

			'Refreshing the min/max Tcl values
			AddHandler CType(FormInstance, DorveVo.MainForm).CboUnitsSelectedIndexChanged, AddressOf castFromInstance_CboUnitsSelectedIndexChanged
			AddHandler CType(FormInstance, DorveVo.MainForm).CboCSysSelectedIndexChanged, AddressOf castFromInstance_CboCsysSelectedIndexChanged


			'Animation tool bar buttons
			AddHandler CType(FormInstance, DorveVo.MainForm).cmdAnimationClicked, AddressOf castFormInstance_cmdAnimationClicked
			AddHandler CType(FormInstance, DorveVo.MainForm).cmdVectorUpClicked, AddressOf castFormInstance_cmdVectorUpClicked
			AddHandler CType(FormInstance, DorveVo.MainForm).cmdVectorDownClicked, AddressOf castFormInstance_cmdVectorDownClicked
			AddHandler CType(FormInstance, DorveVo.MainForm).cmdRunCancelClicked, AddressOf castFormInstance_cmdRunCancelClicked

		End Sub

		Private Sub castFormInstance_ChildFormClicked(ByVal ipw As Integer)
			Try
				' The ipw raised to the client is the child form's index, the same index that the
				' methods above take.
				RaiseEvent ChildFormClicked(ipw)
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
			End Try
		End Sub

		Private Sub castFormInstance_MainMenuClicked(ByVal MenuName As String)
			Try
				' Any exception from a client handler is ignored without a message, even outside
				' release builds.
				RaiseEvent MainMenuClicked(MenuName)
			Catch ex As Exception
				'it doesn't matter if one of the above isn't loaded
			End Try
		End Sub

		Private Sub castFromInstance_StatusBarAction(ByVal Action As String, ByVal Value1 As Integer)
			Try
				RaiseEvent StatusBarAction(Action, Value1)
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
				'it doesn't matter if one of the above isn't loaded
			End Try
		End Sub


		Private Sub castFromInstance_MdiFormDisposed()
			' No Try block here, so an exception from a client handler propagates back to the form
			' that raised the event.
			RaiseEvent MdiFormDisposed()
		End Sub
		Private Sub castFromInstance_MdiFormClosing(ByRef Cancel As Boolean)
			Try
				' Cancel is ByRef, so a client handler can set it to True. The value then flows
				' back to the form's closing event.
				RaiseEvent MdiFormClosing(Cancel)
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
			End Try
		End Sub

		Private Sub castFromInstance_ChildFormMouseDown(ByVal ipw As Integer, ByVal Button As Integer, ByVal Shift As Integer, ByVal Xsingle As Single, ByVal ysingle As Single)
			Try
				' The mouse arguments are passed on unchanged: the button and shift as integers,
				' and the position as single-precision coordinates.
				RaiseEvent ChildFormMouseDown(ipw, Button, Shift, Xsingle, ysingle)
			Catch ex As Exception
				If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
			End Try
		End Sub


	End Class

End Namespace
