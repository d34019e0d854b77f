' Helpers for drawing model objects (points, lines, areas, solids and links) into a child form's
' DrawObjectModel: decoding packed colors, drawing polygons and thickened areas, shading area
' faces against the window's light direction, and walking a window's paint order to draw each
' object deformed and/or undeformed. Point positions reach the renderer in one of two ways:
' windows whose Orthoview is ViewNone get raw global coordinates with H = 1, other windows go
' through c2D.SetProjectedCoor. Two pieces of shared state link the methods: AreaObjectFillColor
' fills PlaneNormal, which ChangeColorForLight then reads, and FillXAs leaves projected
' coordinates in cSapDataStructures fields that DrawPoint reads.
Option Explicit On

Public Class cDraw

	''' <summary>
	''' The PositiveShowing parameters of ChangeColorForLight and AreaObjectFillColor shadow this
	''' field, so those methods read and write their own arguments rather than this field.
	''' </summary>
	Public Shared PositiveShowing As Boolean

	Public Shared Function GetColorFromInteger(ByVal InValue As Integer, Optional ByVal TransFactor As Integer = 255) As System.Drawing.Color

''Purpose:       Returns a System.Drawing.Color object from an integer.
''InValue:       Color integer BBBBGGGGRRRR

		Dim z As Double
		Dim bc As Integer
		Dim gc As Integer
		Dim rc As Integer
		' The integer is split by base 256 with the low byte as red and the next byte as green;
		' for example 660510 = 10*65536 + 20*256 + 30 gives blue 10, green 20 and red 30. A value
		' of 255 alone gives pure red.
		z = InValue
		bc = Int(z / 256 / 256)
		z = z - bc * 256 * 256
		gc = Int(z / 256)
		z = z - gc * 256
		rc = Int(z)

		' The alpha is clamped to 0..255, but the channels are not, so InValue must lie in
		' 0..16777215 for every channel to stay within the range Color.FromArgb accepts.
		If TransFactor > 255 Then
			TransFactor = 255
		End If
		If TransFactor < 0 Then
			TransFactor = 0
		End If
		Return System.Drawing.Color.FromArgb(TransFactor, rc, gc, bc)
	End Function

	Public Shared Sub DrawPoly(ByVal ipw As Integer, ByVal r As Integer, ByVal Edge As Boolean, ByVal Fill As Boolean, ByVal Ecolor As Integer, ByVal Fcolor As Integer, ByVal itag As Integer, ByVal Tfactor As Integer, ByVal Thickness As Single, ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY)

		'Purpose:       Draws a (filled) polygon with N sides
		'ipw:           Window Index
		'r:             Area Object Index
		'Ecolor:        Line Color
		'Fcolor:        Fill (Face)  Color
		'Tfactor:      Transparency factor
		' 255 is opaque
		' 0 is transparent

		Dim childFrm As ChildForm = GetChildForm(ipw)
		' With no child form for the window there is nothing to draw into, so the polygon is
		' silently skipped.
		If childFrm Is Nothing Then
			Exit Sub
		End If

		Dim i, j, k As Integer 'iteration variable
		Dim n As Integer ' number of sides
		n = AreaObjects(r).NumPnts

		Dim Thickness2 As Integer

		Dim X() As Double
		Dim y() As Double
		Dim z() As Double
		Dim h() As Double

		' Arrays are used from index 1 to n, and slot 0 is left unused, matching the 1-based Point
		' list and the n passed to DrawNSided.
		ReDim X(n), y(n), z(n), h(n)

		Dim xa, ya, xb, yb, Za, Zb, Ha, Hb As Double

		For i = 1 To n
			j = AreaObjects(r).Point(i)

			' Each corner is projected for this window; a perspective view keeps global
			' coordinates, and other views go through c2D.
			GetProjectedPointCoordinates(ipw, j, X(i), y(i), z(i), h(i), itag, ws, False)
		Next i

		' In selected-drawing mode only the edges flagged in SelectedEdge are drawn, with no fill,
		' and the sub returns straight after.
		If DrawSelectedObjects Then
			For i = 1 To n
				If AreaObjects(r).SelectedEdge(i) Then
					j = i
					k = 1
					' Edge i runs from corner i to corner i + 1, and the last edge wraps back to
					' corner 1; for n = 4 this gives 1-2, 2-3, 3-4, 4-1.
					If i < n Then k = i + 1

					xa = X(j)
					ya = y(j)
					Za = z(j)
					xb = X(k)
					yb = y(k)
					Zb = z(k)

					' Here Thickness is passed as the last DrawLine argument with 1 in the slot
					' that the plain edge loop below uses for thickness.
					If DrawingWithThickLinePossible Then
						childFrm.DrawObjectModel.DrawLine(ipw, xa, ya, Za, xb, yb, Zb, Ecolor, 1, 1, Thickness)
					Else
						childFrm.DrawObjectModel.DrawLine(ipw, xa, ya, Za, xb, yb, Zb, Ecolor, 1, 1, 0)
					End If


				End If
			Next i
			Exit Sub
		End If

		' The fill is issued before any edge, so the edges are drawn after it.
		If Fill Then
			childFrm.DrawObjectModel.DrawNSided(ipw, n, X, y, z, Fcolor, Tfactor, True)
		End If

		If Edge Then
			For i = 1 To n
				j = i
				k = 1
				If i < n Then
					k = i + 1
				End If

				xa = X(j)
				ya = y(j)
				Za = z(j)
				xb = X(k)
				yb = y(k)
				Zb = z(k)

				If DrawingWithThickLinePossible Then

					' Assigning the Single to an Integer rounds it, so a thickness of 2.5 becomes
					' 2 and 3.5 becomes 4 under VB's round-half-to-even.
					Thickness2 = Thickness

					childFrm.DrawObjectModel.DrawLine(ipw, xa, ya, Za, xb, yb, Zb, Ecolor, Thickness2, 1, 0)
				Else
					childFrm.DrawObjectModel.DrawLine(ipw, xa, ya, Za, xb, yb, Zb, Ecolor, 1, 1, 0)
				End If
			Next i
		End If

	End Sub

	Public Shared Sub ChangeColorForLight(ByRef pw As Integer, ByRef color As Integer, ByRef PositiveShowing As Boolean, Optional ByRef ChangeBlack As Boolean = False)

		'Purpose:     If the light is on, the function adjusts the color of the
		'axo FillColor on the screen depending on the position of the light.
		'If the light is off, the function does not modify the color
		'pw:          Window Index
		'Color:       Fill Color
		'PositiveShowing: Indicates If the Positive Side of the face is
		'showing


		Dim red, blue, green As Integer
		Dim LightValue As Double
		Dim TotColorLevel, ColorLevel As Integer

		' 65536 and 256 are the weights of the high and middle byte of the packed color.
		TotColorLevel = 2 ^ 16 '(2 ^ 8) ^ 2
		ColorLevel = 2 ^ 8

		' With ChangeBlack set, pure black is replaced by mid grey (128 per channel) before
		' shading, so a black face can still show light and dark.
		If ChangeBlack And color = 0 Then
			red = 128
			blue = 128
			green = 128
		Else
			' The high byte is taken as red and the low byte as blue. All three channels are
			' scaled by the same factor and repacked in the same order, so this naming does not
			' change the result.
			red = Int(color / TotColorLevel)
			green = Int((color - red * TotColorLevel) / ColorLevel)
			blue = color - red * TotColorLevel - green * ColorLevel
		End If

		' The light term is the dot product of the window's LightDir with PlaneNormal, so
		' AreaObjectFillColor (or other code) must have filled PlaneNormal for the current face
		' first.
		LightValue = ws(pw).Display.LightDir(1) * PlaneNormal(1) + ws(pw).Display.LightDir(2) * PlaneNormal(2) + ws(pw).Display.LightDir(3) * PlaneNormal(3)

		' When the back face is showing, its outward normal is the negated plane normal, so the
		' dot product flips sign.
		If PositiveShowing = False Then
			LightValue = -LightValue
		End If

		' Faces turned away from the light get 0, which gives the darkest shade; only the lower
		' end is clamped.
		If LightValue < 0 Then
			LightValue = 0
		End If

		' The factor runs from 1 - ColorDarkness for an unlit face up to 1 for a face lit head-on
		' (with unit vectors); for example ColorDarkness 0.5 and a dot product of 0.2 give 1 - 0.5
		' * 0.8 = 0.6, so a channel of 200 becomes 120.
		LightValue = 1 - ac.ColorDarkness * (1 - LightValue)

		red = Int(red * LightValue)
		green = Int(green * LightValue)
		blue = Int(blue * LightValue)
		' The shaded channels are repacked in the same byte order they were read, and the result
		' is written back through the ByRef color.
		color = red * TotColorLevel + green * ColorLevel + blue

	End Sub

	Public Shared Function PositiveFaceShowing(ByRef i As Integer, ByRef NORMAL() As Double, ByRef x As Double, ByRef y As Double) As Boolean

		'i:                 Window Index
		'NORMAL:            Component of the Global ,Z Axis of the Local System Attached to an point.
		'Note: This function ignores the local coordindates of the point


		Dim V As Double
		Dim j As Integer

		PositiveFaceShowing = True
		'Viewpoint is specified
		If (ws(i).Display.CameraDistance > 0) And (ws(i).Display.Orthoview = 0) Then
			V = 0
			' In perspective mode, V is the dot product of NORMAL with CameraDistance * ht minus
			' (x * CT + y * st), using the point's x and y in the window's view coordinates.
			For j = 1 To 3
				V = V + (-(x * ws(i).Display.CT(j) + y * ws(i).Display.st(j)) + ws(i).Display.CameraDistance * ws(i).Display.ht(j)) * NORMAL(j) 'Computing DOT Product of  NORMAL and ViewDirection
			Next j
		Else 'Orthogonal view is specified
			' In orthogonal views, or when CameraDistance is not positive, only the ht direction
			' is used, so the result is the same for every point of the face.
			V = ws(i).Display.ht(1) * NORMAL(1) + ws(i).Display.ht(2) * NORMAL(2) + ws(i).Display.ht(3) * NORMAL(3)
		End If

		' A dot product of exactly 0 (a face seen edge-on) still counts as the positive side.
		If V < 0 Then PositiveFaceShowing = False

	End Function

	''' <summary>
	''' Holds the current area's normal in indices 1 to 3. AreaObjectFillColor writes it and
	''' ChangeColorForLight reads it, so it is only valid for the area most recently passed to
	''' AreaObjectFillColor.
	''' </summary>
	Public Shared PlaneNormal() As Double
	Public Shared Sub AreaObjectFillColor(ByRef i As Integer, ByRef r As Integer, ByRef FrontColor As Integer, ByRef BackColor As Integer, ByRef FillColor As Integer, ByRef PositiveShowing As Boolean)

		'i:                 IWindow Index
		'r:                 Area Object Index
		'FrontColor:        Front Color
		'BackColor:         Back Color
		'FillColor:         Resultant Fill Color
		'PositiveShowing:   Indicates If the Positive Side of the face is
		'showing

		Dim tArea As Object
		Dim t(,) As Double
		Dim p1(3), x1, y1, Za As Double
		Dim j As Integer


		' ReDim gives a fresh array with indices 0 to 3 on each call; index 0 is unused.
		ReDim PlaneNormal(3)

		tArea = AreaObjects(r).T
		t = CType(tArea, Double(,))
		' The normal is column 3 of the area's T matrix, which is the area's local 3 axis
		' expressed in global components.
		PlaneNormal(1) = t(1, 3)
		PlaneNormal(2) = t(2, 3)
		PlaneNormal(3) = t(3, 3)

		'This is a very pecular way of finding the Positive/Negative side of the
		'face


		j = AreaObjects(r).Point(1)

		' The side test uses only the first corner's view coordinates. For a planar area this is
		' enough, because the normal is shared by every corner.
		x1 = c3D.X3d(i, j)
		y1 = c3D.Y3d(i, j)
		PositiveShowing = PositiveFaceShowing(i, PlaneNormal, x1, y1)

		If PositiveShowing Then
			FillColor = FrontColor
		Else
			FillColor = BackColor
		End If

		' Lighting is applied only in perspective windows (ViewNone), so orthogonal views show the
		' plain front or back color.
		If ws(i).Display.Orthoview = eOrthoView.ViewNone Then
			ChangeColorForLight(i, FillColor, PositiveShowing)
		End If

	End Sub

	Public Shared Sub UpdateObjects(ByVal ObjDraw As IDrawObjectModel, ByRef ipw As Integer, Optional ByRef ComingFromOGLUpdateWindow As Boolean = False)

		' Any runtime error jumps to ErrorHandler, which closes the progress display and ends the
		' refresh, so objects after the failing one are not drawn.
		On Error GoTo ErrorHandler

		Dim L, S, j, t, Itag, color As Integer
		Dim xa, ya, za, Xb, yb, zb, Ha, Hb As Double
		Dim NS, StoryNumberBelow As Integer

		' Progress is opened once here, advanced once per object, and closed on both the normal
		' and the error exit.
		PercentStart(ipw, "Refreshing Window")

		' The window state is fetched once and the same copy is passed to every draw call in the
		' loop.
		Dim curWs As DorveVo.SAP2000Form.WINDOWSTATEARRAY = OneWs(ipw)

		For S = 1 To ws(ipw).NumberObjects
			PercentUpdate()

			' Objects are visited in PaintOrder rather than ObjectList order, so the draw sequence
			' is whatever order PaintOrder holds for this window.
			j = ws(ipw).PaintOrder(S)
			t = ws(ipw).ObjectList(j).ObjectType
			L = ws(ipw).ObjectList(j).ObjectID
			' The object's LineSeg value is carried in StoryNumberBelow and passed on only to
			' DrawOneLineObject.
			StoryNumberBelow = ws(ipw).ObjectList(j).LineSeg
			NS = ws(ipw).ObjectList(j).SolidFace

			Select Case t
				Case eItemType.POINT

					' The two flags are checked independently, so with both set every object is
					' drawn twice, deformed and then undeformed.
					If PlotDeformed Then
						ObjDraw.DrawOnePointObject(ipw, L, ac.Points, "DOT", 1, curWs)
					End If

					If PlotUnDeformed Then
						ObjDraw.DrawOnePointObject(ipw, L, ac.Points, "DOT", eDeformed.Undeformed, curWs)
					End If

				Case eItemType.LINE
					Dim sLineObject As DorveVo.SAP2000Form.S_LINEOBJECTS = xApplication.CallBackObject.GetLineObject(L)

					' Beams and columns share the frame color; cables and tendons each have their
					' own color.
					Select Case sLineObject.LineType
						Case eLineType.Beam, eLineType.Column
							color = ac.LinesFrame
						Case eLineType.Cable
							color = ac.LinesCable
						Case eLineType.Tendon
							color = ac.LinesTendon
					End Select

					If PlotDeformed Then
						ObjDraw.DrawOneLineObject(ipw, L, StoryNumberBelow, color, eDeformed.Deformed, ac.LineTransparency, curWs)
					End If

					If PlotUnDeformed Then
						ObjDraw.DrawOneLineObject(ipw, L, StoryNumberBelow, color, eDeformed.Undeformed, ac.LineTransparency, curWs)
					End If
				Case eItemType.AREA
					If PlotDeformed Then
						ObjDraw.DrawOneAreaObject(ipw, L, ac.AreaEdges, ac.AreaFillsPos, ac.AreaFillsNeg, eDeformed.Deformed, ac.AreaTransparency, curWs)
					End If

					If PlotUnDeformed Then
						ObjDraw.DrawOneAreaObject(ipw, L, ac.AreaEdges, ac.AreaFillsPos, ac.AreaFillsNeg, eDeformed.Undeformed, ac.AreaTransparency, curWs)
					End If
				Case eItemType.SOLID
					If PlotDeformed Then
						ObjDraw.DrawOneSolidObject(ipw, L, NS, ac.SolidEdges, ac.SolidFills, eDeformed.Deformed, ac.SolidTransparency, curWs)
					End If

					If PlotUnDeformed Then
						ObjDraw.DrawOneSolidObject(ipw, L, NS, ac.SolidEdges, ac.SolidFills, eDeformed.Undeformed, ac.SolidTransparency, curWs)
					End If

				Case eItemType.LINK
					If PlotDeformed Then
						ObjDraw.DrawOneNLLinkObject(ipw, L, ac.NLLinks, eDeformed.Deformed, curWs)
					End If

					If PlotUnDeformed Then
						ObjDraw.DrawOneNLLinkObject(ipw, L, ac.NLLinks, eDeformed.Undeformed, curWs)
					End If

			End Select
		Next S

		PercentEnd()
		Exit Sub

' The self-assignment of S does not change any value; the handler only closes the progress
' display.
ErrorHandler:
		S = S
		PercentEnd()
	End Sub

	Public Shared Function ObjectColor(ByVal i As Integer, ByVal ObjectType As Integer, ByVal r As Integer) As Integer
	End Function

	Public Shared Function GetProjectedPointCoordinates(ByVal ipw As Integer, ByVal R As Integer, ByRef x As Double, ByRef y As Double, ByRef z As Double, ByRef h As Double, ByVal itag As Integer, ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY, ByVal isGDI As Boolean) As Boolean

		Dim xg, yg, zg As Double

		' The raw global coordinates are passed straight through only when the caller is not GDI
		' and the window is in perspective; GDI callers and orthogonal views get c2D's projection.
		If Not isGDI And ws.Display.Orthoview = eOrthoView.ViewNone Then
			x = PointObjects(R).gx
			y = PointObjects(R).gy
			z = PointObjects(R).gz
			h = 1
		Else
			xg = PointObjects(R).gx
			yg = PointObjects(R).gy
			zg = PointObjects(R).gz

			c2D.SetProjectedCoor(ipw, xg, yg, zg, x, y, z, h, ws)


		End If


	End Function

	Public Shared Sub FillXAs(ByVal i As Integer, ByVal ObjectType As Integer, ByVal r As Integer, ByVal itag As Integer, ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY, ByVal isGDI As Boolean)

		Dim Ha, Hb, Hc, Hd As Double
		Dim p As Integer
		Dim gx(), gy(), gz() As Double
		Dim xa, xb, xc, xd, ya, yb, yc, yd, za, zb, zc, zd As Double

		Select Case ObjectType

			Case eItemType.POINT
				GetProjectedPointCoordinates(i, r, xa, ya, za, Ha, itag, ws, isGDI)
				' Projected corners are stored in the shared cSapDataStructures fields xa..Hd,
				' where later code reads them; DrawPoint, for example, reads za.
				cSapDataStructures.xa = xa
				cSapDataStructures.ya = ya
				cSapDataStructures.za = za
				cSapDataStructures.Ha = Ha

				ReDim gx(1), gy(1), gz(1)
				With PointObjects(r)


					If ws.Display.Orthoview = eOrthoView.ViewNone Then

						gx(1) = .gx
						gy(1) = .gy
						gz(1) = .gz
					Else

						gx(1) = cSapDataStructures.xa
						gy(1) = cSapDataStructures.ya
						gz(1) = 0

					End If

				End With

			Case eItemType.LINE

				GetProjectedPointCoordinates(i, LineObjects(r).Point(1), xa, ya, za, Ha, itag, ws, isGDI)
				GetProjectedPointCoordinates(i, LineObjects(r).Point(2), xb, yb, zb, Hb, itag, ws, isGDI)
				cSapDataStructures.xa = xa
				cSapDataStructures.ya = ya
				cSapDataStructures.za = za
				cSapDataStructures.Ha = Ha
				cSapDataStructures.xb = xb
				cSapDataStructures.yb = yb
				cSapDataStructures.zb = zb
				cSapDataStructures.Hb = Hb

				ReDim gx(2), gy(2), gz(2)
				If ws.Display.Orthoview = 0 Then
					For p = 1 To 2

						With PointObjects(LineObjects(r).Point(p))
							gx(p) = .gx
							gy(p) = .gy
							gz(p) = .gz
						End With
					Next p
				Else
					gx(1) = cSapDataStructures.xa
					gy(1) = cSapDataStructures.ya
					gz(1) = 0

					gx(2) = cSapDataStructures.xb
					gy(2) = cSapDataStructures.yb
					gz(2) = 0

				End If

			Case eItemType.AREA
				' Exactly four corners, Point(1) to Point(4), are projected, whatever NumPnts
				' holds for the area.
				GetProjectedPointCoordinates(i, AreaObjects(r).Point(1), xa, ya, za, Ha, itag, ws, isGDI)
				GetProjectedPointCoordinates(i, AreaObjects(r).Point(2), xb, yb, zb, Hb, itag, ws, isGDI)
				GetProjectedPointCoordinates(i, AreaObjects(r).Point(3), xc, yc, zc, Hc, itag, ws, isGDI)
				GetProjectedPointCoordinates(i, AreaObjects(r).Point(4), xd, yd, zd, Hd, itag, ws, isGDI)
				cSapDataStructures.xa = xa
				cSapDataStructures.ya = ya
				cSapDataStructures.za = za
				cSapDataStructures.Ha = Ha
				cSapDataStructures.xb = xb
				cSapDataStructures.yb = yb
				cSapDataStructures.zb = zb
				cSapDataStructures.Hb = Hb
				cSapDataStructures.xc = xc
				cSapDataStructures.yc = yc
				cSapDataStructures.zc = zc
				cSapDataStructures.Hc = Hc
				cSapDataStructures.xd = xd
				cSapDataStructures.yd = yd
				cSapDataStructures.zd = zd
				cSapDataStructures.Hd = Hd

				ReDim gx(4), gy(4), gz(4)

				If cSapDataStructures.ws(i).Display.Orthoview = 0 Then
					For p = 1 To 4

						With PointObjects(AreaObjects(r).Point(p))
							gx(p) = .gx
							gy(p) = .gy
							gz(p) = .gz
						End With
					Next p
				Else
					gx(1) = xa
					gy(1) = ya
					gz(1) = 0

					gx(2) = xb
					gy(2) = yb
					gz(2) = 0

					gx(3) = xc
					gy(3) = yc
					gz(3) = 0

					gx(4) = xd
					gy(4) = yd
					gz(4) = 0

				End If

			Case eItemType.LINK

				GetProjectedPointCoordinates(i, NLLinkObjects(r).Point(1), xa, ya, za, Ha, itag, ws, isGDI)
				GetProjectedPointCoordinates(i, NLLinkObjects(r).Point(2), xb, yb, zb, Hb, itag, ws, isGDI)
				cSapDataStructures.xa = xa
				cSapDataStructures.ya = ya
				cSapDataStructures.za = za
				cSapDataStructures.Ha = Ha
				cSapDataStructures.xb = xb
				cSapDataStructures.yb = yb
				cSapDataStructures.zb = zb
				cSapDataStructures.Hb = Hb

				ReDim gx(2), gy(2), gz(2)
				If cSapDataStructures.ws(i).Display.Orthoview = 0 Then
					For p = 1 To 2

						With PointObjects(NLLinkObjects(r).Point(p))
							gx(p) = .gx
							gy(p) = .gy
							gz(p) = .gz
						End With
					Next p
				Else
					gx(1) = xa
					gy(1) = ya
					gz(1) = 0

					gx(2) = xb
					gy(2) = yb
					gz(2) = 0

				End If

		End Select

	End Sub

	''' <summary>
	''' Draws area r of window i as a slab of thickness T: its outline moved T/2 each way along the
	''' area's local 3 axis (column 3 of its T matrix). Nodes 1 to n are the negative face, n + 1 to
	''' 2n the positive one; the faces take NColor and Pcolor, the sides Pcolor, the edges Ecolor.
	''' </summary>
	Public Shared Sub ExtrudeAreaObject(ByVal i As Integer, ByVal r As Integer, ByVal Pcolor As Integer, ByVal NColor As Integer, ByVal Ecolor As Integer, ByVal T As Double, ByVal Tfactor As Integer, Optional ByVal bFill3DDataOnly As Boolean = False)
		Dim childFrm As ChildForm = GetChildForm(i)
		If childFrm Is Nothing Then Exit Sub
		Dim n As Integer = AreaObjects(r).NumPnts
		Dim dc(,) As Double = CType(CObj(AreaObjects(r).T), Double(,))
		' The arrays hold 2n + 1 slots; slot 0 is unused, 1..n hold the negative face and n +
		' 1..2n the positive face.
		Dim X(2 * n), Y(2 * n), Z(2 * n), H, f As Double
		Dim k, m, s As Integer
		For s = 0 To 1
			' The offset along the local 3 axis is -T/2 for s = 0 and +T/2 for s = 1; for example
			' T = 0.3 gives -0.15 and +0.15.
			f = (s - 0.5) * T
			For k = 1 To n
				With PointObjects(AreaObjects(r).Point(k))
					SetProjectedCoor(i, .gx + f * dc(1, 3), .gy + f * dc(2, 3), .gz + f * dc(3, 3), X(s * n + k), Y(s * n + k), Z(s * n + k), H, ws(i))
				End With
			Next k
			Dim fx(n), fy(n), fz(n) As Double
			' Each face's n corners are copied into 1-based arrays of their own, so DrawNSided
			' gets the same layout DrawPoly uses.
			Array.Copy(X, s * n + 1, fx, 1, n) : Array.Copy(Y, s * n + 1, fy, 1, n) : Array.Copy(Z, s * n + 1, fz, 1, n)
			childFrm.DrawObjectModel.DrawNSided(i, n, fx, fy, fz, If(s = 0, NColor, Pcolor), Tfactor, True)
		Next s
		For k = 1 To n
			' m is the next corner with wrap-around; for n = 4, k = 4 gives m = 1, so the last
			' side joins corner 4 back to corner 1.
			m = k Mod n + 1
			' The leading 0 fills the unused slot 0, so the side quad's corners sit at indices 1
			' to 4: k and m on the negative face, then n + m and n + k on the positive face.
			Dim q() As Integer = {0, k, m, n + m, n + k}
			childFrm.DrawObjectModel.DrawNSided(i, 4, q.Select(Function(v) X(v)).ToArray, q.Select(Function(v) Y(v)).ToArray, q.Select(Function(v) Z(v)).ToArray, Pcolor, Tfactor, True)
			' The three lines draw the negative-face edge, the positive-face edge and the vertical
			' edge at corner k; the vertical edge at m is drawn on the next pass.
			childFrm.DrawObjectModel.DrawLine(i, X(k), Y(k), Z(k), X(m), Y(m), Z(m), Ecolor, 1, 1, 0)
			childFrm.DrawObjectModel.DrawLine(i, X(n + k), Y(n + k), Z(n + k), X(n + m), Y(n + m), Z(n + m), Ecolor, 1, 1, 0)
			childFrm.DrawObjectModel.DrawLine(i, X(k), Y(k), Z(k), X(n + k), Y(n + k), Z(n + k), Ecolor, 1, 1, 0)
		Next k
	End Sub

	Public Shared Function InActiveGroup(ByVal i As Integer, ByVal r As Integer, ByVal ObjectType As Integer) As Integer
		' Returns -1 for every window, object and type.
		Return -1
	End Function

	Public Shared Sub DrawCross(ByVal i As Integer, ByVal x As Double, ByVal y As Double, ByVal color As Integer)

	End Sub

	Public Shared Sub DrawPoint(ByVal i As Integer, ByVal x As Double, ByVal y As Double, ByVal color As Integer)
		Dim childFrm As ChildForm = GetChildForm(i)
		If childFrm Is Nothing Then Exit Sub
		' The depth is the za that FillXAs left beside xa and ya.
		If childFrm.CurrentGraphics = GraphicType.DirectX Then
			CType(childFrm.DrawObjectModel, DirectXDraw).DrawPoint(x, y, cSapDataStructures.za, color)
		Else
			' Other graphics types draw a 0 to 360 degree circle through cGdiPlus, sized by the
			' child form's HalfDotSize.
			cGdiPlus.DrawCircleX(i, x, y, CSng(childFrm.HalfDotSize), 0, 360, color, 255, 0, 1, False, 0)
		End If
	End Sub

	Public Shared Sub DrawJointLoads(ByVal i As Integer, ByVal JLoad() As Double, ByVal r As Integer, ByVal color As Integer, ByVal ITYPE As Integer, ByVal CSys As Integer)

	End Sub

	Public Shared Sub DrawJointReactions(ByVal i As Integer, ByVal r As Integer, ByVal color As Integer, ByVal IsPointElement As Boolean)

	End Sub

	Public Shared Function GetCableElementEndCPoints(ByVal elm As Integer, ByVal n1 As Integer, ByVal n2 As Integer) As Boolean

	End Function

	Public Shared Sub CoordinatesGet2(ByVal gx As Double, ByVal gy As Double, ByVal gz As Double, ByVal CSys As Integer, ByVal ObjType As Integer, ByVal obj As Integer, ByRef x As Double, ByRef y As Double, ByRef z As Double)

		Dim i, j As Integer 'index variables
		Dim T(3, 3), R(,), p(3), DX(3, 1), DR(3, 1) As Double

		' CSys 0 is mapped to the Global system before the sign test below.
		If CSys = 0 Then CSys = eCoordinateSystemType.Global

		' A positive CSys names a coordinate system: the point is offset from that system's origin
		' (Ux, Uy, UZ) and rotated by the transpose of its T matrix.
		If CSys > 0 Then
			p(1) = cSapDataStructures.CoordSystem(CSys).Ux
			p(2) = cSapDataStructures.CoordSystem(CSys).Uy
			p(3) = cSapDataStructures.CoordSystem(CSys).UZ

			' DX is the offset from the origin as a 3 by 1 column; for example, origin (1, 2, 3)
			' and point (4, 2, 3) give (3, 0, 0), which an identity T leaves as local (3, 0, 0).
			DX(1, 1) = gx - p(1)
			DX(2, 1) = gy - p(2)
			DX(3, 1) = gz - p(3)

			Dim baseT As Object
			baseT = cSapDataStructures.CoordSystem(CSys).T
			R = CType(baseT, Double(,))
			MatTrans(T, R, 3, 3)
			MatMul(T, DX, DR, 3, 1, 3)

		Else

			' Otherwise the object's own local system is used, with its origin at the first point
			' of the object; lines and cables both read LineObjects.
			Select Case ObjType
				Case eItemType.POINT
					p(1) = cSapDataStructures.PointObjects(obj).gx
					p(2) = cSapDataStructures.PointObjects(obj).gy
					p(3) = cSapDataStructures.PointObjects(obj).gz
				Case eItemType.LINE, eItemType.CABLE
					p(1) = cSapDataStructures.PointObjects(cSapDataStructures.LineObjects(obj).Point(1)).gx
					p(2) = cSapDataStructures.PointObjects(cSapDataStructures.LineObjects(obj).Point(1)).gy
					p(3) = cSapDataStructures.PointObjects(cSapDataStructures.LineObjects(obj).Point(1)).gz
				Case eItemType.AREA
					p(1) = cSapDataStructures.PointObjects(cSapDataStructures.AreaObjects(obj).Point(1)).gx
					p(2) = cSapDataStructures.PointObjects(cSapDataStructures.AreaObjects(obj).Point(1)).gy
					p(3) = cSapDataStructures.PointObjects(cSapDataStructures.AreaObjects(obj).Point(1)).gz
				Case eItemType.SOLID
					p(1) = cSapDataStructures.PointObjects(cSapDataStructures.SolidObjects(obj).Point(1)).gx
					p(2) = cSapDataStructures.PointObjects(cSapDataStructures.SolidObjects(obj).Point(1)).gy
					p(3) = cSapDataStructures.PointObjects(cSapDataStructures.SolidObjects(obj).Point(1)).gz
				Case eItemType.LINK
					p(1) = cSapDataStructures.PointObjects(cSapDataStructures.NLLinkObjects(obj).Point(1)).gx
					p(2) = cSapDataStructures.PointObjects(cSapDataStructures.NLLinkObjects(obj).Point(1)).gy
					p(3) = cSapDataStructures.PointObjects(cSapDataStructures.NLLinkObjects(obj).Point(1)).gz
			End Select

			DX(1, 1) = gx - p(1)
			DX(2, 1) = gy - p(2)
			DX(3, 1) = gz - p(3)

			' perform rotation (global into local)
			Select Case ObjType
				' The rotation takes the transpose of the object's tg matrix, in the same way as
				' the named-system branch.
				Case eItemType.POINT
					Dim baseTg2 As Object
					baseTg2 = cSapDataStructures.PointObjects(obj).tg
					R = CType(baseTg2, Double(,))
					MatTrans(T, R, 3, 3)
				Case eItemType.LINE, eItemType.CABLE
					Dim baseTg3 As Object
					baseTg3 = cSapDataStructures.LineObjects(obj).tg
					R = CType(baseTg3, Double(,))
					MatTrans(T, R, 3, 3)
				Case eItemType.AREA
					Dim baseTg4 As Object
					baseTg4 = cSapDataStructures.AreaObjects(obj).tg
					R = CType(baseTg4, Double(,))
					MatTrans(T, R, 3, 3)
				Case eItemType.SOLID
					Dim baseTg5 As Object
					baseTg5 = cSapDataStructures.SolidObjects(obj).tg
					R = CType(baseTg5, Double(,))
					MatTrans(T, R, 3, 3)
				Case eItemType.LINK
					Dim baseTg6 As Object
					baseTg6 = cSapDataStructures.NLLinkObjects(obj).tg
					R = CType(baseTg6, Double(,))
					MatTrans(T, R, 3, 3)
			End Select

			MatMul(T, DX, DR, 3, 1, 3)

		End If

		x = DR(1, 1)
		y = DR(2, 1)
		z = DR(3, 1)

	End Sub

	Public Shared Sub SetProjectedCoor(ByVal i As Integer, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByRef xp As Double, ByRef yp As Double, ByRef Zp As Double, ByRef H As Double, ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY)

		' The view test reads the global window state for i, while the projection itself is
		' computed from the ws argument.
		If cSapDataStructures.ws(i).Display.Orthoview = eOrthoView.ViewNone Then
			xp = x
			yp = y
			Zp = z
			H = 1
		Else
			c2D.SetProjectedCoor(i, x, y, z, xp, yp, Zp, H, ws)
		End If

	End Sub

	Public Shared Sub DrawWideLine(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal color As Integer, ByVal Thick As Integer, Optional ByVal Width As Single = 1, Optional ByVal Transparency As Double = 0)
	End Sub


	Public Shared Sub DrawHinges(ByVal i As Integer, ByVal r As Integer)

	End Sub

	Public Shared Sub ExtrudeLineObject(ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY, ByVal i As Integer, ByVal r As Integer, ByVal seg As Integer, ByVal color As Integer, ByVal Tfactor As Integer, Optional ByVal bFill3DDataOnly As Boolean = False)
		' All arguments are forwarded unchanged to cTinySect.ExtrudeLineObject.
		cTinySect.ExtrudeLineObject(ws, i, r, seg, color, Tfactor, bFill3DDataOnly)
	End Sub

	Public Shared Sub LineContours(ByVal i As Integer, ByVal r As Integer)

	End Sub

	Public Shared Sub DrawEnergyValues(ByVal i As Integer, ByVal r As Integer, ByVal ObjectType As String)

	End Sub


	Public Shared Sub DrawForceDiagrams(ByVal i As Integer, ByVal r As Integer, ByVal seg As Integer)

	End Sub

	Public Shared Sub ShrinkObject(ByVal ipw As Integer, ByVal fact As Double, ByVal n As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByVal x4 As Double, ByVal y4 As Double, ByVal h1 As Double, ByVal h2 As Double, ByVal h3 As Double, ByVal h4 As Double)

	End Sub


	Public Shared Sub DrawDeformedFrameObject(ByVal i As Integer, ByVal r As Integer, ByVal color As Integer, ByVal Thick As Integer, ByVal Tfactor As Integer)

	End Sub

End Class
