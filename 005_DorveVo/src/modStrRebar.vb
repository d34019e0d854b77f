' Builds a closed triangle tube around a 3D polyline, with a Direct3D vertex layout alongside. A
' strDXRebar collects its path with Initialize and then AddPoint. CreateTrianguleMesh turns that
' path into ccc ring vertices per point plus two cap centres, outward normals and a 1-based
' triangle index table. Ring orientation comes from FindTMatrix at the two ends and from
' FindTMatrix2 at interior bends, where each ring is made by pushing the previous ring along the
' incoming segment onto the bend's bisecting plane, so rings must be built in path order. The
' module also has a quadrant-aware 2D angle helper and a point-to-plane projection.
Option Strict Off
Option Explicit On
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D

Partial Module modStrRebar

    ''' <summary>
    ''' Number of vertices in each cross-section ring; every index formula in CreateTrianguleMesh
    ''' uses it as the ring stride, and the literal 12 in the interior-ring code matches it.
    ''' </summary>
    Public Const ccc As Integer = 12

    ''' <summary>
    ''' Vertex of 32 bytes: position at offset 0, normal at 12 and one 2D texture coordinate at 24,
    ''' matching the offsets declared in GetVertexElements.
    ''' </summary>
    Structure VertexS
        Dim position As Vector3
        Dim normal As Vector3
        Dim texture0 As Vector2

        Shared ReadOnly Property Format() As VertexFormats
            Get
                Return VertexFormats.Position Or VertexFormats.Normal
            End Get
        End Property
        ''' <summary>
        ''' Builds a declaration for stream 0 whose byte offsets follow the field order above, where
        ''' each Float3 takes 12 bytes; VertexDeclarationEnd terminates the array, so there are four
        ''' entries for three elements.
        ''' </summary>
        Shared ReadOnly Property GetVertexElements() As VertexElement()
            Get
                Dim VertexParams As VertexElement() = New VertexElement(3) {}
                VertexParams(0) = New VertexElement(0, 0, DeclarationType.Float3, DeclarationMethod.Default, DeclarationUsage.Position, 0)
                VertexParams(1) = New VertexElement(0, 12, DeclarationType.Float3, DeclarationMethod.Default, DeclarationUsage.Normal, 0)
                VertexParams(2) = New VertexElement(0, 24, DeclarationType.Float2, DeclarationMethod.Default, DeclarationUsage.TextureCoordinate, 0)
                VertexParams(3) = VertexElement.VertexDeclarationEnd
                Return VertexParams
            End Get
        End Property
    End Structure


    ''' <summary>
    ''' Holds one path as 1-based coordinate arrays (slot 0 is never filled), plus the tube radius
    ''' and a colour value; numPnts is the count of valid slots.
    ''' </summary>
    Structure strDXRebar
        Dim numPnts As Integer
        Dim radius As Double
        Dim x() As Double
        Dim y() As Double
        Dim z() As Double
        Dim clr As Integer
        ''' <summary>
        ''' Resets the path to empty: numPnts becomes 0 and the arrays shrink to the unused slot 0,
        ''' so points from any earlier use are dropped.
        ''' </summary>
        Sub Initialize(ByVal Radius1 As Double, ByVal inclr As Integer)
            Me.numPnts = 0
            ReDim x(0)
            ReDim y(0)
            ReDim z(0)
            Me.radius = Radius1
            Me.clr = inclr
        End Sub
        ''' <summary>
        ''' Appends a point at index numPnts after growing each array by one with ReDim Preserve,
        ''' which keeps the existing elements; duplicate points are accepted as given and the result
        ''' is always True.
        ''' </summary>
        Function AddPoint(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double) As Boolean

            numPnts = numPnts + 1
            ReDim Preserve x(numPnts)
            ReDim Preserve y(numPnts)
            ReDim Preserve z(numPnts)
            x(numPnts) = x1
            y(numPnts) = y1
            z(numPnts) = z1

            Return True
        End Function
        ''' <summary>
        ''' Returns 1/sin of half the turning angle between segments p1-p2 and p2-p3. For a
        ''' right-angle turn the dot product is 0, Acos gives pi/2, half is pi/4 and the result is
        ''' about 1.414. For a straight continuation the dot product is 1, the half-angle is 0 and
        ''' the function returns 0, not 1.
        ''' </summary>
        Private Function getRadiusMultiplier(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByVal z3 As Double) As Double

            Dim RadMlt As Double = 1.0#
            Dim u As Vector3
            Dim v As Vector3
            u = New Vector3(CSng((x2 - x1)), CSng((y2 - y1)), CSng((z2 - z1)))
            v = New Vector3(CSng((x3 - x2)), CSng((y3 - y2)), CSng((z3 - z2)))
            Dim lenu As Double = u.Length
            u.X = CSng(u.X / lenu)
            u.Y = CSng(u.Y / lenu)
            u.Z = CSng(u.Z / lenu)
            lenu = v.Length
            v.X = CSng(v.X / lenu)
            v.Y = CSng(v.Y / lenu)
            v.Z = CSng(v.Z / lenu)
            Dim udotv As Double = Vector3.Dot(u, v)
            RadMlt = System.Math.Acos(udotv) / 2
            If RadMlt <> 0 Then RadMlt = Math.Abs(1.0# / System.Math.Sin(RadMlt))
            Return RadMlt
        End Function
        ''' <summary>
        ''' Fills the ByRef arrays with the tube mesh; all outputs are 1-based. It needs at least
        ''' two points, because the first ring reads x(2). It returns False in every case, so
        ''' callers get the mesh only through the ByRef arguments.
        ''' </summary>
        Function CreateTrianguleMesh(ByRef NumberPoints As Integer, ByRef outX() As Double, ByRef outy() As Double, ByRef outZ() As Double, ByRef nx() As Double, ByRef ny() As Double, ByRef nz() As Double, ByRef NumberTriangles As Integer, ByRef Connectivity(,) As Integer) As Boolean
            ' There are ccc ring vertices per path point, then the start cap centre at
            ' NumberPoints-1 and the end cap centre at NumberPoints; for 3 points that is 36 + 2 =
            ' 38.
            NumberPoints = numPnts * (ccc) + 2
            ReDim outX(NumberPoints)
            ReDim outy(NumberPoints)
            ReDim outZ(NumberPoints)
            ReDim nx(NumberPoints)
            ReDim ny(NumberPoints)
            ReDim nz(NumberPoints)
            ' Presized count: two triangles per ring vertex for each of the numPnts-1 segments,
            ' plus ccc triangles per cap; for 3 points that is 2*12*2 + 24 = 72. The counter is
            ' reset below and rebuilt to this same total.
            NumberTriangles = ((numPnts - 1) * (ccc)) * 2 + ccc * 2
            ReDim Connectivity(NumberTriangles, 3)
            Dim I As Integer
            Dim dist As Double, xs As Double, ys As Double, zs As Double
            Dim inplane As Vector3
            Dim BB As Vector3
            Dim bHaveInplanePoint As Boolean = False
            Dim q As Integer
            inplane = New Vector3(0.0#, 0.0#, 0.0#)
            BB = New Vector3(0.0#, 0.0#, 0.0#)
            Dim i1 As Integer
            ' Finds the first bend along the path and takes the unit normal of that bend's plane.
            ' Every ring frame uses it as a shared reference so the rings keep one orientation
            ' along the tube. If all points are collinear it stays the zero vector and the frame
            ' functions fall back to an axis.
            For i1 = 1 To numPnts - 2 Step 1
                Dim u As Vector3
                Dim v As Vector3

                u = New Vector3(CSng(x(i1) - x(i1 + 1)), CSng(y(i1) - y(i1 + 1)), CSng(z(i1) - z(i1 + 1)))
                v = New Vector3(CSng(x(i1 + 2) - x(i1 + 1)), CSng(y(i1 + 2) - y(i1 + 1)), CSng(z(i1 + 2) - z(i1 + 1)))
                inplane = Vector3.Cross(u, v)
                If inplane.Length > 0 Then
                    inplane.Normalize()
                    bHaveInplanePoint = True
                End If
                If bHaveInplanePoint = True Then
                    Exit For
                End If
            Next i1
            Dim T(,) As Double
            Dim cenX() As Double, cenY() As Double, cenZ() As Double
            Dim radmlt As Double
            NumberTriangles = 0
            ' Rings are generated in path order because an interior ring is derived from the
            ' vertices of the ring before it.
            For i = 1 To numPnts
                ReDim cenX(0)
                ReDim cenY(0)
                ReDim cenZ(0)
                If i > 1 And i < numPnts Then
                    'create a T matirx that would define the plane normal that would 
                    'containe these 3 points
                    T = FindTMatrix2(x(i - 1), y(i - 1), z(i - 1), x(i), y(i), z(i), x(i + 1), y(i + 1), z(i + 1), inplane)
                    ' Third column of the frame from FindTMatrix2, the normal of the plane that
                    ' bisects the bend at point i.
                    BB = New Vector3(CSng(T(1, 3)), CSng(T(2, 3)), CSng(T(3, 3)))
                    Dim p As New Vector3(CSng(x(i)), CSng(y(i)), CSng(z(i)))
                    'now I have to find the line that is preacisly bisect this angle at the point (x(i),y(i),z(i))

                    Dim dednomin As Double
                    ' Unit direction and length of the incoming segment. When two points coincide
                    ' the length is 0, and the old xs, ys, zs are left in place but multiplied by
                    ' 0, so each ray collapses to its start point.
                    dednomin = Math.Sqrt((x(i) - x(i - 1)) ^ 2 + (y(i) - y(i - 1)) ^ 2 + (z(i) - z(i - 1)) ^ 2)
                    If dednomin > 0 Then
                        xs = (x(i) - x(i - 1)) / dednomin
                        ys = (y(i) - y(i - 1)) / dednomin
                        zs = (z(i) - z(i - 1)) / dednomin
                    End If


                    Dim u As Vector3
                    Dim pnew1 As Vector3
                    Dim pint As Vector3
                    ReDim cenX(12)
                    ReDim cenY(12)
                    ReDim cenZ(12)
                    ' Each vertex of the previous ring is cast along the incoming segment and
                    ' placed where that ray meets the bisecting plane, so the ring is stretched
                    ' into the miter cut instead of staying a plain circle. When
                    ' Intersect3D_RayPlane does not return 1, the vertex is just translated by the
                    ' segment length.
                    For q = 1 To 12
                        u = New Vector3(CSng(outX(ccc * (i - 2) + q)), CSng(outy(ccc * (i - 2) + q)), CSng(outZ(ccc * (i - 2) + q)))
                        pnew1 = New Vector3(CSng(outX(ccc * (i - 2) + q) + xs * dednomin), CSng((outy(ccc * (i - 2) + q) + ys * dednomin)), CSng(outZ(ccc * (i - 2) + q) + zs * dednomin))
                        Dim IntelectCode As Integer
                        pint = New Vector3(0.0#, 0.0#, 0.0#)
                        IntelectCode = modStrRebar.Intersect3D_RayPlane(u, pnew1, BB, p, pint)
                        If IntelectCode = 1 Then
                            cenX(q) = pint.X
                            cenY(q) = pint.Y
                            cenZ(q) = pint.Z
                        Else
                            cenX(q) = pnew1.X
                            cenY(q) = pnew1.Y
                            cenZ(q) = pnew1.Z
                        End If
                    Next q

                ElseIf i = 1 Then 'both end
                    radmlt = 1.0#

                    ' The first ring is a plain circle of the given radius around the start point,
                    ' perpendicular to the first segment; the last ring is built the same way from
                    ' the last segment.
                    T = FindTMatrix(x(i), y(i), z(i), x(i + 1), y(i + 1), z(i + 1), inplane)
                    Call CreatePointAroundCenter(x(i), y(i), z(i), T, radius * radmlt, ccc, cenX, cenY, cenZ)
                ElseIf i = numPnts Then
                    radmlt = 1.0#
                    T = FindTMatrix(x(i - 1), y(i - 1), z(i - 1), x(i), y(i), z(i), inplane)
                    Call CreatePointAroundCenter(x(i), y(i), z(i), T, radius * radmlt, ccc, cenX, cenY, cenZ)
                End If
                ' Copies the ring into slots ccc*(i-1)+1 through ccc*i and sets each normal to the
                ' unit vector from the path point to the ring vertex; a vertex lying on the path
                ' point keeps a zero normal.
                For q = 1 To ccc
                    outX(ccc * (i - 1) + q) = cenX(q)
                    outy(ccc * (i - 1) + q) = cenY(q)
                    outZ(ccc * (i - 1) + q) = cenZ(q)
                    ' find the nx, ny, nz
                    dist = System.Math.Sqrt((cenX(q) - x(i)) ^ 2 + (cenY(q) - y(i)) ^ 2 + (cenZ(q) - z(i)) ^ 2)
                    If dist > 0 Then
                        xs = (cenX(q) - x(i)) / dist
                        ys = (cenY(q) - y(i)) / dist
                        zs = (cenZ(q) - z(i)) / dist

                        nx(ccc * (i - 1) + q) = xs
                        ny(ccc * (i - 1) + q) = ys
                        nz(ccc * (i - 1) + q) = zs
                    End If
                Next q


                ' create Connectivity 
                If i <> numPnts Then

                    ' Makes two triangles per quad between ring i and ring i+1, with vertex q+1
                    ' wrapping to the ring's first vertex when q = ccc. For i = 1 and q = 12 this
                    ' gives (24, 1, 12) and (1, 13, 24) in columns 1, 2, 3.
                    For q = 1 To ccc
                        NumberTriangles = NumberTriangles + 1

                        Connectivity(NumberTriangles, 3) = q + (i - 1) * ccc
                        Connectivity(NumberTriangles, 2) = q + 1 + (i - 1) * ccc
                        If (q + 1) > ccc Then
                            Connectivity(NumberTriangles, 2) = 1 + (i - 1) * ccc
                        End If
                        Connectivity(NumberTriangles, 1) = q + (i) * ccc
                        NumberTriangles = NumberTriangles + 1

                        Connectivity(NumberTriangles, 3) = q + (i) * ccc
                        Connectivity(NumberTriangles, 2) = q + 1 + (i) * ccc
                        If (q + 1) > ccc Then
                            Connectivity(NumberTriangles, 2) = 1 + (i) * ccc
                        End If
                        Connectivity(NumberTriangles, 1) = q + 1 + (i - 1) * ccc
                        If (q + 1) > ccc Then
                            Connectivity(NumberTriangles, 1) = 1 + (i - 1) * ccc
                        End If
                    Next q

                End If
                ' Start cap: a fan from the first path point, stored at NumberPoints-1, to the
                ' first ring, written into the fixed triangle slots right after all side
                ' triangles.
                If i = 1 Then
                    outX(NumberPoints - 1) = x(i)
                    outy(NumberPoints - 1) = y(i)
                    outZ(NumberPoints - 1) = z(i)
                    For q = 1 To ccc
                        Connectivity((numPnts - 1) * ccc * 2 + q, 3) = NumberPoints - 1
                        Connectivity((numPnts - 1) * ccc * 2 + q, 2) = q + (i - 1) * ccc
                        If q <> ccc Then
                            Connectivity((numPnts - 1) * ccc * 2 + q, 1) = q + 1 + (i - 1) * ccc
                        Else
                            Connectivity((numPnts - 1) * ccc * 2 + q, 1) = 1 + (i - 1) * ccc
                        End If
                    Next q
                End If
                ' End cap: a fan from the last path point at NumberPoints to the last ring, in the
                ' next ccc slots. The centre goes in column 1 instead of column 3, so its vertex
                ' order is reversed relative to the start cap.
                If i = numPnts Then
                    outX(NumberPoints - 0) = x(i)
                    outy(NumberPoints - 0) = y(i)
                    outZ(NumberPoints - 0) = z(i)

                    For q = 1 To ccc

                        Connectivity((numPnts - 1) * ccc * 2 + ccc + q, 1) = NumberPoints
                        Connectivity((numPnts - 1) * ccc * 2 + ccc + q, 2) = q + (i - 1) * ccc
                        If q <> ccc Then
                            Connectivity((numPnts - 1) * ccc * 2 + ccc + q, 3) = q + 1 + (i - 1) * ccc
                        Else
                            Connectivity((numPnts - 1) * ccc * 2 + ccc + q, 3) = 1 + (i - 1) * ccc
                        End If
                    Next q
                End If

            Next i
            ' The running count covered only side triangles; adding both caps brings it back to
            ' the presized total.
            NumberTriangles = NumberTriangles + ccc * 2

            Return False
        End Function
        ''' <summary>
        ''' Places NumberPoints vertices evenly on a circle in the local x-y plane of frame T and
        ''' maps them to world space: local x runs along column 1 of T, local y along column 2, and
        ''' column 3 gets no weight. With 12 points the step is 30 degrees, so point 1 is centre +
        ''' radius*column 1 and point 4 is centre + radius*column 2.
        ''' </summary>
        Private Function CreatePointAroundCenter(ByVal Cenx As Double, ByVal cenY As Double, ByVal cenz As Double, ByVal T(,) As Double, ByVal radius As Double, ByVal NumberPoints As Integer, ByRef outx() As Double, ByRef outy() As Double, ByRef outz() As Double) As Boolean
            Dim i As Integer
            ReDim outx(NumberPoints)
            ReDim outy(NumberPoints)
            ReDim outz(NumberPoints)

            Dim xp() As Double, yp() As Double, zp() As Double

            ReDim xp(NumberPoints)
            ReDim yp(NumberPoints)
            ReDim zp(NumberPoints)
            Dim Anglestep As Double
            Anglestep = 2 * System.Math.PI / NumberPoints
            For i = 1 To NumberPoints
                xp(i) = radius * System.Math.Cos(Anglestep * (i - 1))
                yp(i) = radius * System.Math.Sin(Anglestep * (i - 1))
                zp(i) = 0
            Next i
            For i = 1 To NumberPoints
                outx(i) = Cenx + xp(i) * T(1, 1) + yp(i) * T(1, 2) + zp(i) * T(1, 3)
                outy(i) = cenY + xp(i) * T(2, 1) + yp(i) * T(2, 2) + zp(i) * T(2, 3)
                outz(i) = cenz + xp(i) * T(3, 1) + yp(i) * T(3, 2) + zp(i) * T(3, 3)
            Next i
            Return True
        End Function
        ''' <summary>
        ''' Returns a 4x4 array whose 1-based 3x3 part is a frame for segment p1 to p2. Column 3 is
        ''' the unit segment direction, column 1 is the unit cross product of the segment with a
        ''' reference vector, and column 2 completes the right-handed set. A zero-length segment, or
        ''' a reference parallel to the segment, yields the identity.
        ''' </summary>
        Private Function FindTMatrix(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal Inplane As Vector3) As Double(,)
            Dim T(3, 3) As Double
            Dim i As Integer, j As Integer
            For i = 1 To 3
                For j = 1 To 3
                    T(i, j) = 0.0
                Next j
            Next i
            Dim dist As Double
            Dim dk As Double
            'we are looking for the plane that contains previouse and next lines
            Dim ba As Vector3 = New Vector3(CSng((x2 - x1)), CSng((y2 - y1)), CSng(z2 - z1))
            dist = ba.Length
            If dist = 0.0 Then 'that means this point is not valide so the point number should be reduced by 1
                T(1, 1) = 1
                T(2, 2) = 1
                T(3, 3) = 1
                Return T
            End If
            Dim dnzz As Vector3
            ' When one coordinate is equal and the other two differ, the segment is perpendicular
            ' to that axis, so the axis cannot be parallel to it and serves as the reference.
            ' Otherwise the shared bend normal is used, or the Z axis if there is none.
            If x1 = x2 And y1 <> y2 And z1 <> z2 Then
                dnzz = New Vector3(1.0F, 0, 0)
            ElseIf y1 = y2 And x1 <> x2 And z1 <> z2 Then
                dnzz = New Vector3(0, 1.0F, 0)
            ElseIf z1 = z2 And x1 <> x2 And y1 <> y2 Then
                dnzz = New Vector3(0, 0, 1.0F)
            Else
                If Inplane.Length > 0 Then
                    dnzz = Inplane
                Else
                    dnzz = New Vector3(0, 0, 1.0F)
                End If
            End If
            Dim dc As Vector3 = Vector3.Cross(ba, dnzz)
            dk = dc.Length
            If dk = 0 Then
                T(1, 1) = 1
                T(2, 2) = 1
                T(3, 3) = 1
                Return T
            End If

            dc.X = dc.X / dk
            dc.Y = dc.Y / dk
            dc.Z = dc.Z / dk
            Dim da As Vector3
            Dim da2 As Vector3

            da2 = New Vector3(CSng(ba.X / dist), CSng(ba.Y / dist), CSng(ba.Z / dist))
            da = New Vector3(dc.X, dc.Y, dc.Z)

            Dim db As Vector3
            db = Vector3.Cross(da2, da)
            dist = db.Length
            db.X = db.X / dist
            db.Y = db.Y / dist
            db.Z = db.Z / dist
            T(1, 1) = da.X
            T(1, 2) = db.X
            T(1, 3) = da2.X
            T(2, 1) = da.Y
            T(2, 2) = db.Y
            T(2, 3) = da2.Y
            T(3, 1) = da.Z
            T(3, 2) = db.Z
            T(3, 3) = da2.Z

            Return T
        End Function
        ''' <summary>
        ''' Builds the frame at a bend p2 between p1 and p3; its third column, the only part the
        ''' mesh builder reads, is the normal of the plane containing the bisector and the reference
        ''' normal. Example: p1=(0,0,0), p2=(1,0,0), p3=(1,1,0) gives bisector (-0.707,0.707,0) and
        ''' reference Z, since every z is 0. Column 3 is then (0.707,0.707,0), midway between the
        ''' incoming and outgoing directions.
        ''' </summary>
        Private Function FindTMatrix2(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByVal z3 As Double, ByVal inplane As Vector3) As Double(,)
            Dim T(3, 3) As Double
            Dim i As Integer, j As Integer
            For i = 1 To 3
                For j = 1 To 3
                    T(i, j) = 0.0
                Next j
            Next i
            Dim dist As Double, dk As Double
            Dim dbc As Double
            dist = System.Math.Sqrt((x2 - x1) ^ 2 + (y2 - y1) ^ 2 + (z2 - z1) ^ 2)
            dbc = System.Math.Sqrt((x2 - x3) ^ 2 + (y2 - y3) ^ 2 + (z2 - z3) ^ 2)

            ' Moves both neighbours to unit distance from p2 so that the midpoint below lies on
            ' the angle bisector whatever the segment lengths are.
            If dist > 0 And dbc > 0 Then
                x1 = x2 - (x2 - x1) / dist
                y1 = y2 - (y2 - y1) / dist
                z1 = z2 - (z2 - z1) / dist
                x3 = x2 - (x2 - x3) / dbc
                y3 = y2 - (y2 - y3) / dbc
                z3 = z2 - (z2 - z3) / dbc
            End If
            Dim pxx As Vector3
            pxx = New Vector3(CSng((x1 + x3) / 2 - x2), CSng((y1 + y3) / 2 - y2), CSng((z1 + z3) / 2 - z2))
            dist = pxx.Length
            ' Neighbours exactly opposite each other, as on a straight run, give a zero midpoint
            ' offset, so the incoming direction is used instead.
            If dist = 0.0 Then 'that means this point is not valide so the point number should be reduced by 1
                pxx = New Vector3(CSng((x2 - x1)), CSng((y2 - y1)), CSng((z2 - z1)))
                pxx = Vector3.Normalize(pxx)
            Else
                pxx.X = pxx.X / dist
                pxx.Y = pxx.Y / dist
                pxx.Z = pxx.Z / dist
            End If

            Dim dnzz As Vector3
            ' Three points sharing one coordinate lie in a plane perpendicular to that axis, so
            ' that axis is the bend normal.
            If x1 = x2 And x2 = x3 Then
                dnzz = New Vector3(1.0F, 0, 0)
            ElseIf y1 = y2 And y2 = y3 Then
                dnzz = New Vector3(0, 1.0F, 0)
            ElseIf z1 = z2 And z2 = z3 Then
                dnzz = New Vector3(0, 0, 1.0F)
            Else
                If inplane.Length > 0 Then
                    dnzz = inplane
                Else
                    dnzz = New Vector3(0, 0, 1.0F)
                End If
            End If


            Dim dc As Vector3 = Vector3.Cross(pxx, dnzz)
            dk = dc.Length
            If dk = 0 Then
                T(1, 1) = 1
                T(2, 2) = 1
                T(3, 3) = 1
                Return T
            End If

            Dim da2 As Vector3 = New Vector3(dc.X, dc.Y, dc.Z)
            Dim da As Vector3 = New Vector3(pxx.X, pxx.Y, pxx.Z)

            Dim db As Vector3
            db = Vector3.Cross(da2, da)
            dist = db.Length
            db.X = db.X / dist
            db.Y = db.Y / dist
            db.Z = db.Z / dist
            T(1, 1) = da.X
            T(1, 2) = db.X
            T(1, 3) = da2.X
            T(2, 1) = da.Y
            T(2, 2) = db.Y
            T(2, 3) = da2.Y
            T(3, 1) = da.Z
            T(3, 2) = db.Z
            T(3, 3) = da2.Z

            Return T
        End Function
    End Structure

    ''' <summary>
    ''' Returns the direction of (xDiff, yDiff) as an angle in [0, 2*pi), correcting the Atan result
    ''' by quadrant. (-1, -1) gives Atan = pi/4 and then pi + pi/4; (0, -2) gives 3*pi/2. For (0, 0)
    ''' the y test runs after the x test and sets 0. The ByRef arguments are not changed.
    ''' </summary>
    Public Function CalCulateAngleDX(ByRef xDiff As Double, ByRef yDiff As Double) As Double
        Dim Angle As Double
        Dim pi As Double
        pi = System.Math.Atan(1) * 4
        If xDiff = 0 Then
            If (yDiff >= 0) Then
                Angle = pi / 2
            Else
                Angle = 3 * pi / 2
            End If
        End If
        If yDiff = 0 Then
            If xDiff >= 0 Then
                Angle = 0
            Else
                Angle = pi
            End If
        End If
        If xDiff <> 0 And yDiff <> 0 Then
            Angle = System.Math.Atan(yDiff / xDiff)
            If xDiff > 0 And yDiff > 0 Then
                Angle = Math.Abs(Angle)
            End If
            If xDiff < 0 And yDiff > 0 Then
                Angle = pi - Math.Abs(Angle)
            End If
            If xDiff < 0 And yDiff < 0 Then
                Angle = pi + Math.Abs(Angle)
            End If
            If xDiff > 0 And yDiff < 0 Then
                Angle = 2 * pi - Math.Abs(Angle)
            End If
        End If

        CalCulateAngleDX = Angle
    End Function

    ''' <summary>
    ''' Projects Point orthogonally onto the plane through PlanePoint with normal PlaneNormal;
    ''' because it divides by the normal's squared length, the normal need not be unit. Example:
    ''' normal (0,0,2), plane point at the origin, point (1,2,3) gives N = -6, D = 4, s = -1.5 and
    ''' the result (1,2,0).
    ''' </summary>
    Private Function FindPointAtIntersectionOfPlane(ByVal PlaneNormal As Vector3, ByVal PlanePoint As Vector3, ByVal Point As Vector3) As Vector3
        Dim Intersect As Vector3
        Intersect = New Vector3(0.0F, 0.0F, 0.0F)
        Dim u As Vector3

        u = New Vector3(0.0F, 0.0F, 0.0F)
        u.X = CSng(Point.X - PlanePoint.X)
        u.Y = CSng(Point.Y - PlanePoint.Y)
        u.Z = CSng(Point.Z - PlanePoint.Z)

        Dim D, N, sI As Double
        N = -Vector3.Dot(PlaneNormal, u)
        D = Vector3.Dot(PlaneNormal, PlaneNormal)
        sI = N / D
        Intersect.X = CSng(Point.X + sI * PlaneNormal.X)
        Intersect.Y = CSng(Point.Y + sI * PlaneNormal.Y)
        Intersect.Z = CSng(Point.Z + sI * PlaneNormal.Z)
        Return Intersect
    End Function

End Module
