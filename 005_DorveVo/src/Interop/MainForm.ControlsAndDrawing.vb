' Each member forwards to the DorveVo.MainForm behind FormInstance, or to the shared helpers
' cGdiPlus, cAnimate and xMdi, with a window index ipw resolved to a ChildForm through
' xMdi.GetChildForm. Most members catch every exception and show it through PgmMsgBox only when
' xApplication.ProgramForRelease is False; otherwise the error is dropped and a default result
' comes back. A redraw from the FromVB6 entry points runs DrawingStartFromVB6, then any of the
' Draw calls, then DrawingEndFromVB6. The start and end calls raise and clear the child form's
' UpdatingWindow flag around the GDI+ session. Selection highlighting is bracketed the same way by
' ShowingSelectionStartFromVB6 and ShowingSelectionEndFromVB6.
Option Strict Off
Option Explicit On
Imports Microsoft.DirectX.Direct3D
Imports Microsoft.VisualBasic
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Environment
Imports System.IO
Imports ZENLELIXForm
Imports ZENLELIXForm.xGlobal
Imports ZENLELIXForm.AppProgramName
Imports ZENLELIXForm.xApplication
Imports ZENLELIXForm.xMdi
Imports ZENLELIXForm.xForm
Imports ZENLELIXForm.xMenu
Imports ZENLELIXForm.OtherEnums
Imports ZENLELIXForm.OutTypeEnum
Imports ZENLELIXForm.cDirect3D
Imports ZENLELIXForm.DB32TypeEnum
Imports ZENLELIXForm.SDV
Imports READ.READHelper
Imports ZENLELIXForm.cFrame.SRingEnum

