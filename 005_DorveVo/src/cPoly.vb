' Splits a simple polygon in the xy plane into triangles by ear clipping, and shrinks area
' polygons before drawing by moving their corners inward along corner bisectors. PolyTrianglesxy
' numbers the vertices and finds the winding with PolyDirectionxy. It then calls
' PolyRemoveVertexxy np - 2 times; each call picks a corner whose diagonal crosses no edge and
' whose triangle holds no other vertex, appends it to the shared PolyTriangle list and drops the
' middle vertex. ShrinkPolyArea rotates an area's points into its local plane and has
' PolyOffsetAlongBisectors move them, retrying with a halving inset. It keeps the result only if
' PolyCheckxy finds no self-intersection, then maps the points back and projects them.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Public Class cPoly
	
	
	''' <summary>
	''' One clipped triangle, stored as three vertex numbers into the caller's px and py arrays, not
	''' as positions in the shrinking index list.
	''' </summary>
	Public Structure TYTriangles
		Dim j1 As Integer
		Dim j2 As Integer
		Dim j3 As Integer
	End Structure
    ''' <summary>
    ''' Count of triangles in PolyTriangle; PolyTrianglesxy resets it to zero and each
    ''' PolyRemoveVertexxy call that clips adds one, so a full run on np vertices leaves np - 2.
    ''' </summary>
    Public Shared NumberPolyTriangles As Integer
    ''' <summary>
    ''' Triangle list indexed from 1, with slot 0 never written; it is shared by all callers, and
    ''' each new run rebuilds it from index 1 by ReDim Preserve.
    ''' </summary>
    Public Shared PolyTriangle() As TYTriangles
	
    ''' <summary>
    ''' Shared slack: it lets nearly straight corners count as convex in the ear test, is the
    ''' shortest edge PolyCheckxy accepts, and is the smallest apex angle PolyOffsetAlongBisectors
    ''' treats as nonzero.
    ''' </summary>
    Public Const tol As Double = 0.000001

    ''' <summary>
    ''' Results go to NumberPolyTriangles and PolyTriangle; px and py are read from index 1 to np
    ''' and are not changed.
    ''' </summary>
    Public Shared Sub PolyTrianglesxy(ByRef px() As Double, ByRef py() As Double, ByRef np As Integer)
        '-------------------------------------------------------------------
        'purpose: triangularize a polygon on the xy plane
        '-------------------------------------------------------------------
        Dim i As Integer
        Dim pp() As Integer
        Dim direction As Integer
        Dim convex As Boolean
        Dim n As Integer
        '-------------------------------------------------------------------
        NumberPolyTriangles = 0
        ' Errors are trapped only when xApplication.ProgramForRelease is set; otherwise they propagate
        ' to the caller.
        If xApplication.ProgramForRelease Then On Error GoTo L0
        ' pp lists the still-unclipped vertex numbers; it starts as 1..np and loses one entry per
        ' clipped ear, while px and py stay fixed.
        ReDim pp(np)
        For i = 1 To np
            pp(i) = i
        Next
        ' The winding sign tells the ear test which turn direction counts as a convex corner.
        PolyDirectionxy(px, py, np, direction, convex)
        ' n is the live vertex count; PolyRemoveVertexxy lowers it through ByRef on each call.
        n = np
        ' Each pass removes one vertex and adds one triangle; a square (np = 4) gets two passes
        ' and two triangles, the last made of the three vertices left.
        For i = 1 To np - 2
            PolyRemoveVertexxy(pp, px, py, n, direction)
        Next
        Exit Sub
' Reached only when the release trap is on; the count is zeroed so callers see no partial triangle
' list.
L0: 
        xGlobal.PgmMsgBox("Error in triangularizing polygon.", MsgBoxStyle.Exclamation, "", False)
        NumberPolyTriangles = 0
        Exit Sub
    End Sub
    ''' <summary>
    ''' Sums the signed turning angle at every corner of the closed polygon; for a simple polygon
    ''' these add to a full turn whose sign follows the winding, so only the sign is used. Indices
    ''' wrap, so the corners at vertices np and 1 take vertices 1 and 2 as their following points.
    ''' </summary>
    Public Shared Sub PolyDirectionxy(ByRef px() As Double, ByRef py() As Double, ByRef np As Short, ByRef direction As Short, ByRef convex As Boolean)
        '---------------------------------------------------------------
        'input arguments:
        '   np = number of vertices on the polygon
        '   px, py =array of vertices on the polygon in xy plane
        '   **the arrays must be dimensioned as:
        '         -- dim x(np)
        'output arguments:
        '   direction: direction of contour
        '            = 1, counter-clockwise
        '            =-1, clockwise
        '--------------------------------------------------------------
        Dim i As Short
        Dim p1, p2 As Object
        Dim p3 As Short
        Dim angle, TotalAngle As Double
        Dim zz As Double
        Dim Angle1, Angle2 As Double
        convex = True
        TotalAngle = 0
        For i = 1 To np
            p1 = i
            p2 = i + 1
            If p2 > np Then p2 = p2 - np
            p3 = i + 2
            If p3 > np Then p3 = p3 - np
            angle = PolyLineAnglexy(px(p1), py(p1), px(p2), py(p2), px(p3), py(p3))
            TotalAngle = TotalAngle + angle
        Next
        If TotalAngle < 0 Then
            direction = -1
        Else
            direction = 1
        End If
    End Sub
    ''' <summary>
    ''' Returns the turn from edge 1→2 to edge 2→3: zz is the cross product and dj the dot product
    ''' of the two edge vectors, both handed to xMath.ATN2. Example: (0,0), (1,0), (1,1) gives edges
    ''' (1,0) and (0,1), zz = 1 and dj = 0, a left turn.
    ''' </summary>
    Public Shared Function PolyLineAnglexy(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef x3 As Double, ByRef y3 As Double) As Double
        Dim xi, xj As Double
        Dim yi, yj As Double
        Dim di, dj As Double
        Dim zz As Double
        xi = x2 - x1
        yi = y2 - y1
        xj = x3 - x2
        yj = y3 - y2
        zz = xi * yj - xj * yi
        dj = xi * xj + yi * yj
        PolyLineAnglexy = xMath.ATN2(zz, dj)
    End Function
    ''' <summary>
    ''' Clips one ear from the live list pp(1..np); np here is the caller's running count, and both
    ''' pp and np are updated in place. The triangle is recorded with vertex numbers taken from pp,
    ''' so its entries stay valid after later removals.
    ''' </summary>
    Public Shared Sub PolyRemoveVertexxy(ByRef pp() As Integer, ByRef px() As Double, ByRef py() As Double, ByRef np As Integer, ByRef direction As Integer)
        Dim TP As TYTriangles
        Dim LineAngle As Double
        Dim i, j1, j2, j3 As Integer
        Dim k As Integer
        ' Fewer than three live vertices leaves nothing to clip, and no triangle is added.
        If np < 3 Then Exit Sub
        ' With three vertices left they form the final triangle without testing.
        If np = 3 Then
            j1 = 1 : j2 = 2 : j3 = 3
        Else
            ' Scans positions i, i+1, i+2 (wrapping) and stops at the first corner that is convex
            ' for the winding, whose diagonal j1-j3 crosses no other edge, and whose triangle
            ' holds no other live vertex. If none qualifies, the loop ends holding positions np, 1
            ' and 2, and that corner is clipped.
            For i = 1 To np
                j1 = i
                j2 = i + 1
                If j2 > np Then j2 = j2 - np
                j3 = i + 2
                If j3 > np Then j3 = j3 - np
                LineAngle = PolyLineAnglexy(px(pp(j1)), py(pp(j1)), px(pp(j2)), py(pp(j2)), px(pp(j3)), py(pp(j3)))
                ' Multiplying by direction makes a convex corner positive for either winding; the
                ' -tol bound also accepts corners that are straight within tolerance.
                If LineAngle * direction > -tol Then
                    ' Both tests take vertex numbers (pp values), since they compare against pp
                    ' entries.
                    If Not PolyFindLineIntersectionxy(pp, px, py, np, pp(j1), pp(j3)) Then
                        If Not PolyFindPointinTrianglexy(pp, px, py, np, pp(j1), pp(j2), pp(j3)) Then
                            Exit For
                        End If
                    End If
                End If
            Next
        End If
        'create polygon triangle...
        NumberPolyTriangles = NumberPolyTriangles + 1
        ReDim Preserve PolyTriangle(NumberPolyTriangles)
        PolyTriangle(NumberPolyTriangles).j1 = pp(j1)
        PolyTriangle(NumberPolyTriangles).j2 = pp(j2)
        PolyTriangle(NumberPolyTriangles).j3 = pp(j3)
        ' Removes position j2 by shifting later entries down; when j2 = np nothing shifts and the
        ' decrement below drops it. Example: pp = (1,2,3,4) with j2 = 2 becomes (1,3,4).
        For i = 1 To np - 1
            If i = j2 Then
                For k = j2 To np - 1
                    pp(k) = pp(k + 1)
                Next
                Exit For
            End If
        Next
        np = np - 1
        Exit Sub
    End Sub
    ''' <summary>
    ''' Reports whether any live vertex other than the three corners lies inside or on the triangle
    ''' j1, j2, j3 (vertex numbers). FindArea gets the third corner twice, so its four-sided test
    ''' collapses to a triangle, and a border width of zero, so only points exactly on an edge count
    ''' as on the border.
    ''' </summary>
    Public Shared Function PolyFindPointinTrianglexy(ByRef pp() As Integer, ByRef px() As Double, ByRef py() As Double, ByRef np As Integer, ByRef j1 As Integer, ByRef j2 As Integer, ByRef j3 As Integer) As Boolean
        'find if any point is in the triangle defined by (j1,j2,j3)
        Dim i, j, ip As Integer
        Dim FoundPoint As Boolean
        Dim xip, yip, x1, y1, x2, y2, x3, y3 As Double
        Dim dis As Double
        PolyFindPointinTrianglexy = False
        FoundPoint = False
        x1 = px(j1)
        y1 = py(j1)
        x2 = px(j2)
        y2 = py(j2)
        x3 = px(j3)
        y3 = py(j3)
        For j = 1 To np
            i = pp(j)
            If i = j1 Or i = j2 Or i = j3 Then GoTo L1
            xip = px(i)
            yip = py(i)
            If FindArea(xip, yip, x1, y1, x2, y2, x3, y3, x3, y3, dis, 0.0#) Then
                FoundPoint = True
                Exit For
            End If
L1: 
        Next
        PolyFindPointinTrianglexy = FoundPoint
    End Function
    ''' <summary>
    ''' Tests whether (x, Y) lies in quadrilateral 1-2-3-4, or in triangle 1-2-3 when corner 4
    ''' equals corner 3. Inside means all nonzero edge-side signs agree; failing that, the point is
    ''' accepted when FindLine finds it within db of an edge. dis holds the distance from the last
    ''' FindLine call made, and a point exactly on an edge line gives a zero sign that counts toward
    ''' neither side.
    ''' </summary>
    Public Shared Function FindArea(ByRef x As Double, ByRef Y As Double, ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef x3 As Double, ByRef y3 As Double, ByRef x4 As Double, ByRef y4 As Double, ByRef dis As Double, ByVal db As Double) As Boolean
        Dim Pos, Neg As Integer
        Dim cross As Single
        Dim rd As Double

        FindArea = False
        dis = 0.0#

        'Find area of 4 corner
        Pos = 0
        Neg = 0

        cross = System.Math.Sign(GetAreaCross(x, Y, x1, y1, x2, y2))
        If (cross > 0) Then Pos = Pos + 1
        If (cross < 0) Then Neg = Neg + 1
        cross = System.Math.Sign(GetAreaCross(x, Y, x2, y2, x3, y3))
        If (cross > 0) Then Pos = Pos + 1
        If (cross < 0) Then Neg = Neg + 1

        ' A repeated corner 3 = 4 would make a zero-length edge whose sign is always zero, so it
        ' is skipped and edge 4-1 closes the triangle as 3-1.
        If Not (x3 = x4 And y3 = y4) Then
            cross = System.Math.Sign(GetAreaCross(x, Y, x3, y3, x4, y4))
            If (cross > 0) Then Pos = Pos + 1
            If (cross < 0) Then Neg = Neg + 1
        End If

        cross = System.Math.Sign(GetAreaCross(x, Y, x4, y4, x1, y1))
        If (cross > 0) Then Pos = Pos + 1
        If (cross < 0) Then Neg = Neg + 1


        'All Pos or All Neg to the same side and return
        If (Pos > 0 And Neg = 0) Or (Pos = 0 And Neg > 0) Then
            FindArea = True

            'Find line 1-2
        ElseIf FindLine(x, Y, x1, y1, x2, y2, dis, rd, db) Then
            FindArea = True
            'Find line 2-3
        ElseIf FindLine(x, Y, x2, y2, x3, y3, dis, rd, db) Then
            FindArea = True
            'Find line 3-4
        ElseIf FindLine(x, Y, x3, y3, x4, y4, dis, rd, db) Then
            FindArea = True
            'Find line 4-1
        ElseIf FindLine(x, Y, x4, y4, x1, y1, dis, rd, db) Then
            FindArea = True
        End If
    End Function
    ''' <summary>
    ''' Example: a = (0,0), b = (1,0), point (0,1): X0 = 1, Y0 = 0, X10 = 0, Y10 = 1, giving 1, so
    ''' the point is to the left.
    ''' </summary>
    Public Shared Function GetAreaCross(ByRef X As Double, ByRef Y As Double, ByRef XI As Double, ByRef YI As Double, ByRef xj As Double, ByRef yj As Double) As Double
        Dim X0, Y0, X10, Y10 As Double
        X0 = xj - XI
        Y0 = yj - YI
        X10 = X - XI
        Y10 = Y - YI
        'Z-component of cross product of vectors ab and ac
        GetAreaCross = X0 * Y10 - X10 * Y0
        'GetAreaCross<0 right side of ab
        'GetAreaCross>0 left side of ab
    End Function
    ''' <summary>
    ''' Returns True when (xp, yp) is within db of the segment: it must fall in the segment's
    ''' bounding box widened by db, and its perpendicular distance to the line must not exceed db.
    ''' dis gets that distance, or the distance to XI, YI for a zero-length segment; RD gets the
    ''' projection's fraction along the segment clamped to 0..1, and both stay 0 on a bounding-box
    ''' exit. Example: segment (0,0)-(4,0), point (1, 0.5), db = 1: dis = 0.5, RD = 0.25, True.
    ''' </summary>
    Public Shared Function FindLine(ByRef xp As Double, ByRef yp As Double, ByRef XI As Double, ByRef YI As Double, ByRef xj As Double, ByRef yj As Double, ByRef dis As Double, ByRef RD As Double, ByRef db As Double) As Boolean
        'XI,YI and xj,yj are the points defining the line
        Dim L As Double
        Dim X0, Y0, X10, Y10, Dis0 As Double
        Dim Xmin, Xmax, Ymin, Ymax As Double
        FindLine = False
        dis = 0.0#
        RD = 0.0#
        'make sure x is between xi and xj
        If XI < xj Then
            Xmin = XI - db
            Xmax = xj + db
        Else
            Xmin = xj - db
            Xmax = XI + db
        End If
        If xp < Xmin Or xp > Xmax Then
            Exit Function
        End If
        'make sure y is between yi and yj
        If YI < yj Then
            Ymin = YI - db
            Ymax = yj + db
        Else
            Ymin = yj - db
            Ymax = YI + db
        End If
        If yp < Ymin Or yp > Ymax Then
            Exit Function
        End If

        X0 = xj - XI
        Y0 = yj - YI
        L = System.Math.Sqrt(X0 * X0 + Y0 * Y0)
        X10 = xp - XI
        Y10 = yp - YI
        Dis0 = System.Math.Sqrt(X10 * X10 + Y10 * Y10)

        'Perpendicular distance= 2*Area/Lineleng
        If L = 0 Then
            dis = Dis0
        Else
            dis = System.Math.Abs((X0 * Y10 - X10 * Y0) / L)
        End If

        'Relative distance
        RD = 0
        If L <> 0 Then
            RD = (X0 * X10 + Y0 * Y10) / (L * L)
            If RD < 0.0# Then
                RD = 0.0#
            ElseIf RD > 1.0# Then
                RD = 1.0#
            End If
        End If

        If dis > db Then
            Exit Function
        End If
        FindLine = True
    End Function
    ''' <summary>
    ''' Returns True if segment j1-j3 (vertex numbers) meets any edge of the live polygon pp(1..np),
    ''' including the closing edge from pp(np) back to pp(1). Edges touching either endpoint are
    ''' skipped because they share a vertex with the segment; the intersection point xx, yy is
    ''' discarded.
    ''' </summary>
    Public Shared Function PolyFindLineIntersectionxy(ByRef pp() As Integer, ByRef px() As Double, ByRef py() As Double, ByRef np As Integer, ByRef j1 As Integer, ByRef j3 As Integer) As Boolean
        Dim j, jj, jP1 As Integer
        Dim FoundIntersection As Boolean
        Dim xi, xj, x1, x2, yi, yj, y1, y2, xx, yy As Double
        FoundIntersection = False
        x1 = px(j1)
        y1 = py(j1)
        x2 = px(j3)
        y2 = py(j3)
        For jj = 1 To np
            j = pp(jj)
            If jj < np Then
                jP1 = pp(jj + 1)
            Else
                jP1 = pp(1)
            End If
            If j = j1 Or jP1 = j1 Then GoTo L2
            If j = j3 Or jP1 = j3 Then GoTo L2
            xi = px(j)
            yi = py(j)
            xj = px(jP1)
            yj = py(jP1)
            If xMath.FindIntersectionPoint(x1, y1, x2, y2, xi, yi, xj, yj, xx, yy) Then
                FoundIntersection = True
                Exit For
            End If
L2: 
        Next
        PolyFindLineIntersectionxy = FoundIntersection
        Exit Function
    End Function
    ''' <summary>
    ''' Picks a drawing inset from the area object's 3-D edge lengths around its closed loop: 2% of
    ''' the mean edge, no more than 40% of the shortest edge, and at least OffsetMin. Example: a 10
    ''' by 10 square gives mean 10 and Offset 0.2; with OffsetMin 0.5 the result is 0.5.
    ''' </summary>
    Public Shared Sub GetPolyShrinkOffset(ByRef r As Integer, ByRef OffsetMin As Double, ByRef Offset As Double, ByVal AreaObject As SAP2000Form.S_AREAOBJECTS)
        Dim x1, x2 As Double
        Dim y1, y2 As Double
        Dim z1, z2 As Double
        Dim Dis As Double
        Dim AveDis As Double
        Dim MinDis As Double
        Dim i As Integer
        AveDis = 0.0#
        ' Starts far above any edge length so the first edge sets MinDis.
        MinDis = 1.0E+30
        For i = 1 To AreaObject.numpnts
            x1 = cSapDataStructures.PointObjects(AreaObject.point(i)).x
            y1 = cSapDataStructures.PointObjects(AreaObject.point(i)).y
            z1 = cSapDataStructures.PointObjects(AreaObject.point(i)).z
            If i = AreaObject.numpnts Then
                x2 = cSapDataStructures.PointObjects(AreaObject.point(1)).x
                y2 = cSapDataStructures.PointObjects(AreaObject.point(1)).y
                z2 = cSapDataStructures.PointObjects(AreaObject.point(1)).z
            Else
                x2 = cSapDataStructures.PointObjects(AreaObject.point(i + 1)).x
                y2 = cSapDataStructures.PointObjects(AreaObject.point(i + 1)).y
                z2 = cSapDataStructures.PointObjects(AreaObject.point(i + 1)).z
            End If
            Dis = System.Math.Sqrt(System.Math.Pow(x2 - x1, 2) + System.Math.Pow(y2 - y1, 2) + System.Math.Pow(z2 - z1, 2))
            AveDis = AveDis + Dis
            If Dis < MinDis Then
                MinDis = Dis
            End If
        Next
        AveDis = AveDis / AreaObject.numpnts
        Offset = 0.02 * AveDis
        If 0.4 * MinDis < Offset Then Offset = 0.4 * MinDis
        If Offset < OffsetMin Then Offset = OffsetMin
    End Sub
    ''' <summary>
    ''' Builds drawing coordinates for an area element (IsElement True) or an area object; both
    ''' branches run the same steps on their own point table. qx, qy, qz and qh are reallocated here
    ''' and returned: with DoNotProject they receive the shrunk global coordinates, otherwise
    ''' c2D.SetProjectedCoor fills them using i and ws.
    ''' </summary>
    Public Shared Sub ShrinkPolyArea(ByRef i As Integer, ByRef r As Integer, ByRef Offset As Double, ByRef itag As Integer, ByRef IsElement As Boolean, ByVal areaObject As SAP2000Form.S_AREAOBJECTS, ByVal AreaElement As SAP2000Form.TYAREAELEMENT, ByVal ws As SAP2000Form.WINDOWSTATEARRAY, ByRef qx() As Double, ByRef qy() As Double, ByRef qz() As Double, ByRef qh() As Double, Optional ByRef DoNotProject As Boolean = False)
        'purpose: shinks polygon prior to drawing
        'based on offset distance
        Dim p(3, 3) As Double
        Dim xp(3, 1) As Double
        Dim pp(3, 1) As Double
        Dim px() As Double
        Dim py() As Double
        Dim pz() As Double
        Dim x1() As Double
        Dim y1() As Double
        Dim z1() As Double
        Dim x() As Double
        Dim y() As Double
        Dim z() As Double
        Dim SelectedVertex() As Boolean
        Dim DistanceMin As Double
        Dim OffsetDistance As Double
        Dim j, np As Integer
        Dim OffsetType As Integer
        Dim OffsetMin As Double
        Dim NumberOfTries As Integer
        If IsElement Then
            xGlobal.Memory1Double(px, AreaElement.numpnts)
            xGlobal.Memory1Double(py, AreaElement.numpnts)
            xGlobal.Memory1Double(pz, AreaElement.numpnts)
            xGlobal.Memory1Double(x, AreaElement.numpnts)
            xGlobal.Memory1Double(y, AreaElement.numpnts)
            xGlobal.Memory1Double(z, AreaElement.numpnts)
            xGlobal.Memory1Double(qx, AreaElement.numpnts)
            xGlobal.Memory1Double(qy, AreaElement.numpnts)
            xGlobal.Memory1Double(qz, AreaElement.numpnts)
            xGlobal.Memory1Double(qh, AreaElement.numpnts)

            ' p is the transpose of T; multiplying points by it maps them into the area's local
            ' axes so the inset works in 2-D, and T maps them back afterward, which undoes the
            ' first step when T is orthonormal.
            xMath.MatTrans(p, AreaElement.T, 3, 3)
            For j = 1 To AreaElement.numpnts
                xp(1, 1) = cSapDataStructures.PointElement(AreaElement.point(j)).x
                xp(2, 1) = cSapDataStructures.PointElement(AreaElement.point(j)).y
                xp(3, 1) = cSapDataStructures.PointElement(AreaElement.point(j)).z
                xMath.MatMul(p, xp, pp, 3, 1, 3)
                x(j) = pp(1, 1)
                y(j) = pp(2, 1)
                z(j) = pp(3, 1)
            Next
            ' Shortest edge in the local plane, starting from the closing edge from the last point
            ' to the first.
            DistanceMin = System.Math.Sqrt(System.Math.Pow(x(AreaElement.numpnts) - x(1), 2) + System.Math.Pow(y(AreaElement.numpnts) - y(1), 2))
            For j = 1 To AreaElement.numpnts - 1
                If DistanceMin > System.Math.Sqrt(System.Math.Pow(x(j + 1) - x(j), 2) + System.Math.Pow(y(j + 1) - y(j), 2)) Then
                    DistanceMin = System.Math.Sqrt(System.Math.Pow(x(j + 1) - x(j), 2) + System.Math.Pow(y(j + 1) - y(j), 2))
                End If
            Next
            ' Inset is the smaller of a third of the shortest edge and the requested Offset; for
            ' example, shortest edge 3 with Offset 0.5 gives 0.5.
            OffsetDistance = DistanceMin / 3
            If OffsetDistance > Offset Then OffsetDistance = Offset
            np = AreaElement.numpnts
            ' The unshrunk local coordinates are kept so they can be restored if every try fails.
            x1 = VB6.CopyArray(x)
            y1 = VB6.CopyArray(y)
            NumberOfTries = 0
            ' Up to five tries, each passing minus half the current inset and halving it after a
            ' failure: an inset of 0.5 passes -0.25, -0.125, -0.0625, -0.03125 and -0.015625.
            ' After the fifth failure the unshrunk outline is used.
            Do 
                OffsetType = 0
                OffsetMin = -OffsetDistance / 2.0#
                If PolyOffsetAlongBisectors(x, y, np, OffsetType, SelectedVertex, OffsetMin) Then Exit Do
                NumberOfTries = NumberOfTries + 1
                If NumberOfTries >= 5 Then
                    x = VB6.CopyArray(x1)
                    y = VB6.CopyArray(y1)
                    Exit Do
                End If
                OffsetDistance = OffsetDistance / 2
            Loop 
            '   transform back values
            For j = 1 To AreaElement.numpnts
                ' z keeps the local out-of-plane values from the forward transform; only x and y
                ' were offset.
                xp(1, 1) = x(j)
                xp(2, 1) = y(j)
                xp(3, 1) = z(j)
                xMath.MatMul(AreaElement.T, xp, pp, 3, 1, 3)
                px(j) = pp(1, 1)
                py(j) = pp(2, 1)
                pz(j) = pp(3, 1)
                ' qh is left as allocated when DoNotProject is set.
                If DoNotProject Then
                    qx(j) = px(j)
                    qy(j) = py(j)
                    qz(j) = pz(j)
                Else
                    c2D.SetProjectedCoor(i, px(j), py(j), pz(j), qx(j), qy(j), qz(j), qh(j), ws)
                End If
            Next
        Else
            ' Same sequence as the element branch, reading PointObjects through the area object's
            ' point list and transform.
            xGlobal.Memory1Double(px, areaObject.numpnts)
            xGlobal.Memory1Double(py, areaObject.numpnts)
            xGlobal.Memory1Double(pz, areaObject.numpnts)
            xGlobal.Memory1Double(x, areaObject.numpnts)
            xGlobal.Memory1Double(y, areaObject.numpnts)
            xGlobal.Memory1Double(z, areaObject.numpnts)
            xGlobal.Memory1Double(qx, areaObject.numpnts)
            xGlobal.Memory1Double(qy, areaObject.numpnts)
            xGlobal.Memory1Double(qz, areaObject.numpnts)
            xGlobal.Memory1Double(qh, areaObject.numpnts)

            xMath.MatTrans(p, areaObject.T, 3, 3)
            For j = 1 To areaObject.numpnts
                xp(1, 1) = cSapDataStructures.PointObjects(areaObject.point(j)).x
                xp(2, 1) = cSapDataStructures.PointObjects(areaObject.point(j)).y
                xp(3, 1) = cSapDataStructures.PointObjects(areaObject.point(j)).z
                xMath.MatMul(p, xp, pp, 3, 1, 3)
                x(j) = pp(1, 1)
                y(j) = pp(2, 1)
                z(j) = pp(3, 1)
            Next
            DistanceMin = System.Math.Sqrt(System.Math.Pow(x(areaObject.numpnts) - x(1), 2) + System.Math.Pow(y(areaObject.numpnts) - y(1), 2))
            For j = 1 To areaObject.numpnts - 1
                If DistanceMin > System.Math.Sqrt(System.Math.Pow(x(j + 1) - x(j), 2) + System.Math.Pow(y(j + 1) - y(j), 2)) Then
                    DistanceMin = System.Math.Sqrt(System.Math.Pow(x(j + 1) - x(j), 2) + System.Math.Pow(y(j + 1) - y(j), 2))
                End If
            Next
            OffsetDistance = DistanceMin / 3
            If OffsetDistance > Offset Then OffsetDistance = Offset
            np = areaObject.numpnts
            x1 = VB6.CopyArray(x)
            y1 = VB6.CopyArray(y)
            NumberOfTries = 0
            Do 
                OffsetType = 0
                OffsetMin = -OffsetDistance / 2.0#
                If PolyOffsetAlongBisectors(x, y, np, OffsetType, SelectedVertex, OffsetMin) Then Exit Do
                NumberOfTries = NumberOfTries + 1
                If NumberOfTries >= 5 Then
                    x = VB6.CopyArray(x1)
                    y = VB6.CopyArray(y1)
                    Exit Do
                End If
                OffsetDistance = OffsetDistance / 2
            Loop 
            '   transform back values
            For j = 1 To areaObject.numpnts
                xp(1, 1) = x(j)
                xp(2, 1) = y(j)
                xp(3, 1) = z(j)
                xMath.MatMul(areaObject.T, xp, pp, 3, 1, 3)
                px(j) = pp(1, 1)
                py(j) = pp(2, 1)
                pz(j) = pp(3, 1)
                If DoNotProject Then
                    qx(j) = px(j)
                    qy(j) = py(j)
                    qz(j) = pz(j)
                Else
                    c2D.SetProjectedCoor(i, px(j), py(j), pz(j), qx(j), qy(j), qz(j), qh(j), ws)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Works on private copies px and py and writes xx and yy back only when PolyCheckxy accepts
    ''' the result, so a False return leaves the input unchanged. Edge directions are taken from
    ''' unmoved points, so moving vertex i does not change the corners after it.
    ''' </summary>
    Public Shared Function PolyOffsetAlongBisectors(ByRef xx() As Double, ByRef yy() As Double, ByRef np As Integer, ByRef OffsetType As Integer, ByRef Selected() As Boolean, ByRef Offset As Double) As Boolean
        ' offsets polygon along bisectors of adjacent boundaries;
        ' lines connecting offset points are parallel to the original
        ' boundary, but move toward (or past) the center of the polygon;
        ' since the internal angles in general will not all be equal,
        ' the offset distance is adjusted so as to always attain
        ' the specified offset from the original boundary;
        '   Offset>0 shrinks polygon
        '   Offset<0 expands polygon
        '   OffsetType       -1 = offset internal vertices only
        '                     0 = offset all vertices...Selected not used
        '                     1 = offset vertices of selected contours
        '                     2 = offset only selected vertices
        Dim i, ii, PrevCorner As Integer
        Dim Angle, Hofs, MagOutward, Temp, SinHalfAngle As Double
        Dim Dx, Dy, DxNext, DyNext As Double
        Dim Outward(3), OutwardNext(3), OutwardMag(3), Normal(3) As Double
        Dim crossp As Double
        Dim Selecti As Boolean
        Dim Internal As Boolean
        Dim OffsetOK As Boolean
        Dim InDS As Integer
        Dim direction As Integer
        Dim PXcur As Double
        Dim PYcur As Double
        Dim PXnext As Double
        Dim PYnext As Double
        Dim pxsave As Double
        Dim pysave As Double
        Dim angleOutward As Double
        Dim magNext As Double
        Dim Xinternal As Double
        Dim Yinternal As Double
        Dim convex As Boolean
        Dim px(), py() As Double
        PolyOffsetAlongBisectors = False
        ReDim px(np)
        ReDim py(np)
        For i = 1 To np
            px(i) = xx(i)
            py(i) = yy(i)
        Next i
        ' The first vertex is saved because px(1) moves in the first pass, while the last vertex
        ' still needs its original position as its next point.
        pxsave = px(1)
        pysave = py(1)
        PXcur = px(np)
        PYcur = py(np)
        Xinternal = px(1)
        Yinternal = py(1)
        ' Seeds OutwardNext with the closing edge from the last vertex to the first, so the first
        ' pass sees it negated as its incoming direction; if that vector cannot be formed the
        ' function returns False at once.
        If Not xMath.Vector(OutwardNext, crossp, PXcur, PYcur, 0.0#, Xinternal, Yinternal, 0.0#) Then Exit Function
        PolyDirectionxy(px, py, np, direction, convex)
        For i = 1 To np
            ' Outward is the reversed incoming edge: it points from vertex i back toward the
            ' previous vertex.
            InDS = 1
            Do 
                Outward(InDS) = -OutwardNext(InDS)
                InDS = InDS + 1
            Loop Until InDS > 3
            '       compute output vector from current polyline vertex
            '   to next vertex
            PXcur = px(i)
            PYcur = py(i)
            If i = np Then
                PXnext = pxsave
                PYnext = pysave
            Else
                PXnext = px(i + 1)
                PYnext = py(i + 1)
            End If
            magNext = 0.0#
            angleOutward = 0.0#
            ' If the outgoing vector cannot be formed, vertex i is left in place.
            If Not xMath.Vector(OutwardNext, crossp, PXcur, PYcur, magNext, PXnext, PYnext, angleOutward) Then GoTo L3
            ' first approximate bisector
            Normal(1) = (Outward(1) + OutwardNext(1)) / 2.0#
            Normal(2) = (Outward(2) + OutwardNext(2)) / 2.0#
            MagOutward = System.Math.Sqrt(System.Math.Pow(Normal(1), 2) + System.Math.Pow(Normal(2), 2))
            ' if polylines form 180 deg angle, then bisector too short, so
            ' deal specially
            If MagOutward < 0.0001 Then
                If direction > 0 Then
                    Normal(1) = -Outward(2)
                    Normal(2) = Outward(1)
                Else
                    Normal(1) = Outward(2)
                    Normal(2) = -Outward(1)
                End If
            Else
                ' reduce bisector to a unit vector
                Normal(1) = Normal(1) / MagOutward
                Normal(2) = Normal(2) / MagOutward
            End If
            ' test if the selected point is to be offset
            OffsetOK = False
            ' OffsetType -1 matches no case here, so with it no vertex moves.
            Select Case OffsetType
                Case 0
                    OffsetOK = True
                Case 1
                    ' get index of previous corner
                    PrevCorner = i - 1
                    If PrevCorner < 1 Then PrevCorner = np
                    ' perform current operation only if
                    ' selected vertices actually selected
                    If Selected(i) Or Selected(PrevCorner) Then OffsetOK = True
                Case 2
                    ' perform operation only if selected vertices selected

                    If Selected(i) Then OffsetOK = True
            End Select
            If Not OffsetOK Then GoTo L3
            ' compute the half angle at the vertex; it is formed
            ' by the prolongation of the inward directed polyline and
            ' the outward directed polyline
            angleOutward = xMath.DotProduct(Outward, OutwardNext)
            Angle = xMath.Arccos(angleOutward)
            ' in cases where the apex angle is close to zero or 180 deg,
            ' there is the possibility of divergence, so try to prevent it
            If Angle < tol Then Angle = 3.1415926535897932
            Temp = Angle
            '       exclude angles greater than 180 degree
            If Temp > 3.1415916535897932 Then GoTo L2
            ' if the angle < 180 deg, the bisector is okay
            ' otherwise, the bisector points in the wrong direction...so:
            ' i.e. if the polygon is now counter clock, then
            ' reverse the bisector
            angleOutward = tol
            ' Normal is scaled by the z component CrossProduct2 returns and by direction, so it
            ' reverses when their product is negative; if CrossProduct2 fails the vertex is not
            ' moved.
            If Not xMath.CrossProduct2(Outward, OutwardNext, OutwardMag, angleOutward, MagOutward) Then GoTo L3
            Normal(1) = OutwardMag(3) * direction * Normal(1)
            Normal(2) = OutwardMag(3) * direction * Normal(2)
L2: 
            ' now compute how far away do we offset

            OffsetOK = False
            Select Case OffsetType
                Case 0, 1
                    ' the following calculation determines
                    ' the amount of offset that results in the perpendicular
                    ' distance between parallel polylines being exactly
                    ' equal to the offset...
                    SinHalfAngle = System.Math.Sin(Angle / 2.0#)
                    ' A half-angle sine of essentially zero would make the division blow up, so
                    ' the vertex is skipped.
                    If System.Math.Abs(SinHalfAngle) < 0.00000000000000000001 Then
                        GoTo L3
                    Else
                        Hofs = Offset / SinHalfAngle
                    End If
                Case 2
                    '           all the selected vertices move the same amount
                    Hofs = Offset
            End Select
            '       parallel offset for calculating next offset of point
            px(i) = px(i) + Hofs * Normal(1)
            py(i) = py(i) + Hofs * Normal(2)
L3: 
        Next i
        '   check if egdes intersect
        If Not PolyCheckxy(px, py, np, False) Then GoTo L1
        For ii = 1 To np
            xx(ii) = px(ii)
            yy(ii) = py(ii)
        Next ii
        PolyOffsetAlongBisectors = True
L1: 
    End Function
    ''' <summary>
    ''' Returns True only if the outline has enough points, no two points coincide within LengthTol
    ''' (a single such pair is repaired by deleting its later point and lowering np), every edge is
    ''' at least tol long, and no two non-adjacent edges intersect. With Line True, two points are
    ''' accepted and the closing edge is left out of the crossing test.
    ''' </summary>
    Public Shared Function PolyCheckxy(ByRef PX() As Double, ByRef py() As Double, ByRef np As Integer, ByRef Line As Boolean) As Boolean
        ' check if polygon, defined in the x-y plane, is simple and properly defined
        Dim n, i, j, k, jstart, jFinish As Integer
        Dim x11, y11, x12, y12, dis0, x1, y1, x2, y2 As Double
        Dim X, Y As Double
        Dim dx, dy, dis As Double
        Dim FoundIdentical As Boolean
        PolyCheckxy = False
        If np < 3 And Not Line Then Exit Function
        If np < 2 Then
            Exit Function
        End If
        ' Only outlines of four or more points are checked for duplicates, so a triangle always
        ' keeps three points.
        If np >= 4 Then
            ' make sure nodes are unique
            FoundIdentical = False
            ' Every pair is compared; a second close pair fails at once, while a single one is
            ' fixed afterward by shifting later points down over it.
            For i = 1 To np - 1
                For j = i + 1 To np
                    dis = System.Math.Sqrt(System.Math.Pow(PX(i) - PX(j), 2) + System.Math.Pow(py(i) - py(j), 2))
                    If dis < cSapDataStructures.Dimensions.LengthTol Then
                        If FoundIdentical Then GoTo L0
                        FoundIdentical = True
                        jstart = j
                    End If
                Next j
            Next i
            If FoundIdentical Then
                np = np - 1
                For j = jstart To np
                    PX(j) = PX(j + 1)
                    py(j) = py(j + 1)
                Next j
            End If
        End If

        ' Line mode stops one edge short so the closing edge is never tested for crossings.
        jFinish = np
        If Line Then jFinish = np - 1
        ' Every edge, the closing edge included, must be at least tol long.
        For j = 1 To np
            x11 = PX(j)
            y11 = py(j)
            If (j < np) Then
                x12 = PX(j + 1)
                y12 = py(j + 1)
            Else
                x12 = PX(1)
                y12 = py(1)
            End If

            dis0 = System.Math.Sqrt(System.Math.Pow(x12 - x11, 2) + System.Math.Pow(y12 - y11, 2))
            If dis0 < tol Then GoTo L0
        Next j

        ' Pairs each edge with every edge two or more places later; j = 1 with k = np is skipped
        ' because those two edges share vertex 1. For a square this tests edges 1-2 against 3-4
        ' and 2-3 against 4-1.
        For j = 1 To np - 2
            x11 = PX(j)
            y11 = py(j)
            x12 = PX(j + 1)
            y12 = py(j + 1)

            For k = j + 2 To jFinish
                If (j = 1) And (k = np) Then GoTo L1
                x2 = PX(k)
                y2 = py(k)
                If (k < np) Then
                    x1 = PX(k + 1)
                    y1 = py(k + 1)
                Else
                    x1 = PX(1)
                    y1 = py(1)
                End If

                If xMath.FindIntersectionPoint(x11, y11, x12, y12, x2, y2, x1, y1, X, Y) Then GoTo L0
L1: 
            Next k
        Next j
        PolyCheckxy = True
        Exit Function
' Every failure path lands here with the result still False.
L0: 
    End Function
End Class
