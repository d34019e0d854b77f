' Static geometry and matrix helpers: point-on-line and click hit tests, 2D segment intersection,
' angle and arccos helpers, 3x3 transpose and multiply, and conversion between global coordinates
' and the local axes of a coordinate system or a model object. Most vectors and matrices are
' indexed from 1, so index 0 is left unused and arrays are declared (3) or (3,3). PointOnLine and
' PointOnLine2 chain DistanceFromPointToLine, Vector, VectorS and DotProduct, and FindAreaClick
' builds on GetAreaCross and FindLineClick. CoordinatesGet2 and CoordinatesSet2 read the shared
' tables in cSapDataStructures and use MatTrans and MatMul. The whole class is compiled only when
' EXCLUDE_PDELTA is not defined.
#If Not EXCLUDE_PDELTA Then

''' <summary>
''' Every member is Shared except MatEqual2, which needs an instance to be called.
''' </summary>
Public Class xMath

    '    Constants and Variables

    Public Const tol As Double = 1.0E-06  ' Tolerance used in comparing two doubles
    ''' <summary>
    ''' FindInterSection and DistanceFromPointToLine use atol to treat a determinant or a line
    ''' length as zero.
    ''' </summary>
    Public Const atol As Double = 1.0E-20 ' Tolerance used in checking for zero



    '    Geometric Operations

    Public Shared Function PointOnLine(ByRef x As Double, _
        ByRef y As Double, ByRef z As Double, ByRef XI As Double, ByRef YI As Double, ByRef zi As Double, _
        ByRef xj As Double, ByRef yj As Double, ByRef zj As Double, ByRef angletol As Double, _
        ByRef DistTol As Double, ByRef RD As Double, Optional ByRef allowoutside As Boolean = False) As Boolean
        'This function returns TRUE if point with coordinates (X,Y,Z) is on the line connecting
        'points i and j within a tolerance. 
        'The returned value RD is the normalized distance from Point i
        'The input variable AngleTol is the angle tolerance between the line's
        'vector and the line connecting the point to iNode or iNode to Pt in degrees.
        'The input variable DistTol is the allowable distance from any point on the line to
        'the point (x, y, z)
        Dim V As Double, c As Double, Dot1 As Double, Dot2 As Double
        ' ok receives the VectorS results but is never tested.
        Dim ok As Boolean
        Dim v1(3) As Double, v2(3) As Double, vl(3) As Double
        PointOnLine = False
        RD = 0.0#
        ' First gate: the perpendicular distance to the infinite line comes back in c, and the
        ' unclamped projection parameter comes back in RD.
        If Not DistanceFromPointToLine(x, y, z, XI, YI, zi, xj, yj, zj, c, RD) Then Exit Function
        If c > DistTol Then Exit Function
        ' V gets the segment length; a segment shorter than tol fails here, before any division by
        ' V.
        If Not Vector(vl, V, XI, YI, zi, _
                         xj, yj, zj) Then Exit Function
        If (Not allowoutside) Then
            ' The allowed overrun past each end is a tenth of DistTol, turned into a fraction of
            ' the length; with V = 10 and DistTol = 0.5 the slack is 0.005, so RD must lie in
            ' [-0.005, 1.005].
            If RD < (-DistTol * 0.1 / V) Or RD > (1 + DistTol * 0.1 / V) Then
                Exit Function
            End If
        End If
        ' An angle tolerance of exactly 90 degrees skips the direction checks, so the result
        ' depends only on distance and range.
        If angletol = 90 Then
            PointOnLine = True
            Exit Function
        End If
        ' v1 and v2 are unit vectors from each end toward the point; Dot1 and Dot2 receive their
        ' lengths, not dot products.
        ok = VectorS(v1, Dot1, XI, YI, zi, _
                     x, y, z)
        ok = VectorS(v2, Dot2, xj, yj, zj, _
                     x, y, z)

        ' c is reused as a threshold on 1 - |cos|; for angletol = 5 it is about 0.0038, so each
        ' end-to-point direction must be within 5 degrees of the line, either way along it,
        ' because of the Abs.
        c = Math.Abs(1 - Math.Cos(Math.Abs(angletol * Math.PI / 180.0#)))
        If (1 - Math.Abs(DotProduct(v1, vl))) > c Then
            PointOnLine = False
            Exit Function
        End If
        If (1 - Math.Abs(DotProduct(v2, vl))) > c Then
            PointOnLine = False
            Exit Function
        End If
        PointOnLine = True

    End Function

    ''' <summary>
    ''' Turns the global point (gx, gy, gz) into local coordinates: it subtracts an origin, then
    ''' multiplies by the transpose of a rotation matrix. CSys &gt; 0 picks a coordinate system, and
    ''' a negative CSys picks the axes of object obj of kind ObjType.
    ''' </summary>
    Public Shared Sub CoordinatesGet2(ByRef gx As Double, ByRef gy As Double, ByRef gz As Double, _
        ByRef CSys As Int32, ByRef ObjType As Int32, ByRef obj As Int32, _
        ByRef x As Double, ByRef y As Double, ByRef z As Double)

        Dim tm(3, 3) As Double, tmObj(3, 3) As Double, tm1(3, 1) As Double, tr(3, 1) As Double
        Dim RT(3) As Double

        ' CSys is ByRef, so a 0 passed in is changed to 1 for the caller as well.
        If CSys = 0 Then CSys = 1

        If CSys > 0 Then
            RT(1) = cSapDataStructures.CoordSystem(CSys).Ux
            RT(2) = cSapDataStructures.CoordSystem(CSys).Uy
            RT(3) = cSapDataStructures.CoordSystem(CSys).UZ
            tr(1, 1) = gx - RT(1)
            tr(2, 1) = gy - RT(2)
            tr(3, 1) = gz - RT(3)
            ' Multiplying by the transpose of T maps global offsets onto the system's axes.
            MatTrans(tm, cSapDataStructures.CoordSystem(CSys).T, 3, 3)
            MatMul(tm, tr, tm1, 3, 1, 3)
        Else
            ' For objects, the local origin is the object's own point, or the first point of a
            ' line, area, solid or link object; ObjType 14 is handled exactly like LINE.
            If ObjType = eItemType.POINT Then
                RT(1) = cSapDataStructures.PointObjects(obj).gx
                RT(2) = cSapDataStructures.PointObjects(obj).gy
                RT(3) = cSapDataStructures.PointObjects(obj).gz
            ElseIf ObjType = eItemType.LINE Or ObjType = 14 Then
                RT(1) = cSapDataStructures.PointObjects(cSapDataStructures.LineObjects(obj).point(1)).gx
                RT(2) = cSapDataStructures.PointObjects(cSapDataStructures.LineObjects(obj).point(1)).gy
                RT(3) = cSapDataStructures.PointObjects(cSapDataStructures.LineObjects(obj).point(1)).gz
            ElseIf ObjType = eItemType.AREA Then
                RT(1) = cSapDataStructures.PointObjects(cSapDataStructures.AreaObjects(obj).point(1)).gx
                RT(2) = cSapDataStructures.PointObjects(cSapDataStructures.AreaObjects(obj).point(1)).gy
                RT(3) = cSapDataStructures.PointObjects(cSapDataStructures.AreaObjects(obj).point(1)).gz
            ElseIf ObjType = eItemType.SOLID Then
                RT(1) = cSapDataStructures.PointObjects(cSapDataStructures.SolidObjects(obj).point(1)).gx
                RT(2) = cSapDataStructures.PointObjects(cSapDataStructures.SolidObjects(obj).point(1)).gy
                RT(3) = cSapDataStructures.PointObjects(cSapDataStructures.SolidObjects(obj).point(1)).gz
            ElseIf ObjType = eItemType.LINK Then
                RT(1) = cSapDataStructures.PointObjects(cSapDataStructures.NLLinkObjects(obj).point(1)).gx
                RT(2) = cSapDataStructures.PointObjects(cSapDataStructures.NLLinkObjects(obj).point(1)).gy
                RT(3) = cSapDataStructures.PointObjects(cSapDataStructures.NLLinkObjects(obj).point(1)).gz
            End If

            ' If ObjType matches no branch, RT stays zero and tm is never filled, so the outputs
            ' come out as 0.
            tr(1, 1) = gx - RT(1)
            tr(2, 1) = gy - RT(2)
            tr(3, 1) = gz - RT(3)

            If ObjType = eItemType.POINT Then
                ' The tg matrix is cloned so that reading it cannot change the object's stored
                ' array.
                tmObj = DirectCast(cSapDataStructures.PointObjects(obj).tg.Clone, Double(,))
            ElseIf ObjType = eItemType.LINE Or ObjType = 14 Then
                tmObj = DirectCast(cSapDataStructures.LineObjects(obj).tg.Clone, Double(,))
            ElseIf ObjType = eItemType.AREA Then
                tmObj = DirectCast(cSapDataStructures.AreaObjects(obj).tg.Clone, Double(,))
            ElseIf ObjType = eItemType.SOLID Then
                tmObj = DirectCast(cSapDataStructures.SolidObjects(obj).tg.Clone, Double(,))
            ElseIf ObjType = eItemType.LINK Then
                tmObj = DirectCast(cSapDataStructures.NLLinkObjects(obj).tg.Clone, Double(,))
            End If

            ' Every branch makes the same call; only whether some type matched matters.
            If ObjType = eItemType.POINT Then
                MatTrans(tm, tmObj, 3, 3)
            ElseIf ObjType = eItemType.LINE Or ObjType = 14 Then
                MatTrans(tm, tmObj, 3, 3)
            ElseIf ObjType = eItemType.AREA Then
                MatTrans(tm, tmObj, 3, 3)
            ElseIf ObjType = eItemType.SOLID Then
                MatTrans(tm, tmObj, 3, 3)
            ElseIf ObjType = eItemType.LINK Then
                MatTrans(tm, tmObj, 3, 3)
            End If

            MatMul(tm, tr, tm1, 3, 1, 3)
        End If

        ' tm1 is a 3x1 column, so only column 1 holds the result.
        x = tm1(1, 1)
        y = tm1(2, 1)
        z = tm1(3, 1)
    End Sub

    ''' <summary>
    ''' Reverse of CoordinatesGet2: the local (x, y, z) is multiplied by T itself, not its
    ''' transpose, and then the origin is added back. The two routines undo each other when T's
    ''' transpose is its inverse.
    ''' </summary>
    Public Shared Sub CoordinatesSet2(ByRef x As Double, ByRef y As Double, ByRef z As Double, _
        ByRef CSys As Int32, ByRef ObjType As Int32, ByRef obj As Int32, _
        ByRef gx As Double, ByRef gy As Double, ByRef gz As Double)
        Dim tm(3, 3) As Double, tm1(3, 1) As Double, tr(3, 1) As Double
        Dim RT(3) As Double

        ' As in CoordinatesGet2, a CSys of 0 is overwritten with 1 through ByRef.
        If CSys = 0 Then CSys = 1

        If CSys > 0 Then
            RT(1) = cSapDataStructures.CoordSystem(CSys).Ux
            RT(2) = cSapDataStructures.CoordSystem(CSys).Uy
            RT(3) = cSapDataStructures.CoordSystem(CSys).UZ
            tr(1, 1) = x
            tr(2, 1) = y
            tr(3, 1) = z
            tm = DirectCast(cSapDataStructures.CoordSystem(CSys).T.Clone, Double(,))
            MatMul(tm, tr, tm1, 3, 1, 3)
        Else
            ' Numeric codes 1, 2 and 3 sit beside eItemType names in the later branches, and 14
            ' again follows the line path.
            If ObjType = 1 Then
                RT(1) = cSapDataStructures.PointObjects(obj).gx
                RT(2) = cSapDataStructures.PointObjects(obj).gy
                RT(3) = cSapDataStructures.PointObjects(obj).gz
            ElseIf ObjType = 2 Or ObjType = 14 Then
                RT(1) = cSapDataStructures.PointObjects(cSapDataStructures.LineObjects(obj).point(1)).gx
                RT(2) = cSapDataStructures.PointObjects(cSapDataStructures.LineObjects(obj).point(1)).gy
                RT(3) = cSapDataStructures.PointObjects(cSapDataStructures.LineObjects(obj).point(1)).gz
            ElseIf ObjType = 3 Then
                RT(1) = cSapDataStructures.PointObjects(cSapDataStructures.AreaObjects(obj).point(1)).gx
                RT(2) = cSapDataStructures.PointObjects(cSapDataStructures.AreaObjects(obj).point(1)).gy
                RT(3) = cSapDataStructures.PointObjects(cSapDataStructures.AreaObjects(obj).point(1)).gz
            ElseIf ObjType = eItemType.SOLID Then
                RT(1) = cSapDataStructures.PointObjects(cSapDataStructures.SolidObjects(obj).point(1)).gx
                RT(2) = cSapDataStructures.PointObjects(cSapDataStructures.SolidObjects(obj).point(1)).gy
                RT(3) = cSapDataStructures.PointObjects(cSapDataStructures.SolidObjects(obj).point(1)).gz
            ElseIf ObjType = eItemType.LINK Then
                RT(1) = cSapDataStructures.PointObjects(cSapDataStructures.NLLinkObjects(obj).point(1)).gx
                RT(2) = cSapDataStructures.PointObjects(cSapDataStructures.NLLinkObjects(obj).point(1)).gy
                RT(3) = cSapDataStructures.PointObjects(cSapDataStructures.NLLinkObjects(obj).point(1)).gz
            End If

            tr(1, 1) = x
            tr(2, 1) = y
            tr(3, 1) = z

            If ObjType = eItemType.POINT Then
                tm = DirectCast(cSapDataStructures.PointObjects(obj).tg.Clone, Double(,))
            ElseIf ObjType = eItemType.LINE Or ObjType = 14 Then
                tm = DirectCast(cSapDataStructures.LineObjects(obj).tg.Clone, Double(,))
            ElseIf ObjType = eItemType.AREA Then
                tm = DirectCast(cSapDataStructures.AreaObjects(obj).tg.Clone, Double(,))
            ElseIf ObjType = eItemType.SOLID Then
                tm = DirectCast(cSapDataStructures.SolidObjects(obj).tg.Clone, Double(,))
            ElseIf ObjType = eItemType.LINK Then
                tm = DirectCast(cSapDataStructures.NLLinkObjects(obj).tg.Clone, Double(,))
            End If

            MatMul(tm, tr, tm1, 3, 1, 3)
        End If

        ' The origin is added at the end for both branches; with a coordinate system, RT is its
        ' (Ux, Uy, UZ).
        gx = tm1(1, 1) + RT(1)
        gy = tm1(2, 1) + RT(2)
        gz = tm1(3, 1) + RT(3)
    End Sub


    ''' <summary>
    ''' Hit test of a 2D point against a quadrilateral, or a triangle when corners 3 and 4 coincide.
    ''' A point counts as a hit if it lies inside, or within dM of any edge.
    ''' </summary>
    Public Shared Function FindAreaClick(ByRef x As Double, ByRef y As Double _
            , ByRef x1 As Double, ByRef y1 As Double _
            , ByRef x2 As Double, ByRef y2 As Double _
            , ByRef x3 As Double, ByRef y3 As Double _
            , ByRef x4 As Double, ByRef y4 As Double _
            , ByRef Distance As Double, ByRef dM As Double) _
            As Boolean
        'Find area behind current point
        Dim nP As Int32
        ' nP counts edges with the point on their left and pi counts edges with it on their right;
        ' edges through the point add to neither.
        Dim pi As Int32
        Dim In1 As Int32
        Dim tt As Double

        FindAreaClick = False
        Distance = 0
        nP = 0
        pi = 0
        'find which side of each edge the point is on.
        In1 = Math.Sign(GetAreaCross(x, y, x1, y1, x2, y2))
        If In1 > 0 Then nP += 1
        If In1 < 0 Then pi += 1
        In1 = Math.Sign(GetAreaCross(x, y, x2, y2, x3, y3))
        If In1 > 0 Then nP += 1
        If In1 < 0 Then pi += 1
        ' When corner 4 repeats corner 3, the zero-length edge is skipped and the shape is tested
        ' as a triangle.
        If x3 <> x4 Or y3 <> y4 Then
            In1 = Math.Sign(GetAreaCross(x, y, x3, y3, x4, y4))
            If In1 > 0 Then nP += 1
            If In1 < 0 Then pi += 1
        End If
        In1 = Math.Sign(GetAreaCross(x, y, x4, y4, x1, y1))
        If In1 > 0 Then nP += 1
        If In1 < 0 Then pi += 1

        ' And binds tighter than Or, so this reads (all left) or (all right), which accepts a
        ' convex shape in either winding. Unit square, point (0.5, 0.5): every cross is +0.5, so
        ' nP = 4 and pi = 0; point (2, 0.5) gets -1 on edge 2-3, so both counts are non-zero.
        If nP > 0 And pi = 0 Or nP = 0 And pi > 0 Then
            FindAreaClick = True
        ElseIf FindLineClick(x, y, x1, y1, x2, y2, Distance, tt, dM) Then
            FindAreaClick = True
        ElseIf FindLineClick(x, y, x2, y2, x3, y3, Distance, tt, dM) Then
            FindAreaClick = True
        ElseIf FindLineClick(x, y, x3, y3, x4, y4, Distance, tt, dM) Then
            FindAreaClick = True
        ElseIf FindLineClick(x, y, x4, y4, x1, y1, Distance, tt, dM) Then
            FindAreaClick = True
        End If

    End Function

    ''' <summary>
    ''' Tests whether a 2D point lies within DB of segment i-j. It returns the perpendicular
    ''' distance in Distance and the clamped fraction along the segment in RD.
    ''' </summary>
    Public Shared Function FindLineClick(ByRef xp As Double, ByRef yp As Double, _
            ByRef XI As Double, ByRef YI As Double, ByRef xj As Double, ByRef yj As Double, _
            ByRef Distance As Double, ByRef RD As Double, ByRef DB As Double) As Boolean
        ' return TRUE if found the line
        Dim a As Double, b As Double, c As Double
        Dim d As Double, e As Double, f As Double
        Dim xmax As Double, xmin As Double
        Dim ymax As Double, ymin As Double

        FindLineClick = False
        Distance = 0.0#
        RD = 0.0#
        ' A quick reject comes first: the segment's bounding box, widened by DB on each side.
        If XI < xj Then
            xmin = XI - DB
            xmax = xj + DB
        Else
            xmin = xj - DB
            xmax = XI + DB
        End If
        If xp < xmin Or xp > xmax Then
            Exit Function
        End If
        If YI < yj Then
            ymin = YI - DB
            ymax = yj + DB
        Else
            ymin = yj - DB
            ymax = YI + DB
        End If
        If yp < ymin Or yp > ymax Then
            Exit Function
        End If
        b = xj - XI
        d = yj - YI
        ' e is the segment length and f the distance from i to the point; f is used only when the
        ' segment has zero length.
        e = Math.Sqrt(b * b + d * d)
        a = xp - XI
        c = yp - YI
        f = Math.Sqrt(a * a + c * c)
        If e = 0.0# Then
            Distance = f
        Else
            ' The 2D cross product of (b, d) and (a, c), divided by the length, gives the distance
            ' to the infinite line. Segment (0,0)-(10,0) with point (4,1) gives |10*1 - 0*4| / 10
            ' = 1.
            Distance = Math.Abs((b * c - d * a) / e)   ' calculate distance from point to line
        End If
        If Distance > DB Then Exit Function
        FindLineClick = True
        ' A zero-length segment still counts as a hit but leaves RD at 0.
        If e = 0.0# Then Exit Function
        ' Projection fraction: with the same example, (4*10 + 1*0) / 100 = 0.4; it is clamped to
        ' [0, 1] so it always names a point on the segment.
        RD = (a * b + c * d) / (e * e)
        If RD < 0.0# Then RD = 0.0#
        If RD > 1.0# Then RD = 1.0#

    End Function

    ''' <summary>
    ''' Sign test used by FindAreaClick: this is the z component of (j - i) x (p - i), and its size
    ''' is twice the area of triangle i, j, p. For i = (0,0), j = (1,0), p = (0.5, 0.5): 1*0.5 -
    ''' 0.5*0 = 0.5.
    ''' </summary>
    Public Shared Function GetAreaCross(ByRef x As Double, ByRef y As Double, ByRef XI As Double, ByRef YI As Double, ByRef xj As Double, ByRef yj As Double) As Double
        ' returns a positive value if the point is on the left side of line ij,
        ' a negative value if it is on the right side
        Dim a As Double, b As Double, c As Double
        Dim d As Double, e As Double

        a = xj - XI
        b = x - XI
        c = yj - YI
        d = y - YI

        e = a * d - b * c

        GetAreaCross = e
    End Function

    ''' <summary>
    ''' Normalized cross product of three-component, 1-based vectors. magc is always set to the raw
    ''' magnitude; below CPtol, c is left unnormalized and the function returns False.
    ''' </summary>
    Public Shared Function CrossProduct2(ByRef a() As Double, ByRef B() As Double, _
        ByRef c() As Double, ByRef CPtol As Double, ByRef magc As Double) As Boolean
        ' RETURN: false if c is too small, true if success
        ' MagC: the magnitude of c
        c(1) = a(2) * B(3) - a(3) * B(2)  'C = AxB
        c(2) = a(3) * B(1) - a(1) * B(3)
        c(3) = a(1) * B(2) - a(2) * B(1)
        magc = Math.Sqrt(c(1) * c(1) + c(2) * c(2) + c(3) * c(3))
        If magc < CPtol Then
            Exit Function
        End If
        c(1) = c(1) / magc
        c(2) = c(2) / magc
        c(3) = c(3) / magc
        CrossProduct2 = True
    End Function

    ''' <summary>
    ''' Arccos from Atan as pi/2 - atan(x / sqrt(1 - x^2)); the ends -1 and 1 are handled apart to
    ''' avoid dividing by zero. x is ByRef, so an out-of-range argument is clamped in the caller's
    ''' variable too.
    ''' </summary>
    Public Shared Function Arccos(ByRef x As Double) As Double
        'returns the angle (in radians) whose cosine is x
        Dim y As Double
        If x > 1 Then x = 1
        If x < -1 Then x = -1
        y = 0.0#    'handle case of x = -1
        If x = -1 Then y = Math.PI
        If Math.Abs(x) <> 1 Then
            y = Math.Atan(-x / Math.Sqrt(-x * x + 1)) + Math.PI / 2.0#
        End If
        Arccos = y
    End Function

    ''' <summary>
    ''' Angle of the vector (Y, X) measured from the +Y axis toward +X, in (-pi, pi]: Y = 0 with X
    ''' &gt; 0 gives pi/2, X = 0 with Y &lt; 0 gives pi, and (0, 0) gives 0.
    ''' </summary>
    Public Shared Function ATN2(ByRef X As Double, ByRef Y As Double) As Double
        Dim temp As Double
        If Y = 0 Then
            If X > 0 Then
                temp = Math.PI / 2.0#
            ElseIf X < 0 Then
                temp = -Math.PI / 2.0#
            Else
                temp = 0
            End If
        ElseIf X = 0 Then
            If Y > 0 Then temp = 0.0#
            If Y < 0 Then temp = Math.PI
        Else
            ' Atan only covers (-pi/2, pi/2), so the next two lines move the result into the
            ' half-plane given by the sign of X.
            temp = Math.Atan(X / Y)
            If X > 0 And temp < 0 Then temp += Math.PI

            If X < 0 And temp > 0 Then temp -= Math.PI
        End If
        ATN2 = temp
    End Function

    ''' <summary>
    ''' Writes the transpose of B into a as a rows x columns matrix, so B must be at least columns x
    ''' rows.
    ''' </summary>
    Public Shared Sub MatTrans(ByRef a(,) As Double, ByRef B(,) As Double, _
        ByRef rows As Int32, ByRef columns As Int32)
        Dim temp(,) As Double
        Dim i As Int32, j As Int32
        ' B is cloned first, so a and B may be the same array, as when transposing in place.
        temp = DirectCast(B.Clone, Double(,))
        For i = 1 To rows
            For j = 1 To columns
                a(i, j) = temp(j, i)
            Next j
        Next i
    End Sub

    ''' <summary>
    ''' Computes c = a * B for a rows x n times n x columns product, 1-based. c is written while a
    ''' and B are still being read, so c must be a separate array from both.
    ''' </summary>
    Public Shared Sub MatMul(ByRef a(,) As Double, ByRef B(,) As Double, _
        ByRef c(,) As Double, ByRef rows As Int32, ByRef columns As Int32, _
        ByRef n As Int32)
        Dim i As Int32, j As Int32, k As Int32
        Dim Sum As Double
        'c = a * B
        For i = 1 To rows
            For j = 1 To columns
                Sum = 0
                For k = 1 To n
                    Sum = Sum + a(i, k) * B(k, j)
                Next k
                c(i, j) = Sum
            Next j
        Next i

    End Sub

    ''' <summary>
    ''' Copies a 0-based n1 x n2 block of B into a 1-based a, moving each element down and right by
    ''' one index.
    ''' </summary>
    Public Sub MatEqual2(ByRef a As Double(,), ByRef B As Double(,), _
   ByRef n1 As Int32, ByRef n2 As Int32)

        For i As Int32 = 1 To n1

            For j As Int32 = 1 To n2

                a(i, j) = B(i - 1, j - 1)

            Next j
        Next i
    End Sub
    ''' <summary>
    ''' Copies the 1-based rows x columns block of B into a; index 0 is neither read nor written.
    ''' </summary>
    Public Shared Sub MatCopy(ByRef a(,) As Double, ByRef B(,) As Double, _
        ByRef rows As Int32, ByRef columns As Int32)
        Dim i As Integer, j As Integer
        For i = 1 To rows
            For j = 1 To columns
                a(i, j) = B(i, j)
            Next j
        Next i

    End Sub


    ''' <summary>
    ''' Like FindLineClick but for the infinite line: there is no bounding box and no clamp. RD can
    ''' fall below 0 or above 1; point (12, 0) against (0,0)-(10,0) gives RD = 1.2.
    ''' </summary>
    Public Shared Function PointonLinexy(ByRef xp As Double, ByRef yp As Double, _
        ByRef XI As Double, ByRef YI As Double, ByRef xj As Double, ByRef yj As Double, _
        ByRef DB As Double, ByRef RD As Double) As Boolean
        ' RD is normalized distance from iNode
        Dim a As Double, b As Double, c As Double
        Dim d As Double, e As Double, f As Double, g As Double

        PointonLinexy = False
        e = 0.0#
        RD = 0.0#
        a = xj - XI
        c = yj - YI

        f = Math.Sqrt(a * a + c * c)
        b = xp - XI
        d = yp - YI
        g = Math.Sqrt(b * b + d * d)
        If f = 0.0# Then
            e = g
        Else
            e = Math.Abs((a * d - b * c) / f)   ' calculate distance from point to line
        End If

        If e > DB Then Exit Function
        PointonLinexy = True
        If f = 0.0# Then Exit Function
        RD = (a * b + c * d) / (f * f)
    End Function

    ''' <summary>
    ''' Parametric intersection of the infinite lines through segments 1 and 2. r and s are the
    ''' fractions along each segment, so the point is i1 + r*(j1 - i1). There is no range check, and
    ''' near-parallel lines are rejected with atol.
    ''' </summary>
    Public Shared Function FindInterSection(ByRef xi1 As Double, ByRef yi1 As Double, _
        ByRef xj1 As Double, ByRef yj1 As Double, ByRef xi2 As Double, ByRef yi2 As Double, _
        ByRef xj2 As Double, ByRef yj2 As Double, ByRef r As Double, ByRef s As Double) As Boolean
        Dim denom As Double

        FindInterSection = False

        ' denom is the 2D cross product of the two direction vectors. For (0,0)-(2,0) and
        ' (1,-1)-(1,1) it is 2*2 - 0*0 = 4, giving r = 2/4 = 0.5 and s = 2/4 = 0.5, which is the
        ' point (1, 0).
        denom = (xj1 - xi1) * (yj2 - yi2) - _
                (xj2 - xi2) * (yj1 - yi1)
        If Math.Abs(denom) < atol Then
            Exit Function
        Else
            r = ((xi2 - xi1) * (yj2 - yi2) - _
                (xj2 - xi2) * (yi2 - yi1)) / denom
            s = ((xi2 - xi1) * (yj1 - yi1) - _
                (xj1 - xi1) * (yi2 - yi1)) / denom
            FindInterSection = True
        End If
    End Function

    ''' <summary>
    ''' Same angle as ATN2, from +Y toward +X, moved into [0, 2pi) by adding 2pi to negative
    ''' results; X = -1, Y = 0 gives 3pi/2.
    ''' </summary>
    Public Shared Function Atn3(ByRef X As Double, ByRef Y As Double) As Double
        Dim temp As Double
        If Y = 0 Then
            If X > 0 Then
                temp = Math.PI / 2.0#
            ElseIf X < 0 Then
                temp = -Math.PI / 2.0#
            Else
                temp = 0
            End If
        ElseIf X = 0 Then
            If Y > 0 Then temp = 0.0#
            If Y < 0 Then temp = Math.PI

        Else
            temp = Math.Atan(X / Y)
            If X > 0 And temp < 0 Then temp += Math.PI

            If X < 0 And temp > 0 Then temp -= Math.PI
        End If

        If temp < 0.0# Then temp += 2.0# * Math.PI
        Atn3 = temp
    End Function

    ''' <summary>
    ''' Any string that IsNumeric rejects turns into 0 rather than throwing.
    ''' </summary>
    Public Shared Function CDblX(ByRef X As String) As Double
        CDblX = 0
        If IsNumeric(X) Then CDblX = CDbl(X)
    End Function

    ''' <summary>
    ''' Non-numeric strings give 0; numeric ones go through CInt, which rounds to the nearest
    ''' integer with halves going to the even one.
    ''' </summary>
    Public Shared Function CLngX(ByRef X As String) As Int32
        CLngX = 0
        If IsNumeric(X) Then CLngX = CInt(X)
    End Function

    Public Shared Function SetDoubleToInt32(ByRef x As Double) As Int32
        ' clamps x to the Int32 range
        If x > Int32.MaxValue Then
            SetDoubleToInt32 = Int32.MaxValue
        ElseIf x < Int32.MinValue Then
            ' Below the range, Int32.MinValue goes through a string round trip and comes back
            ' unchanged.
            SetDoubleToInt32 = CLngX(CStr(CDbl(Int32.MinValue)))
        Else
            ' Values in range are rounded through their string form by CLngX.
            SetDoubleToInt32 = CLngX(CStr(x))
        End If
    End Function
    ''' <summary>
    ''' Fills the 1-based n x n block of t with the identity matrix.
    ''' </summary>
    Public Shared Function MatIdentity(ByRef t(,) As Double, _
    ByRef n As Int32) As Boolean
        For i As Int32 = 1 To n
            For j As Int32 = 1 To n

                t(i, j) = 0.0#
                If i = j Then t(i, j) = 1.0#
            Next
        Next

    End Function


    ''' <summary>
    ''' Base-10 logarithm by change of base; zero gives negative infinity and negative input gives
    ''' NaN, following Math.Log.
    ''' </summary>
    Public Shared Function ALog10(ByRef x As Double) As Double
        ALog10 = Math.Log(x) / Math.Log(10.0#)
    End Function

    ''' <summary>
    ''' Selection sort of columns 1..nc, in ascending order of the values in row m. Each swap moves
    ''' a whole column across rows 1..NR, so the columns stay intact. Row m = [3, 1, 2] becomes [1,
    ''' 3, 2] after the first pass and [1, 2, 3] after the second.
    ''' </summary>
    Public Shared Function Sort2Numeric(ByRef A(,) As Double, ByRef NR As Int32, ByRef nc As Int32, ByRef m As Int32) As Boolean
        Dim i As Int32, j As Int32, k As Int32, n As Int32
        Dim tem As Double, temp As Double
        For i = 1 To nc
            tem = A(m, i)
            n = i
            For j = i To nc
                ' The strict comparison keeps the first minimum found, so ties do not cause a swap
                ' with a later column.
                If tem > A(m, j) Then
                    tem = A(m, j)
                    n = j
                End If
            Next
            For k = 1 To NR
                temp = A(k, n)
                A(k, n) = A(k, i)
                A(k, i) = temp
            Next
        Next

    End Function

    ''' <summary>
    ''' Same as CrossProduct2 without the magnitude output: it returns False and leaves c
    ''' unnormalized when |a x b| &lt; CPtol.
    ''' </summary>
    Public Shared Function CrossProduct(ByRef a() As Double, ByRef b() As Double, _
        ByRef c() As Double, ByRef CPtol As Double) As Boolean
        Dim mag As Double

        CrossProduct = False
        c(1) = a(2) * b(3) - a(3) * b(2)  'C = AxB
        c(2) = a(3) * b(1) - a(1) * b(3)
        c(3) = a(1) * b(2) - a(2) * b(1)
        mag = Math.Sqrt(c(1) * c(1) + c(2) * c(2) + c(3) * c(3))
        If mag < CPtol Then
            Exit Function
        End If
        c(1) = c(1) / mag
        c(2) = c(2) / mag
        c(3) = c(3) / mag
        CrossProduct = True

    End Function

    ''' <summary>
    ''' Angle of (xDiff, yDiff) measured counter-clockwise from +X, in [0, 2pi). For (0, 0) the
    ''' yDiff = 0 block runs last and gives 0.
    ''' </summary>
    Public Shared Function CalCulateAngle2(ByVal xDiff As Double, _
            ByVal yDiff As Double) As Double
        Dim temp As Double
        Dim angle As Double
        angle = Math.PI
        If xDiff = 0.0# Then
            If yDiff >= 0 Then
                temp = angle / 2.0#
            Else
                temp = angle / 2.0# * 3.0#
            End If
        End If
        If yDiff = 0.0# Then
            If xDiff >= 0 Then
                temp = 0.0#
            Else
                temp = angle
            End If
        End If
        If xDiff <> 0.0# And yDiff <> 0.0# Then
            ' Atan gives the reference angle; its absolute value is then placed by quadrant. (-1,
            ' -1) gives atan(1) = pi/4, so the result is pi + pi/4 = 5pi/4.
            temp = Math.Atan(yDiff / xDiff)
            If xDiff > 0.0# And yDiff > 0.0# Then
                temp = Math.Abs(temp)
            End If
            If xDiff < 0.0# And yDiff > 0.0# Then
                temp = angle - Math.Abs(temp)
            End If
            If xDiff < 0.0# And yDiff < 0.0# Then
                temp = angle + Math.Abs(temp)
            End If
            If xDiff > 0.0# And yDiff < 0.0# Then
                temp = angle * 2.0# - Math.Abs(temp)
            End If
        End If
        CalCulateAngle2 = temp
    End Function

    ''' <summary>
    ''' Segment intersection that lets each parameter overrun its segment by DistTol measured in
    ''' length. Accepted values are clamped into [0, 1], so r and s always name points on the
    ''' segments.
    ''' </summary>
    Public Shared Function FindIntersectionPointWithTol(ByRef xi1 As Double, _
            ByRef yi1 As Double, ByRef xj1 As Double, ByRef yj1 As Double, _
            ByRef xi2 As Double, ByRef yi2 As Double, ByRef xj2 As Double, _
            ByRef yj2 As Double, ByVal DistTol As Double, ByRef r As Double, _
            ByRef s As Double) As Boolean
        Dim denom As Double
        Dim rTol As Double, sTol As Double

        FindIntersectionPointWithTol = False

        denom = (xj1 - xi1) * (yj2 - yi2) - _
                (xj2 - xi2) * (yj1 - yi1)
        ' Only an exactly zero determinant counts as parallel here.
        If denom = 0 Then
            Exit Function ' Parallel lines
        End If
        r = ((xi2 - xi1) * (yj2 - yi2) - _
            (xj2 - xi2) * (yi2 - yi1)) / denom
        s = ((xi2 - xi1) * (yj1 - yi1) - _
            (xj1 - xi1) * (yi2 - yi1)) / denom
        ' Convert distance tolerance to parametric form for r and s
        rTol = DistTol / (Math.Sqrt((xj1 - xi1) ^ 2 + (yj1 - yi1) ^ 2))
        sTol = DistTol / (Math.Sqrt((xj2 - xi2) ^ 2 + (yj2 - yi2) ^ 2))
        If r >= -rTol And r <= 1.0# + rTol And s >= -sTol And s <= 1.0# + sTol Then
            FindIntersectionPointWithTol = True
            If r < 0.0# Then r = 0.0#
            If r > 1.0# Then r = 1.0#
            If s < 0.0# Then s = 0.0#
            If s > 1.0# Then s = 1.0#
        End If

    End Function

    ''' <summary>
    ''' Strict form: True only when the crossing lies on both closed segments. r and s are still
    ''' written when it returns False with non-parallel lines.
    ''' </summary>
    Public Shared Function FindIntersectionPoint(ByRef xi1 As Double, _
            ByRef yi1 As Double, ByRef xj1 As Double, ByRef yj1 As Double, _
            ByRef xi2 As Double, ByRef yi2 As Double, ByRef xj2 As Double, _
            ByRef yj2 As Double, ByRef r As Double, ByRef s As Double) _
            As Boolean
        Dim denom As Double
        FindIntersectionPoint = False

        denom = (xj1 - xi1) * (yj2 - yi2) - _
                (xj2 - xi2) * (yj1 - yi1)
        If denom = 0 Then
            Exit Function ' Parallel lines
        End If
        r = ((xi2 - xi1) * (yj2 - yi2) - _
            (xj2 - xi2) * (yi2 - yi1)) / denom
        s = ((xi2 - xi1) * (yj1 - yi1) - _
            (xj1 - xi1) * (yi2 - yi1)) / denom
        If r >= 0.0# And r <= 1.0# And s >= 0.0# And s <= 1.0# Then FindIntersectionPoint = True

    End Function

    ''' <summary>
    ''' Unit direction from i to j, plus its length. Below tol it returns False and v keeps whatever
    ''' values it held before.
    ''' </summary>
    Public Shared Function Vector(ByRef v() As Double, ByRef length As Double, _
        ByRef XI As Double, ByRef YI As Double, ByRef zi As Double, _
        ByRef xj As Double, ByRef yj As Double, ByRef zj As Double) As Boolean
        Dim a As Double, b As Double, c As Double
        Vector = False
        a = xj - XI
        b = yj - YI
        c = zj - zi
        length = Math.Sqrt(a * a + b * b + c * c)
        If length < tol Then
            Exit Function
        End If
        v(1) = a / length
        v(2) = b / length
        v(3) = c / length
        Vector = True
    End Function
    ''' <summary>
    ''' Same computation as Vector; PointOnLine uses it for the end-to-point directions.
    ''' </summary>
    Public Shared Function VectorS(ByRef v() As Double, ByRef length As Double, _
        ByRef XI As Double, ByRef YI As Double, ByRef zi As Double, _
        ByRef xj As Double, ByRef yj As Double, ByRef zj As Double) As Boolean
        Dim a As Double, b As Double, c As Double
        VectorS = False
        a = xj - XI
        b = yj - YI
        c = zj - zi
        length = Math.Sqrt(a * a + b * b + c * c)
        If length < tol Then
            Exit Function
        End If
        v(1) = a / length
        v(2) = b / length
        v(3) = c / length
        VectorS = True
    End Function

    ''' <summary>
    ''' Uses elements 1..3 only, so it matches the 1-based vectors built by Vector and VectorS.
    ''' </summary>
    Public Shared Function DotProduct(ByRef a() As Double, ByRef b() As Double) _
    As Double
        Dim c As Double
        c = a(1) * b(1) + a(2) * b(2) + a(3) * b(3)
        DotProduct = c
    End Function

    ''' <summary>
    ''' Distance from a 3D point to the infinite line through points 1 and 2, as |lv x v2| / |lv|.
    ''' RD is the unclamped projection fraction, 0 at point 1 and 1 at point 2. It fails only when
    ''' the line is shorter than atol.
    ''' </summary>
    Public Shared Function DistanceFromPointToLine(ByVal PX As Double, _
            ByVal PY As Double, ByVal pz As Double, ByVal x1 As Double, _
            ByVal y1 As Double, ByVal Z1 As Double, ByVal x2 As Double, _
            ByVal y2 As Double, ByVal Z2 As Double, ByRef dist As Double, _
            ByRef RD As Double) As Boolean
        ' if success: return true
        ' if failure: return false
        Dim lv(3) As Double
        Dim v2(3) As Double
        Dim v3(3) As Double

        Dim mlv As Double
        Dim mv2 As Double

        DistanceFromPointToLine = False
        dist = 0.0#
        RD = 0.0#
        'find the vector describing the line
        lv(1) = x2 - x1
        lv(2) = y2 - y1
        lv(3) = Z2 - Z1
        v2(1) = PX - x1
        v2(2) = PY - y1
        v2(3) = pz - Z1
        mlv = Math.Sqrt((lv(1)) ^ 2 + (lv(2)) ^ 2 + (lv(3)) ^ 2)
        If mlv < atol Then
            Exit Function
        End If
        v3(1) = lv(2) * v2(3) - lv(3) * v2(2)
        v3(2) = lv(3) * v2(1) - lv(1) * v2(3)
        v3(3) = lv(1) * v2(2) - lv(2) * v2(1)
        mv2 = Math.Sqrt(v3(1) * v3(1) + v3(2) * v3(2) + v3(3) * v3(3))
        dist = mv2 / mlv
        ' Point (5, 3, 0) against (0,0,0)-(10,0,0) gives a cross magnitude of 30, so dist = 3, and
        ' RD = 50 / 100 = 0.5.
        RD = DotProduct(lv, v2) / (mlv * mlv) ' Relative distance to beginning of line as a non dimensional value
        DistanceFromPointToLine = True
    End Function

    ''' <summary>
    ''' ByVal version of PointOnLine with the same distance, range and angle tests, that also
    ''' returns the perpendicular distance in dist.
    ''' </summary>
    Public Shared Function PointOnLine2(ByVal X As Double, ByVal Y As Double, _
            ByVal z As Double, ByVal XI As Double, ByVal YI As Double, _
            ByVal zi As Double, ByVal xj As Double, ByVal yj As Double, _
            ByVal zj As Double, ByVal angletol As Double, _
            ByVal disttol As Double, ByRef RD As Double, ByRef dist As Double, Optional ByVal allowoutside As Boolean = False) As Boolean
        'This function returns TRUE if point with coordinates (X,Y,Z) is on the line connecting
        'points i and j within a tolerance. 
        'The returned value RD is the normalized distance from Point i
        'The input variable AngleTol is the angle tolerance between the line's
        'vector and the line connecting the point to iNode or iNode to Pt in degrees.
        'The input variable DistTol is the allowable distance from any point on the line to
        'the point (x, y, z)
        Dim V As Double, c As Double, Dot1 As Double, Dot2 As Double
        Dim ok As Integer
        Dim v1(3) As Double, v2(3) As Double, vl(3) As Double

        PointOnLine2 = False
        RD = 0.0#
        If Not DistanceFromPointToLine(X, Y, z, XI, YI, zi, xj, yj, zj, dist, RD) Then Exit Function
        If dist > disttol Then Exit Function
        If Not Vector(vl, V, XI, YI, zi, xj, yj, zj) Then Exit Function
        If (Not allowoutside) Then
            ' Same end slack as PointOnLine: a tenth of disttol, divided by the segment length V.
            If RD < (-disttol * 0.1 / V) Or RD > (1 + disttol * 0.1 / V) Then
                Exit Function
            End If
        End If
        If angletol = 90 Then
            PointOnLine2 = True
            Exit Function
        End If
        ok = VectorS(v1, Dot1, XI, YI, zi, X, Y, z)
        ok = VectorS(v2, Dot2, xj, yj, zj, X, Y, z)

        ' Threshold on 1 - |cos| for the allowed angle; 90 degrees never reaches here because of
        ' the earlier shortcut.
        c = Math.Abs(1.0# - Math.Cos(Math.Abs(angletol * Math.PI / 180.0#)))

        If 1.0# - Math.Abs(DotProduct(v1, vl)) > c Then
            PointOnLine2 = False
            Exit Function
        End If
        If 1.0# - Math.Abs(DotProduct(v2, vl)) > c Then
            PointOnLine2 = False
            Exit Function
        End If
        PointOnLine2 = True


    End Function

    ''' <summary>
    ''' Same as CalCulateAngle2 except that straight down (xDiff = 0, yDiff &lt; 0) gives -pi/2
    ''' instead of 3pi/2. Every other direction lands in [0, 2pi), so that one case falls outside
    ''' the range of the rest.
    ''' </summary>
    Public Shared Function CalCulateAngle(ByVal xDiff As Double, _
            ByVal yDiff As Double) As Double
        Dim temp As Double
        Dim angle As Double
        angle = Math.PI
        If xDiff = 0.0# Then
            If yDiff >= 0 Then
                temp = angle / 2.0#
            Else
                temp = -angle / 2.0#
            End If
        End If
        If yDiff = 0.0# Then
            If xDiff >= 0 Then
                temp = 0.0#
            Else
                temp = angle
            End If
        End If
        If xDiff <> 0.0# And yDiff <> 0.0# Then
            temp = Math.Atan(yDiff / xDiff)
            If xDiff > 0.0# And yDiff > 0.0# Then
                temp = Math.Abs(temp)
            End If
            If xDiff < 0.0# And yDiff > 0.0# Then
                temp = angle - Math.Abs(temp)
            End If
            If xDiff < 0.0# And yDiff < 0.0# Then
                temp = angle + Math.Abs(temp)
            End If
            If xDiff > 0.0# And yDiff < 0.0# Then
                ' In the fourth quadrant, (1, -1) gives 2pi - pi/4 = 7pi/4.
                temp = 2.0# * angle - Math.Abs(temp)
            End If
        End If
        CalCulateAngle = temp

    End Function
End Class

#End If