Namespace Interop
Partial Public Class MainForm
	Inherits Microsoft.InteropFormTools.InteropFormProxyBase

	''' <summary>
	''' Reads or sets the wrapped form's Left. If the cast or access fails, the getter returns 0 and
	''' the setter leaves the form unchanged.
	''' </summary>
	Public Overridable Property Left() As Integer
		Get
			Try
				Return CType(FormInstance, DorveVo.MainForm).Left
			Catch ex As Exception
				If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
				Return 0
			End Try
		End Get
		Set(ByVal Value As Integer)
			Try
				CType(FormInstance, DorveVo.MainForm).Left = Value
			Catch ex As Exception
				If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
			End Try
		End Set
	End Property
	''' <summary>
	''' Same wrapper pattern as Left. The getter returns False when the wrapped form cannot be
	''' reached.
	''' </summary>
	Public Overridable Property ShowInTaskbar() As Boolean
		Get
			Try
				Return CType(FormInstance, DorveVo.MainForm).ShowInTaskbar
			Catch ex As Exception
				If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
				Return False
			End Try
		End Get
		Set(ByVal Value As Boolean)
			Try
				CType(FormInstance, DorveVo.MainForm).ShowInTaskbar = Value
			Catch ex As Exception
				If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
			End Try
		End Set
	End Property
	''' <summary>
	''' Hands out the wrapped form's status panel. When the cast throws, the Function reaches its
	''' end without a Return and so yields Nothing, so callers must allow for a null result. The
	''' control accessors below follow the same pattern.
	''' </summary>
	<System.Diagnostics.DebuggerStepThrough()> _
	Public Overridable Function panStatus() As Panel
		Try
			Return CType(FormInstance, DorveVo.MainForm).panStatus
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Function
	<System.Diagnostics.DebuggerStepThrough()> _
	Public Overridable Function lblStatus() As Label
		Try
			Return CType(FormInstance, DorveVo.MainForm).lblStatus
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Function
	<System.Diagnostics.DebuggerStepThrough()> _
	Public Overridable Function hsbSpeed() As HScrollBar
		Try
			Return CType(FormInstance, DorveVo.MainForm).hsbSpeed
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Function
	<System.Diagnostics.DebuggerStepThrough()> _
	Public Overridable Function cmdVectorDown() As Button
		Try
			Return CType(FormInstance, DorveVo.MainForm).cmdVectorDown
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Function
	<System.Diagnostics.DebuggerStepThrough()> _
	Public Overridable Function cmdVectorUp() As Button
		Try
			Return CType(FormInstance, DorveVo.MainForm).cmdVectorUp
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Function
	<System.Diagnostics.DebuggerStepThrough()> _
	Public Overridable Function cmdAnimation() As Button
		Try
			Return CType(FormInstance, DorveVo.MainForm).cmdAnimation
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Function
	<System.Diagnostics.DebuggerStepThrough()> _
	Public Overridable Function lblXY() As Label
		Try
			Return CType(FormInstance, DorveVo.MainForm).lblXY
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Function
	''' <summary>
	''' Unlike its neighbours this accessor has no Try, so a failed cast or null FormInstance raises
	''' straight to the caller instead of yielding Nothing.
	''' </summary>
	<System.Diagnostics.DebuggerStepThrough()> _
	Public Overridable Function Progressbar() As ProgressBar
		Return CType(FormInstance, DorveVo.MainForm).ProgressBar
	End Function
	<System.Diagnostics.DebuggerStepThrough()> _
	Public Overridable Function cmdRunMoreLess() As Button
		Try
			Return CType(FormInstance, DorveVo.MainForm).cmdRunMoreLess
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Function
	<System.Diagnostics.DebuggerStepThrough()> _
	Public Overridable Function cmdRunDetails() As Button
		Try
			Return CType(FormInstance, DorveVo.MainForm).cmdRunDetails
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Function
	<System.Diagnostics.DebuggerStepThrough()> _
	Public Overridable Function cmdRunCancel() As Button
		Try
			Return CType(FormInstance, DorveVo.MainForm).cmdRunCancel
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Function
	''' <summary>
	''' Maps an integer code to a standard cursor and applies it screen-wide through xGlobal. Codes
	''' 4 and 15, and any value outside 0 to 14, leave the current cursor as it is. Codes 5 and 14
	''' both give SizeAll; for example, Ptype 11 gives the wait cursor.
	''' </summary>
	<System.Diagnostics.DebuggerStepThrough()> _
	Public Overridable Sub SetScreenMousePointer(ByVal Ptype As Integer)
		'Z  This procedure sets the screen mouse pointer
		Try
			Select Case Ptype
				Case 0
					xGlobal.SetScreenMousePointer(System.Windows.Forms.Cursors.Default)
				Case 1
					'Z  Arrow, Select
					xGlobal.SetScreenMousePointer(System.Windows.Forms.Cursors.Arrow)
				Case 2
					'Z  Crosshair, Draw Objects
					xGlobal.SetScreenMousePointer(System.Windows.Forms.Cursors.Cross)
				Case 3
					'Z  Iconized text
					xGlobal.SetScreenMousePointer(System.Windows.Forms.Cursors.IBeam)
				Case 4
					'   DoNotChange
				Case 5
					'Z  SizeAll
					xGlobal.SetScreenMousePointer(System.Windows.Forms.Cursors.SizeAll)
				Case 6
					'Z  SizeNESW - AddPoint, MovPoint, SetWindow
					xGlobal.SetScreenMousePointer(System.Windows.Forms.Cursors.SizeNESW)
				Case 7
					'Z  SizeNS    - Zoom window up-down
					xGlobal.SetScreenMousePointer(System.Windows.Forms.Cursors.SizeNS)
				Case 8
					'Z  SizeNWSE - MovPoint
					xGlobal.SetScreenMousePointer(System.Windows.Forms.Cursors.SizeNWSE)
				Case 9
					'Z  SizeWE  - Zoom window left-right
					xGlobal.SetScreenMousePointer(System.Windows.Forms.Cursors.SizeWE)
				Case 10
					'Z  Upwards Arrow
					xGlobal.SetScreenMousePointer(System.Windows.Forms.Cursors.UpArrow)
				Case 11
					'Z  WaitCursor
					xGlobal.SetScreenMousePointer(System.Windows.Forms.Cursors.WaitCursor)
				Case 12
					'Z  Not Allowed
					xGlobal.SetScreenMousePointer(System.Windows.Forms.Cursors.No)
				Case 13
					'Z  AppStarting
					xGlobal.SetScreenMousePointer(System.Windows.Forms.Cursors.AppStarting)
				Case 14
					'Z  ... All Sides (Pan)
					xGlobal.SetScreenMousePointer(System.Windows.Forms.Cursors.SizeAll)
				Case 15
					'Z  DO NOT CHANGE initilization
			End Select
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Sub
	''' <summary>
	''' Sets the cursor of one child window from the tool name. Tool names with no matching case
	''' reset it to the default cursor. The Boolean result is never assigned, so it is always False.
	''' </summary>
	Public Overridable Function SetMouseForChildForm(ByVal ipw As Integer, ByVal currenttool As String) As Boolean
		Try
			Dim CF As ChildForm = xMdi.GetChildForm(ipw)
			If CF Is Nothing = False Then
				Select Case currenttool
					' "ViewTool" and "camera" share the same cursor, built from an embedded
					' resource's bytes wrapped in a MemoryStream.
					Case "ViewTool", "camera"
						Dim bytes() As Byte = My.Resources.miRotate
						Dim s As New MemoryStream(bytes)
						Dim Str As Stream = s
						Try
							CF.Cursor = New Cursor(Str)
						Catch ex As Exception
							' A cursor that fails to load from the resource is ignored here, so
							' the window keeps its previous cursor and no message is shown.
							Dim msg As Integer = 0
						End Try
					Case "ZoomTool"
						Dim bytes() As Byte = My.Resources.miZoomWindow
						Dim ms As New MemoryStream(bytes)
						Dim zoomStream As Stream = ms
						Try
							CF.Cursor = New Cursor(zoomStream)
						Catch ex As Exception
							Dim msg As Integer = 0
						End Try
					Case "PanTool"
						Dim bytes() As Byte = My.Resources.miPan4
						Dim s As New MemoryStream(bytes)
						' There is no inner Try on this branch, so a load failure falls to the
						' outer handler and can show a message in non-release builds.
						CF.Cursor = New Cursor(s)
					Case "UpArrow"
						CF.Cursor = Cursors.UpArrow
					Case Else
						CF.Cursor = Cursors.Default
				End Select
			End If
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Function
	''' <summary>
	''' A plottype of 0 skips animation entirely. Every path, including one that caught an
	''' exception, returns True, so the result never signals failure.
	''' </summary>
	Public Overridable Function StartAnimation(ByVal ipw As Integer, ByVal plottype As Integer, ByVal MarginFact As Double) As Boolean
		Try
			If plottype = 0 Then Return True
			cAnimate.StartAnimationDef(ipw, MarginFact)
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
		Return True
	End Function
	''' <summary>
	''' Always returns True, whether or not cAnimate.StopAnimation threw.
	''' </summary>
	Public Overridable Function StopAnimation(ByVal ipw As Integer) As Boolean
		Try
			cAnimate.StopAnimation(ipw)
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
		Return True
	End Function
	Public Overridable Sub DrawMultiColorLineFromVB6(ByVal ipw As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal PenA1 As Integer, ByVal PenR1 As Integer, ByVal penG1 As Integer, ByVal Penb1 As Integer, ByVal PenA2 As Integer, ByVal PenR2 As Integer, ByVal penG2 As Integer, ByVal Penb2 As Integer, ByVal Penx1 As Integer, ByVal Peny1 As Integer, ByVal PenX2 As Integer, ByVal PenY2 As Integer, ByVal width As Double)


		Try
			' The pen coordinates are passed ahead of the two ARGB colour sets, matching
			' cGdiPlus.DrawMultiColorLine's order rather than this method's. The width is narrowed
			' to Single.
			cGdiPlus.DrawMultiColorLine(ipw, x1, y1, x2, y2, Penx1, Peny1, PenX2, PenY2, PenA1, PenR1, penG1, Penb1, PenA2, PenR2, penG2, Penb2, CSng(width))
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Sub

	Public Overridable Sub DrawLineOnModalFormFromVB6(ByVal ipw As Integer, ByVal a As Integer, ByVal r As Integer, ByVal g As Integer, ByVal b As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal width As Double)
		Try
			' Packs the components into one ARGB integer; for example, a=255, r=255, g=0, b=0
			' gives -65536. Color.FromArgb throws for any component outside 0 to 255, and the
			' handler below catches it, so nothing is drawn.
			Dim C As Integer = Drawing.Color.FromArgb(a, r, g, b).ToArgb
			' The alpha is also passed on its own beside the packed colour. The Boolean after it
			' is False here and True in DrawSelectionLineOnModalFormFromVB6, which is the only
			' difference between the two calls apart from the width's type.
			cGdiPlus.DrawLine(ipw, x1, y1, x2, y2, C, CSng(width), False, a, False, 0, False)
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Sub
	<System.Diagnostics.DebuggerStepThrough()> _
	Public Overridable Sub DrawQuadOnModalFormFromVB6(ByVal ipw As Integer, ByVal a As Integer, ByVal r As Integer, ByVal g As Integer, ByVal b As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByVal x4 As Double, ByVal y4 As Double)
		Try
			' The final False is the flag that DrawMultiColorQuadOnModalFormFromVB6 exposes as
			' isScreenCoordinates, so this path always uses the default.
			cGdiPlus.DrawQuadOnModalFormFromVB6(ipw, a, r, g, b, x1, y1, x2, y2, x3, y3, x4, y4, False)
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Sub
	Public Overridable Sub DrawMultiColorQuadOnModalFormFromVB6(ByVal ipw As Integer, ByVal CenA As Integer, ByVal CenR As Integer, ByVal CenG As Integer, ByVal CenB As Integer, ByVal a1 As Integer, ByVal r1 As Integer, ByVal g1 As Integer, ByVal b1 As Integer, ByVal a2 As Integer, ByVal r2 As Integer, ByVal g2 As Integer, ByVal b2 As Integer, ByVal a3 As Integer, ByVal r3 As Integer, ByVal g3 As Integer, ByVal b3 As Integer, ByVal a4 As Integer, ByVal r4 As Integer, ByVal g4 As Integer, ByVal b4 As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByVal x4 As Double, ByVal y4 As Double, Optional ByVal isScreenCoordinates As Boolean = False)
		Try
			cGdiPlus.DrawMultiColorQuadOnModalFormFromVB6(ipw, CenA, CenR, CenG, CenB, a1, r1, g1, b1, a2, r2, g2, b2, a3, r3, g3, b3, a4, r4, g4, b4, x1, y1, x2, y2, x3, y3, x4, y4, isScreenCoordinates)
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Sub
	<System.Diagnostics.DebuggerStepThrough()> _
	Public Overridable Sub DrawNSidedOnModalFormFromVB6(ByVal ipw As Integer, ByVal n As Integer, ByRef x() As Double, ByRef y() As Double, ByVal ecolor As Integer, ByVal fcolor As Integer, ByVal TFactor As Integer)
		Try
			Dim i As Integer
			' The arrays are treated as 1-based. New Single(n) allocates indices 0 to n, and slot
			' 0 stays 0. The caller's x and y must reach index n, or the copy throws and is
			' caught.
			Dim xx() As Single = New Single(n) {}
			Dim yy() As Single = New Single(n) {}
			For i = 1 To n
				xx(i) = CSng(x(i))
				yy(i) = CSng(y(i))
			Next i
			Dim CF As ChildForm = xMdi.GetChildForm(ipw)
			' The coordinates are converted before the window lookup, so a missing child form
			' silently abandons the drawing after that work.
			If CF Is Nothing Then Return
			' The child form's window-state record goes to DrawnSided along with a True flag.
			Dim WS As SAP2000Form.WINDOWSTATEARRAY = CF.wsVB6
			cGdiPlus.DrawnSided(ipw, xx, yy, n, ecolor, fcolor, TFactor, True, WS)
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Sub
	Public Overridable Sub DrawingStartFromVB6(ByVal ipw As Integer, ByVal ExtraMargin As Double, ByVal OrthoView As Integer, ByVal grid As Boolean, ByVal MARGINFACTor As Double, ByVal BackGround As Integer, ByVal BackGroundLowerLeft As Integer, ByVal BackGroundLowerRight As Integer, ByVal BackGroundUpperRight As Integer, ByVal XPmin As Double, ByVal XPmax As Double, ByVal YPMin As Double, ByVal YPMax As Double, ByVal BubbleSize As Double, ByVal UseAntiAliasing As Boolean)
		Try
			' This lookup has no null check. An unknown ipw throws a NullReferenceException, which
			' the handler catches, so no graphics session is started.
			Dim CF As ChildForm = xMdi.GetChildForm(ipw)
			' UpdatingWindow stays True until DrawingEndFromVB6 or SetUpdateWindowFromVB6 clears
			' it. UpdateViewRequired is cleared because this redraw is now under way.
			CF.UpdatingWindow = True
			CF.UpdateViewRequired = False
			' The display limits are stored for this window before StartGDIPlusGraphics runs.
			' Selection display is switched off for the new pass.
			cGdiPlus.SETPresentDisplayLimits(ipw, XPmin, XPmax, YPMin, YPMax)
			CF.ShowingSelects = False
			cGdiPlus.StartGDIPlusGraphics(ipw, 0, OrthoView, grid, MARGINFACTor, BackGround, BackGroundLowerLeft, BackGroundLowerRight, BackGroundUpperRight, BubbleSize, UseAntiAliasing)
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Sub
	Public Overridable Sub DrawingEndFromVB6(ByVal ipw As Integer, ByVal UpdateWindow As Boolean)
		Try
			' The session is ended before the flag is cleared. If EndGDIPlusGraphics throws,
			' UpdatingWindow stays True for that child form.
			cGdiPlus.EndGDIPlusGraphics(ipw, UpdateWindow)
			Dim CF As ChildForm = xMdi.GetChildForm(ipw)
			CF.UpdatingWindow = False
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Sub
	''' <summary>
	''' Copies the window's drawing extents and scale into the ByRef arguments. If the call throws,
	''' the arguments may keep the caller's values or be only partly set.
	''' </summary>
	<System.Diagnostics.DebuggerStepThrough()> _
	Public Overridable Sub GetDrawDLLStructureFromVB6(ByVal ipw As Integer, ByRef xMin As Double, ByRef xMax As Double, ByRef yMin As Double, ByRef yMax As Double, ByRef WXMin As Double, ByRef WXMax As Double, ByRef WYMin As Double, ByRef WYMax As Double, ByRef PixelsPerUnit As Double)
		Try
			cGdiPlus.GetDrawDLLStructure(ipw, xMin, xMax, yMin, yMax, WXMin, WXMax, WYMin, WYMax, PixelsPerUnit)
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Sub

	''' <summary>
	''' Opens a selection-highlight pass for the window. DrawSelectionLineOnModalFormFromVB6 draws
	''' within it, and ShowingSelectionEndFromVB6 closes it.
	''' </summary>
	<System.Diagnostics.DebuggerStepThrough()> _
	Public Overridable Sub ShowingSelectionStartFromVB6(ByVal ipw As Integer)
		Try
			Dim CF As ChildForm = xMdi.GetChildForm(ipw)
			cGdiPlus.ShowingSelectionStart(ipw)
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Sub
	''' <summary>
	''' The width arrives as an Integer and is passed unconverted, unlike the Double widths of the
	''' other line methods.
	''' </summary>
	<System.Diagnostics.DebuggerStepThrough()> _
	Public Overridable Sub DrawSelectionLineOnModalFormFromVB6(ByVal ipw As Integer, ByVal a As Integer, ByVal r As Integer, ByVal g As Integer, ByVal b As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal width As Integer)
		Try
			Dim C As Integer = Drawing.Color.FromArgb(a, r, g, b).ToArgb
			cGdiPlus.DrawLine(ipw, x1, y1, x2, y2, C, width, False, a, True, 0, False)
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Sub
	<System.Diagnostics.DebuggerStepThrough()> _
	Public Overridable Sub ShowingSelectionEndFromVB6(ByVal ipw As Integer, ByVal UpdateWindow As Boolean)
		Try
			Dim CF As ChildForm = xMdi.GetChildForm(ipw)
			cGdiPlus.ShowingSelectionEnd(ipw)
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Sub
	''' <summary>
	''' Does nothing when ipw has no child form.
	''' </summary>
	<System.Diagnostics.DebuggerStepThrough()> _
	Public Overridable Sub SetShowingSelectsFromVB6(ByVal ipw As Integer, ByVal ShowingSelects As Boolean)
		Try
			Dim CF As ChildForm = xMdi.GetChildForm(ipw)
			If CF Is Nothing = False Then
				CF.ShowingSelects = ShowingSelects
			End If
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Sub
	''' <summary>
	''' This lets a caller reset UpdatingWindow directly, for example after a drawing pass that did
	''' not reach DrawingEndFromVB6.
	''' </summary>
	<System.Diagnostics.DebuggerStepThrough()> _
	Public Overridable Sub SetUpdateWindowFromVB6(ByVal ipw As Integer, ByVal updatewindow As Boolean)
		Try
			Dim CF As ChildForm = xMdi.GetChildForm(ipw)
			If CF Is Nothing = False Then
				CF.UpdatingWindow = updatewindow
			End If
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Sub
	Public Overridable Sub ActivateWindowFromVB6(ByVal ipw As Integer)
		Try
			Dim CF As ChildForm = xMdi.GetChildForm(ipw)
			If CF Is Nothing = False Then
				CF.Activate()
			End If
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Sub
	''' <summary>
	''' Makes ipw the application's present window. This assignment happens before anything else,
	''' even if no child form exists for it.
	''' </summary>
	Public Overridable Sub SetPresentWindowFromVB6(ByVal ipw As Integer, ByVal DoNotActivate As Boolean)
		Try
			xApplication.PresentWindow = ipw
			If DoNotActivate = False Then
				Dim CF As ChildForm = xMdi.GetChildForm(ipw)
			End If
			' Activation depends only on the MDI program name matching this fixed string, whatever
			' DoNotActivate says.
			If xApplication.MDIMe().ProgramName = "SAP2000" Then
				Dim ff As ChildForm = xMdi.GetChildForm(ipw)
				If ff Is Nothing = False Then
					ff.Activate()
				End If
			End If
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Sub
	''' <summary>
	''' Draws the rubber-band box for a drag in the given window and marks the form as DrawingBox.
	''' The flag is set even when nothing can be drawn.
	''' </summary>
	<System.Diagnostics.DebuggerStepThrough()> _
	Public Overridable Sub BoxDownFromVB6(ByVal ipw As Integer, ByVal currentgraphicsmode As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
		Try
			Dim CF As ChildForm = xMdi.GetChildForm(ipw)
			If CF Is Nothing = False Then
				CF.DrawingBox = True
				' Graphics mode 3 draws the box through the form's DirectX object; every other
				' mode goes through cGdiPlus.BoxPlace.
				If currentgraphicsmode = 3 Then
					If CF.dx Is Nothing = False Then
						' The previous temporary lines are cleared first so each call replaces the
						' box rather than adding to it. For x1=0, y1=0, x2=10, y2=5 the four
						' magenta edges run (0,0)-(10,0), (10,0)-(10,5), (10,5)-(0,5) and
						' (0,5)-(0,0), all at depth 0.1.
						CF.dx.DXInitializeTempLinesAndTexts()
						CF.dx.DXAddOneTempLine(x1, y1, 0.1, x2, y1, 0.1, RGB(255, 0, 255), True, False)
						CF.dx.DXAddOneTempLine(x2, y1, 0.1, x2, y2, 0.1, RGB(255, 0, 255), True, False)
						CF.dx.DXAddOneTempLine(x2, y2, 0.1, x1, y2, 0.1, RGB(255, 0, 255), True, False)
						CF.dx.DXAddOneTempLine(x1, y2, 0.1, x1, y1, 0.1, RGB(255, 0, 255), True, False)
					End If
				Else
					' This path hands both corners straight to BoxPlace, which is not bracketed by
					' any start or end call in this class.
					cGdiPlus.BoxPlace(ipw, x1, y1, x2, y2)
				End If
			End If
		Catch ex As Exception
			If Not xApplication.ProgramForRelease Then PgmMsgBox(ex)
		End Try
	End Sub

End Class
End Namespace
