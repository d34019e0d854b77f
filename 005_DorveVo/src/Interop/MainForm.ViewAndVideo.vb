' Exposes the view and video operations of the MDI child windows through an interop proxy. Each
' method takes a window number, looks up the matching ChildForm with xMdi.GetChildForm, and
' forwards the call to that form's DirectX view (dx), to cGdiPlus, or to an AVI writer kept on the
' form. View calls act only when the form's CurrentGraphics is 1 and dx exists; otherwise they
' quietly do nothing. Pan and rotation are called over and over during a drag and are then
' finished by their End method, which rebuilds the sorted list and stores the display limits.
' Recording goes AVIStart, then any number of AVIAddFrame calls, then AVIClose, and most methods
' catch every exception and show it through PgmMsgBox only when ProgramForRelease is false.
Imports Microsoft.VisualBasic.CompilerServices
Imports System.Runtime.InteropServices
Imports Microsoft.InteropFormTools.InteropFormProxyBase
Imports DorveVo.AVIWriter

Namespace Interop
Partial Public Class MainForm
	Inherits Microsoft.InteropFormTools.InteropFormProxyBase

#Region " Events "

#End Region

	''' <summary>
	''' Creates the wrapped main form and registers it with the proxy base so the interop layer can
	''' reach it; registration relies on FormInstance being assigned first.
	''' </summary>
	Public Sub New()
		FormInstance = New Global.DorveVo.MainForm()
		RegisterFormInstance()
	End Sub

	''' <summary>
	''' Stores a zoom rectangle and colour on the view and flags it for drawing; the Double
	''' coordinates are narrowed to Single by CSng. The box stays flagged until DXHideZoomWindow
	''' clears it.
	''' </summary>
	Public Overridable Sub DXShowZoomWindow(ByVal ipw As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal clr As Integer)

		Try
			Dim form As ChildForm = xMdi.GetChildForm(ipw)
			If (form Is Nothing) Then
				Return
			End If


			form.dx.DrawWindowBox = True
			If ((form.CurrentGraphics = &H1L) AndAlso (Not form.dx Is Nothing)) Then
				form.dx.WindowX1 = CSng(x1)
				form.dx.WindowX2 = CSng(x2)
				form.dx.WindowY1 = CSng(y1)
				form.dx.WindowY2 = CSng(y2)
				form.dx.WindowClr = clr
			End If
		Catch exception As System.Exception
			If (Not xApplication.ProgramForRelease) Then
				Call xGlobal.PgmMsgBox(exception)
			End If
		End Try
	End Sub

	''' <summary>
	''' Turns off the zoom box that DXShowZoomWindow switched on; the stored rectangle values stay
	''' on dx.
	''' </summary>
	Public Overridable Sub DXHideZoomWindow(ByVal ipw As Integer)

		Try
			Dim form As ChildForm = xMdi.GetChildForm(ipw)
			If (form Is Nothing) Then
				Return
			End If

			If ((form.CurrentGraphics = &H1L) AndAlso (Not form.dx Is Nothing)) Then
				form.dx.DrawWindowBox = False
			End If
		Catch exception As System.Exception
			If (Not xApplication.ProgramForRelease) Then
				Call xGlobal.PgmMsgBox(exception)
			End If
		End Try
	End Sub

	Public Overridable Sub DXZoomAll(ByVal ipw As Integer)
		Dim form As ChildForm
		Dim exception As System.Exception

		Try
			form = xMdi.GetChildForm(ipw)
			If (form Is Nothing) Then
				Return
			End If


			' Fits the whole model into view, then rebuilds the sorted list and saves the new
			' limits, the same two follow-up steps that the pan end and zoom-previous paths take
			' after changing the view.
			If ((form.CurrentGraphics = &H1L AndAlso form.dx IsNot Nothing)) Then
				Dim ModelHasPoints As Boolean = True
				form.dx.PerformFullView(ModelHasPoints, True)
				form.dx.PrepareSortedList(False, True)
				form.dx.DXStoreDisplayLimits()
			End If
		Catch exception1 As System.Exception
			exception = exception1
			If (Not xApplication.ProgramForRelease) Then
				Call xGlobal.PgmMsgBox(exception)
			End If
		End Try
	End Sub

	Public Overridable Sub DXZoomPrevious(ByVal ipw As Integer)

		Try
			Dim form As ChildForm = xMdi.GetChildForm(ipw)
			If (form Is Nothing) Then
				Return
			End If


			If (form.CurrentGraphics = &H1L AndAlso form.dx IsNot Nothing) Then
				' Orthoview 0 steps back through the orthographic zoom history, and any other
				' value steps back through the 3D history.
				If form.wsVB6.Display.Orthoview = 0 Then
					form.dx.PerformZoomPreviousOrtho()
				Else
					form.dx.PerformZoomPrevious3D()
				End If
				form.dx.PrepareSortedList(False, True)
				form.dx.DXStoreDisplayLimits()
			End If
		Catch exception As System.Exception
			If (Not xApplication.ProgramForRelease) Then
				Call xGlobal.PgmMsgBox(exception)
			End If
		End Try
	End Sub

	''' <summary>
	''' Returns the symbol size dx proposes for the current view, or 0 when the window is missing,
	''' is not in DirectX mode, or the lookup throws, since the function then ends without assigning
	''' a result.
	''' </summary>
	Public Overridable Function DXSuitableDimForSymbols(ByVal ipw As Integer) As Double
		Dim suitableDimForSymbols As Double = 0

		Try
			Dim form As ChildForm = xMdi.GetChildForm(ipw)
			If (form Is Nothing) Then
				Exit Function
			End If


			If ((form.CurrentGraphics = &H1L) AndAlso (Not form.dx Is Nothing)) Then
				suitableDimForSymbols = form.dx.SuitableDimForSymbols
			End If
			Return suitableDimForSymbols
		Catch ex As System.Exception
			If (Not xApplication.ProgramForRelease) Then
				Call xGlobal.PgmMsgBox(ex)
			End If
		End Try

	End Function

	''' <summary>
	''' Called repeatedly while the mouse drags: Ex and Ey are the current pixel position and
	''' MouseDownX and MouseDownY are the drag origin. CheckTimeWhileRendering is set on every call
	''' before panning, and the two trailing zeros are passed through unchanged.
	''' </summary>
	Public Overridable Sub DxPerformPan(ByVal ipw As Int32, ByVal Ex As Int32, ByVal Ey As Int32, ByVal MouseDownX As Double, ByVal MouseDownY As Double)

		Try
			Dim form As ChildForm = xMdi.GetChildForm(ipw)
			If (form Is Nothing) Then
				Return
			End If


			If ((form.CurrentGraphics = &H1L) AndAlso (Not form.dx Is Nothing)) Then
				form.dx.CheckTimeWhileRendering = True
				form.dx.PerformPan(form.picDX, Ex, Ey, MouseDownX, MouseDownY, 0, 0)
			End If
		Catch exception As System.Exception
			If (Not xApplication.ProgramForRelease) Then
				Call xGlobal.PgmMsgBox(exception)
			End If
		End Try
	End Sub

	''' <summary>
	''' Finishes a drag driven by DxPerformPan; the sorted list and display limits are refreshed
	''' only here, not on each intermediate pan step.
	''' </summary>
	Public Overridable Sub DXPerformPanEnd(ByVal ipw As Integer)

		Try
			Dim form As ChildForm = xMdi.GetChildForm(ipw)
			If (form Is Nothing) Then
				Return
			End If


			If ((form.CurrentGraphics = &H1L) AndAlso (Not form.dx Is Nothing)) Then
				form.dx.PerformPanEnd(form.picDX)
				form.dx.PrepareSortedList(False, True)
				form.dx.DXStoreDisplayLimits()
			End If
		Catch exception As System.Exception
			If (Not xApplication.ProgramForRelease) Then
				Call xGlobal.PgmMsgBox(exception)
			End If
		End Try
	End Sub

	''' <summary>
	''' Rotates about the centre of picDX: for an 800 by 600 picture the pivot passed is 400, 300,
	''' rounded by CInt when a size is odd.
	''' </summary>
	Public Overridable Sub DxPerformDynamicRotationAtSpecificScreenPoint(ByVal ipw As Int32, ByVal Ex As Int32, ByVal Ey As Int32, ByVal MouseDownX As Double, ByVal MouseDownY As Double)

		Try
			Dim form As ChildForm = xMdi.GetChildForm(ipw)
			If (form Is Nothing) Then
				Return
			End If


			If ((form.CurrentGraphics = &H1L) AndAlso (Not form.dx Is Nothing)) Then
				form.dx.CheckTimeWhileRendering = True
				form.dx.DynamicRotationAtSpecificScreenPoint(form.picDX, Ex, Ey, MouseDownX, MouseDownY, CInt((form.picDX.Width / 2)), CInt((form.picDX.Height / 2)))
			End If
		Catch exception As System.Exception
			If (Not xApplication.ProgramForRelease) Then
				Call xGlobal.PgmMsgBox(exception)
			End If
		End Try
	End Sub

	''' <summary>
	''' Ends a rotation drag; unlike the pan and zoom endings, it passes True as the first argument
	''' to PrepareSortedList.
	''' </summary>
	Public Overridable Sub DXPerformDynamicRotationAtSpecificScreenPointEnd(ByVal ipw As Integer)

		Try
			Dim form As ChildForm = xMdi.GetChildForm(ipw)
			If (form Is Nothing) Then
				Return
			End If


			form.dx.PrepareSortedList(True, True)
			form.dx.DXStoreDisplayLimits()
		Catch exception As System.Exception
			If (Not xApplication.ProgramForRelease) Then
				Call xGlobal.PgmMsgBox(exception)
			End If
		End Try
	End Sub

	''' <summary>
	''' Stores invalue as the form's font dimension. Returns 0 on success and 1 when the window is
	''' missing or the assignment throws.
	''' </summary>
	Public Overridable Function PerFontDim(ByVal ipw As Int32, ByVal invalue As Double) As Double

		Try
			Dim form As ChildForm = xMdi.GetChildForm(ipw)
			If (form Is Nothing) Then
				Return 1
			End If


			form.PerFontDim = invalue
		Catch exception As System.Exception
			If (Not xApplication.ProgramForRelease) Then
				Call xGlobal.PgmMsgBox(exception)
			End If
			Return 1
		End Try
		Return 0

	End Function

	''' <summary>
	''' Delegates to the MDI parent, which fills the pane and tab numbers through the ByRef
	''' arguments; returns False on any exception.
	''' </summary>
	Public Overridable Function GetChildFormPanelNumberAndTabNumber(ByVal ipw As Integer, ByRef OutPaneNumber As Integer, ByRef outTabNumber As Integer) As Boolean
		Dim childFormPanelNumberAndTabNumber As Boolean
		Try
			childFormPanelNumberAndTabNumber = xApplication.MDIMe.GetChildFormPanelNumberAndTabNumber(ipw, OutPaneNumber, outTabNumber)
		Catch exception As System.Exception
			If (Not xApplication.ProgramForRelease) Then
				Call xGlobal.PgmMsgBox(exception)
			End If
			Return False
		End Try
		Return childFormPanelNumberAndTabNumber
	End Function

	''' <summary>
	''' Enables or disables the DirectX view. Returns True whenever the form exists and no exception
	''' occurs, including when there is no dx to change.
	''' </summary>
	Public Overridable Function DXChildWindowStatus(ByVal ipw As Int32, ByVal Status As Boolean) As Boolean

		Try
			Dim form As ChildForm = xMdi.GetChildForm(ipw)
			If (form Is Nothing) Then
				Return False
			End If


			If (Not form.dx Is Nothing) Then
				form.dx.Enabled = Status
			End If
		Catch exception As System.Exception
			If (Not xApplication.ProgramForRelease) Then
				Call xGlobal.PgmMsgBox(exception)
			End If
			Return False
		End Try
		Return True
	End Function

	''' <summary>
	''' Keeps the callback object globally on xApplication; a later call replaces the earlier one.
	''' </summary>
	Public Overridable Sub SetCallBackObject(ByVal InObj As IComCallBack)
		xApplication.CallBackObject = InObj
	End Sub

	Public Overridable Sub SetCallBackObjectRibbon(ByVal InObj As IComCallBackRibbon)
		xApplication.CallBackObjectRibbon = InObj
	End Sub


	''' <summary>
	''' Draws centred text with GDI+. The font is built from b1 and Asize only while cGdiPlus.myFont
	''' is Nothing, so later calls reuse the first font and b1 has no effect; Asize is still passed
	''' on to the drawing call.
	''' </summary>
	<DebuggerStepThrough()>
	Public Overridable Sub PlusTextCenterGeneral(ByVal ipw As Integer, ByVal x1 As Single, ByVal y1 As Single, ByVal rot As Single, ByVal a As Integer, ByVal r As Integer, ByVal g As Integer, ByVal b As Integer, ByVal a1 As String, ByVal b1 As String, ByVal Asize As Single)
		Try
			If cGdiPlus.myFont Is Nothing Then cGdiPlus.PrepareFont(b1, Asize)
			cGdiPlus.PlusTextCenterGeneralDirect(ipw, x1, y1, rot, a, r, g, b, a1, cGdiPlus.myFont, Asize)

		Catch ex As System.Exception
			If (Not xApplication.ProgramForRelease) Then
				Call xGlobal.PgmMsgBox(ex)
			End If
		End Try

	End Sub
	''' <summary>
	''' Same font rule as PlusTextCenterGeneral, drawing through PlusTextGeneralDirect.
	''' </summary>
	<DebuggerStepThrough()>
	Public Overridable Sub PlusTextGeneral(ByVal ipw As Integer, ByVal x1 As Single, ByVal y1 As Single, ByVal rot As Single, ByVal a As Integer, ByVal r As Integer, ByVal g As Integer, ByVal b As Integer, ByVal a1 As String, ByVal b1 As String, ByVal Asize As Single)

		Try

			If cGdiPlus.myFont Is Nothing Then cGdiPlus.PrepareFont(b1, Asize)
			cGdiPlus.PlusTextGeneralDirect(ipw, x1, y1, rot, a, r, g, b, a1, cGdiPlus.myFont, Asize)

		Catch ex As System.Exception
			If (Not xApplication.ProgramForRelease) Then
				Call xGlobal.PgmMsgBox(ex)
			End If
		End Try

	End Sub
	''' <summary>
	''' Same font rule as PlusTextCenterGeneral, drawing right-aligned text through
	''' PlusTextRightGeneralDirect.
	''' </summary>
	<DebuggerStepThrough()>
	Public Overridable Sub PlusTextRightGeneral(ByVal ipw As Integer, ByVal x1 As Single, ByVal y1 As Single, ByVal rot As Single, ByVal a As Integer, ByVal r As Integer, ByVal g As Integer, ByVal b As Integer, ByVal a1 As String, ByVal b1 As String, ByVal Asize As Single)
		Try


			If cGdiPlus.myFont Is Nothing Then cGdiPlus.PrepareFont(b1, Asize)
			cGdiPlus.PlusTextRightGeneralDirect(ipw, x1, y1, rot, a, r, g, b, a1, cGdiPlus.myFont, Asize)

		Catch ex As System.Exception
			If (Not xApplication.ProgramForRelease) Then
				Call xGlobal.PgmMsgBox(ex)
			End If
		End Try
	End Sub
	''' <summary>
	''' Draws a full circle as an arc from 0 to 360 degrees, passing color and Tfactor with fixed
	''' values for the remaining DrawCircleX arguments.
	''' </summary>
	<DebuggerStepThrough()>
	Public Overridable Sub PlusDrawSolidCircle(ByVal ipw As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal radius As Double, ByVal color As Integer, ByVal Tfactor As Integer)

		Try
			cGdiPlus.DrawCircleX(ipw, x1, y1, radius, 0, 360, color, Tfactor, 0, 1, False, 0)
		Catch ex As System.Exception
			If (Not xApplication.ProgramForRelease) Then
				Call xGlobal.PgmMsgBox(ex)
			End If
		End Try
	End Sub
	''' <summary>
	''' Delegates to xMdi; AllowEvents is the matching call that turns events back on.
	''' </summary>
	<DebuggerStepThrough()>
	Public Overridable Sub ShutoffEvents()
		Try
			xMdi.ShutoffEvents()

		Catch ex As System.Exception
			If (Not xApplication.ProgramForRelease) Then
				Call xGlobal.PgmMsgBox(ex)
			End If
		End Try
	End Sub
	<DebuggerStepThrough()>
	Public Overridable Sub AllowEvents()
		Try
			xMdi.AllowEvents()
		Catch ex As System.Exception
			If (Not xApplication.ProgramForRelease) Then
				Call xGlobal.PgmMsgBox(ex)
			End If
		End Try
	End Sub

	''' <summary>
	''' Copies the legend into the child form, then builds it either on the DirectX overlay or
	''' through cGdiPlus. The arrays are used from index 1 to NumColors, and when PrintText is
	''' False, Text(0) carries a power-of-ten exponent as text.
	''' </summary>
	Public Overridable Sub DALegend(ByVal ipw As Integer, ByRef NumColors As Integer, ByRef Colors() As Integer, ByRef Values() As Double, ByVal fmt As String, ByRef Text() As String, ByRef PrintText As Boolean, ByVal TFactor As Integer, ByVal textColor As Integer)
		Try
			Dim form As ChildForm = xMdi.GetChildForm(ipw)
			Dim DXLegend As Boolean = True

			Dim i As Integer
			Dim boxwidth As Double
			Dim boxHeight As Double
			Dim boxX As Integer
			Dim boxY As Integer
			If (form Is Nothing) Then
				Return
			End If

			'store it in window X
			With form
				' ReDim to NumColors gives NumColors + 1 slots, so indices 1 to NumColors line up
				' with the caller's arrays and slot 0 is left unfilled.
				.NumColors = NumColors
				ReDim .Colors(NumColors)
				ReDim .Values(NumColors)
				ReDim .Texts(NumColors)
				For i = 1 To NumColors
					.Colors(i) = Colors(i)
					.Values(i) = Values(i)
					.Texts(i) = Text(i)
				Next

				.fmt = fmt
				.PrintText = PrintText
				.TFactor = TFactor
			End With

			If form.CurrentGraphics = &H1L Then
				If Not form.dx Is Nothing Then
					With form.dx
						' The legend is reset with NumColors before the zero check, so a call with
						' no colours clears any legend already on the overlay.
						.DXLegend.initialize(NumColors)
						If NumColors = 0 Then Return

						If DXLegend = Not True Then

							boxwidth = form.picDX.Width / NumColors
							boxHeight = form.picDX.Height / 30
							boxX = 0
							boxY = form.picDX.Height - 1.5 * boxHeight
							For i = 1 To NumColors
								.DXLegend.AddOneBox(boxX, boxY, boxX + boxwidth, boxY, boxX + boxwidth, boxY + boxHeight, boxX, boxY + boxHeight, Colors(i), TFactor)
								boxX = boxX + boxwidth
								If PrintText = False Then
									If i > 1 Then
										.DXLegend.AddOneText(i, Text(i), boxX - boxwidth, boxY + 0.5 * boxHeight, textColor, 255)
									End If
								Else
									.DXLegend.AddOneText(i, Text(i), boxX, boxY + 0.5 * boxHeight, textColor, 255)
								End If
							Next


							If PrintText = False Then
								Dim dummy As String
								Dim zeron As Integer
								dummy = ""
								zeron = CInt(Text(0))
								If zeron <> 0 Then
									'have some sort of exponent R Text(0)) is the exponent
									If zeron > 0 Then dummy = "E+" & Format(zeron, "")
									If zeron < 0 Then dummy = "E" & Format(zeron, "")
									.DXLegend.AddOneText(i, dummy, boxX, boxY + boxHeight / 4, textColor, 255)
								End If
							End If

						Else
							' Vertical column 20 pixels wide, ending 10 pixels from the right edge
							' and covering the middle 70 percent of the height. For a 500 pixel
							' high picture with 5 colours, each box is 70 high, starting at 75 and
							' ending at 425.
							boxwidth = 20
							boxHeight = form.picDX.Height * 0.7 / NumColors
							boxX = form.picDX.Width - 10 - boxwidth
							boxY = 0.15 * form.picDX.Height
							If PrintText = False Then
								Dim dummy As String
								Dim zeron As Integer
								dummy = ""
								' Exponent example: "3" gives "E+3", "-2" gives "E-2", and 0 adds
								' no label; text that is not numeric makes CInt throw into the
								' catch. The label sits 7 pixels above the column, and its index
								' is i as left by the copy loop, NumColors + 1.
								zeron = CInt(Text(0))
								If zeron <> 0 Then
									'have some sort of exponent R Text(0)) is the exponent
									If zeron >= 0 Then dummy = "E+" & Format(zeron, "")
									If zeron < 0 Then dummy = "E" & Format(zeron, "")
									.DXLegend.AddOneText(i, dummy, boxX + boxwidth, boxY - 7, textColor, 255)
								End If
							End If
							' Boxes are placed top to bottom in reverse order, so with 5 colours
							' the top box uses Colors(5) and the bottom box uses Colors(1).
							For i = 1 To NumColors
								.DXLegend.AddOneBox(boxX, boxY, boxX + boxwidth, boxY, boxX + boxwidth, boxY + boxHeight, boxX, boxY + boxHeight, Colors(NumColors - i + 1), TFactor)
								' Each label sits at the lower edge of its box, on the boundary
								' with the next box. When PrintText is False, the last box gets no
								' label, so Text(1) is not shown.
								If PrintText = False Then
									If i < NumColors Then
										.DXLegend.AddOneText(i, Text(NumColors - i + 1), boxX, boxY + boxHeight, textColor, 255)
									End If
								Else
									.DXLegend.AddOneText(i, Text(NumColors - i + 1), boxX, boxY + boxHeight, textColor, 255)
								End If
								boxY = boxY + boxHeight
							Next
						End If
					End With
				End If
			Else
				' In GDI+ mode the whole legend is handed to cGdiPlus together with the DXLegend
				' flag and the text colour.
				If NumColors = 0 Then Return
				'I don't like this--no easy way to make fonts bidirectional
				cGdiPlus.DALegend(ipw, NumColors, Colors, Values, fmt, Text, PrintText, TFactor, DXLegend, textColor)
			End If
		Catch ex As System.Exception
			If (Not xApplication.ProgramForRelease) Then
				Call xGlobal.PgmMsgBox(ex)
			End If

		End Try
	End Sub

	''' <summary>
	''' Opens the AVI file, then redraws the first frame into a new 32-bit ARGB bitmap of the same
	''' size; that copy, not the file image, creates the video stream at FrameRate. AVIAddFrame then
	''' appends frames and AVIClose finishes the file.
	''' </summary>
	Public Overridable Function AVIStart(ByVal ipw As Integer, ByVal inFileName As String, ByVal FirstFrameName As String, ByVal FrameRate As Double) As Boolean
		Dim Form As ChildForm = Nothing
		Try
			Form = xMdi.GetChildForm(ipw)
			If (Form Is Nothing) Then
				Return False
			End If
			Form.Avi = New AVIWriter.AviManager(inFileName, False)
			Dim bm As Bitmap = System.Drawing.Image.FromFile(FirstFrameName)
			Dim bm2 As New Bitmap(bm.Width, bm.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
			Dim g As Graphics = Graphics.FromImage(bm2)
			g.DrawImage(bm, New PointF(0, 0)) ' draw to it
			Form.AviStream = Form.Avi.AddVideoStream(True, FrameRate, bm2)
			bm.Dispose()
			Return True
		Catch ex As System.Exception
			If (Not xApplication.ProgramForRelease) Then
				Call xGlobal.PgmMsgBox(ex)
			End If
			' On failure, the partly opened writer is closed and both references are cleared, the
			' function returns False, and later AVIAddFrame calls fail until AVIStart succeeds
			' again.
			If Form IsNot Nothing Then
				If Form.Avi IsNot Nothing Then Form.Avi.Close()
				Form.AviStream = Nothing
				Form.Avi = Nothing
			End If
		End Try
	End Function

	Public Overridable Function ConvertBMP24BitT032Bit(ByVal FrameName As String) As Object
		Dim bm As Bitmap = System.Drawing.Image.FromFile(FrameName)
		Dim bm2 As New Bitmap(bm.Width, bm.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
		System.Drawing.Image.FromFile(FrameName)
		bm2.Save(FrameName)
	End Function

	''' <summary>
	''' Each frame goes through the same 32-bit ARGB redraw as the first frame in AVIStart and is
	''' appended to the stream that AVIStart stored on this window.
	''' </summary>
	Public Overridable Function AVIAddFrame(ByVal ipw As Integer, ByVal FrameName As String) As Boolean
		Dim Form As ChildForm = Nothing
		Try
			Form = xMdi.GetChildForm(ipw)
			If (Form Is Nothing) Then
				Return False
			End If

			Dim bm As Bitmap = System.Drawing.Image.FromFile(FrameName)
			Dim bm2 As New Bitmap(bm.Width, bm.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
			Dim g As Graphics = Graphics.FromImage(bm2)
			g.DrawImage(bm, New PointF(0, 0)) ' draw to it
			Form.AviStream.AddFrame(bm2)
			bm.Dispose()
			Return True
		Catch ex As System.Exception
			If (Not xApplication.ProgramForRelease) Then
				Call xGlobal.PgmMsgBox(ex)
			End If
			' Same cleanup as AVIStart: the recording is abandoned and the function returns False.
			If Form IsNot Nothing Then
				If Form.Avi IsNot Nothing Then Form.Avi.Close()
				Form.AviStream = Nothing
				Form.Avi = Nothing
			End If
		End Try
	End Function

	''' <summary>
	''' Closes the file and clears both references; returns False if the window is missing or
	''' closing throws.
	''' </summary>
	Public Overridable Function AVIClose(ByVal ipw As Integer) As Boolean
		Dim Form As ChildForm = Nothing
		Try


			Form = xMdi.GetChildForm(ipw)
			If (Form Is Nothing) Then
				Return False
			End If
			Form.Avi.Close()
			Form.AviStream = Nothing
			Form.Avi = Nothing
			Return True
		Catch ex As System.Exception
			If (Not xApplication.ProgramForRelease) Then
				Call xGlobal.PgmMsgBox(ex)
			End If
			Form.AviStream = Nothing
			Form.Avi = Nothing

		End Try
	End Function

	''' <summary>
	''' Hands the screen width and height to the ribbon's FillLogicalToPhysicalMult; both arguments
	''' are ByRef, so any change made there reaches the caller.
	''' </summary>
	Public Overridable Function SetRibbonLogicalToPhysicalParameters(ByRef screenwidth As Single, ByRef screenheight As Single) As Boolean
		xApplication.MDIMe.Ribbon1.FillLogicalToPhysicalMult(screenwidth, screenheight)
	End Function

End Class
End Namespace
