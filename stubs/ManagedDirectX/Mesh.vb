' Stands in for Managed DirectX (Microsoft.DirectX.Direct3D): meshes that keep their vertices and indices,
' build box, sphere, cylinder and torus geometry, compute normals, find the faces that share each edge
' and intersect rays with their triangles.

Imports System.Runtime.InteropServices

Namespace Microsoft.DirectX.Direct3D

    Public Structure IntersectInformation
        Public FaceIndex As Integer
        Public U As Single
        Public V As Single
        Public Dist As Single
    End Structure

    ''' <summary>
    ''' No attribute buffer is kept, so faces carry no subset id here; Direct3D meshes store an
    ''' attribute id for each face and split drawing by it.
    ''' </summary>
    Public MustInherit Class BaseMesh
        Implements IDisposable

        Protected m_Device As Device
        Protected m_VertexBuffer As VertexBuffer
        Protected m_IndexBuffer As IndexBuffer
        Protected m_Options As MeshFlags
        Protected m_VertexFormat As VertexFormats
        Private m_Disposed As Boolean

        Public ReadOnly Property Device() As Device
            Get
                Return m_Device
            End Get
        End Property

        Public ReadOnly Property VertexBuffer() As VertexBuffer
            Get
                Return m_VertexBuffer
            End Get
        End Property

        Public ReadOnly Property IndexBuffer() As IndexBuffer
            Get
                Return m_IndexBuffer
            End Get
        End Property

        Public ReadOnly Property NumberVertices() As Integer
            Get
                Return m_VertexBuffer.SizeInBytes \ NumberBytesPerVertex
            End Get
        End Property

        Public ReadOnly Property NumberFaces() As Integer
            Get
                Return m_IndexBuffer.GetData().Length \ 3
            End Get
        End Property

        Public ReadOnly Property VertexFormat() As VertexFormats
            Get
                Return m_VertexFormat
            End Get
        End Property

        Public ReadOnly Property Options() As MeshFlags
            Get
                Return m_Options
            End Get
        End Property

        Public ReadOnly Property NumberBytesPerVertex() As Integer
            Get
                Return New FvfLayout(m_VertexFormat).Stride
            End Get
        End Property

        Public ReadOnly Property Disposed() As Boolean
            Get
                Return m_Disposed
            End Get
        End Property

        Public Function LockVertexBuffer(ByVal typeVertex As Type, ByVal flags As LockFlags, ByVal ParamArray ranks As Integer()) As Array
            Return m_VertexBuffer.Lock(0, typeVertex, flags, ranks)
        End Function

        Public Function LockVertexBuffer(ByVal flags As LockFlags) As GraphicsStream
            Return m_VertexBuffer.Lock(0, 0, flags)
        End Function

        Public Sub UnlockVertexBuffer()
            m_VertexBuffer.Unlock()
        End Sub

        Public Function LockIndexBuffer(ByVal typeIndex As Type, ByVal flags As LockFlags, ByVal ParamArray ranks As Integer()) As Array
            Return m_IndexBuffer.Lock(0, typeIndex, flags, ranks)
        End Function

        Public Function LockIndexBuffer(ByVal flags As LockFlags) As GraphicsStream
            Return m_IndexBuffer.Lock(0, 0, flags)
        End Function

        Public Sub UnlockIndexBuffer()
            m_IndexBuffer.Unlock()
        End Sub

        ''' <summary>The vertex bytes and their layout.</summary>
        Friend Function VertexBytes() As Byte()
            Return ToBytes(m_VertexBuffer.GetData())
        End Function

        Friend Function VertexPosition(ByVal bytes As Byte(), ByVal index As Integer) As Vector3
            Dim o As Integer = index * NumberBytesPerVertex
            Return New Vector3(BitConverter.ToSingle(bytes, o), BitConverter.ToSingle(bytes, o + 4), BitConverter.ToSingle(bytes, o + 8))
        End Function

        ''' <summary>Index i of the index list (0 when out of range).</summary>
        Friend Function Index(ByVal i As Integer) As Integer
            Return m_IndexBuffer.GetIndex(i)
        End Function

        ''' <summary>The triangle list as vertex structs, three per face (what DrawSubset draws).</summary>
        Friend Function TriangleVertices() As Array
            Dim data As Array = m_VertexBuffer.GetData()
            Dim n As Integer = NumberFaces * 3
            Dim a As Array = Array.CreateInstance(data.GetType().GetElementType(), n)
            If data.GetType().GetElementType() Is GetType(Byte) Then Return a
            For i As Integer = 0 To n - 1
                Dim k As Integer = Index(i)
                If k >= 0 AndAlso k < data.Length Then a.SetValue(data.GetValue(k), i)
            Next
            Return a
        End Function

        ''' <summary>Sets each vertex normal to the normalised sum of the normals of the faces that use it.</summary>
        Public Sub ComputeNormals()
            Dim lay As New FvfLayout(m_VertexFormat)
            If lay.NormalOffset < 0 Then Return
            Dim b As Byte() = VertexBytes()
            Dim nv As Integer = NumberVertices
            Dim sums(nv - 1) As Vector3
            For f As Integer = 0 To NumberFaces - 1
                Dim i0 As Integer = Index(f * 3), i1 As Integer = Index(f * 3 + 1), i2 As Integer = Index(f * 3 + 2)
                If i0 >= nv OrElse i1 >= nv OrElse i2 >= nv OrElse i0 < 0 OrElse i1 < 0 OrElse i2 < 0 Then Continue For
                Dim p0 As Vector3 = VertexPosition(b, i0)
                Dim fn As Vector3 = Vector3.Normalize(Vector3.Cross(VertexPosition(b, i1) - p0, VertexPosition(b, i2) - p0))
                sums(i0) += fn : sums(i1) += fn : sums(i2) += fn
            Next
            For v As Integer = 0 To nv - 1
                Dim n As Vector3 = Vector3.Normalize(sums(v))
                Dim o As Integer = v * lay.Stride + lay.NormalOffset
                Array.Copy(BitConverter.GetBytes(n.X), 0, b, o, 4)
                Array.Copy(BitConverter.GetBytes(n.Y), 0, b, o + 4, 4)
                Array.Copy(BitConverter.GetBytes(n.Z), 0, b, o + 8, 4)
            Next
            CopyInto(b, m_VertexBuffer.GetData())
        End Sub

        ''' <summary>Fills adjacency(3 * f + e) with another face that has edge e of face f (corners e and e + 1,
        ''' the last edge closing on corner 0), or -1. Two corners are one when they share a vertex or a position;
        ''' with epsilon above 0, positions are first rounded to steps of epsilon.</summary>
        Public Sub GenerateAdjacency(ByVal epsilon As Single, ByVal adjacency As Integer())
            Dim b As Byte() = VertexBytes()
            Dim corner(NumberVertices - 1) As Integer
            Dim seen As New Dictionary(Of Tuple(Of Single, Single, Single), Integer)
            For i As Integer = 0 To NumberVertices - 1
                Dim p As Vector3 = VertexPosition(b, i)
                ' Rounding to a grid of epsilon is not Direct3D's rule, which treats positions
                ' closer than epsilon as coincident. For example, 0.49 and 0.51 with epsilon 1
                ' round to 0 and 1 and stay apart here.
                If epsilon > 0 Then p = New Vector3(CSng(Math.Round(p.X / epsilon)), CSng(Math.Round(p.Y / epsilon)), CSng(Math.Round(p.Z / epsilon)))
                Dim key As Tuple(Of Single, Single, Single) = Tuple.Create(p.X, p.Y, p.Z)
                If Not seen.TryGetValue(key, corner(i)) Then seen.Add(key, i) : corner(i) = i
            Next
            Dim edgeKey As Func(Of Integer, Integer, Tuple(Of Integer, Integer)) =
                Function(f, e) Tuple.Create(Math.Min(corner(Index(f * 3 + e)), corner(Index(f * 3 + (e + 1) Mod 3))),
                                            Math.Max(corner(Index(f * 3 + e)), corner(Index(f * 3 + (e + 1) Mod 3))))
            Dim edgeFaces As New Dictionary(Of Tuple(Of Integer, Integer), List(Of Integer))
            For f As Integer = 0 To NumberFaces - 1
                For e As Integer = 0 To 2
                    Dim key As Tuple(Of Integer, Integer) = edgeKey(f, e)
                    If Not edgeFaces.ContainsKey(key) Then edgeFaces.Add(key, New List(Of Integer))
                    edgeFaces(key).Add(f)
                Next
            Next
            For f As Integer = 0 To NumberFaces - 1
                For e As Integer = 0 To 2
                    adjacency(f * 3 + e) = -1
                    For Each g As Integer In edgeFaces(edgeKey(f, e))
                        If g <> f Then adjacency(f * 3 + e) = g : Exit For
                    Next
                Next
            Next
        End Sub

        ''' <summary>
        ''' This draws nothing itself: it passes the mesh and attributeID to the device and does
        ''' nothing when there is no device. Direct3D instead renders the faces whose attribute id
        ''' matches, but this mesh holds no attribute ids for its faces.
        ''' </summary>
        Public Sub DrawSubset(ByVal attributeID As Integer)
            If m_Device IsNot Nothing Then m_Device.RecordMesh(Me, attributeID)
        End Sub

        ''' <summary>
        ''' This only marks the mesh as disposed and leaves its vertex and index buffers untouched,
        ''' whereas disposing a Managed DirectX mesh releases the underlying Direct3D mesh.
        ''' </summary>
        Public Overridable Sub Dispose() Implements IDisposable.Dispose
            m_Disposed = True
        End Sub
    End Class

    ''' <summary>
    ''' Of the Managed DirectX mesh factories, only Box, Sphere, Cylinder and Torus exist in this
    ''' stub; FromFile, Teapot, Polygon and TextFromFont are absent.
    ''' </summary>
    Public Class Mesh
        Inherits BaseMesh

        Public Sub New(ByVal numFaces As Integer, ByVal numVertices As Integer, ByVal options As MeshFlags, ByVal vertexFormat As VertexFormats, ByVal device As Device)
            m_Device = device
            m_Options = options
            m_VertexFormat = vertexFormat
            Dim t As Type = VertexTypeFor(vertexFormat)
            If t Is Nothing Then
                m_VertexBuffer = New VertexBuffer(GetType(Byte), numVertices * New FvfLayout(vertexFormat).Stride, device, Usage.None, vertexFormat, Pool.Managed)
            Else
                m_VertexBuffer = New VertexBuffer(t, numVertices, device, Usage.None, vertexFormat, Pool.Managed)
            End If
            m_IndexBuffer = New IndexBuffer(If((options And MeshFlags.Use32Bit) <> 0, GetType(Integer), GetType(Short)), numFaces * 3, device, Usage.None, Pool.Managed)
        End Sub

        ''' <summary>A copy in another vertex format: position, normal, diffuse, specular and texture
        ''' coordinates are carried over where both formats have them.</summary>
        Public Function Clone(ByVal options As MeshFlags, ByVal vertexFormat As VertexFormats, ByVal device As Device) As Mesh
            Dim m As New Mesh(NumberFaces, NumberVertices, options, vertexFormat, device)
            Dim src As New FvfLayout(m_VertexFormat), dst As New FvfLayout(vertexFormat)
            Dim sb As Byte() = VertexBytes(), db(NumberVertices * dst.Stride - 1) As Byte
            For v As Integer = 0 To NumberVertices - 1
                Dim so As Integer = v * src.Stride, d0 As Integer = v * dst.Stride
                Array.Copy(sb, so, db, d0, Math.Min(src.PositionSize, dst.PositionSize))
                If src.NormalOffset >= 0 AndAlso dst.NormalOffset >= 0 Then Array.Copy(sb, so + src.NormalOffset, db, d0 + dst.NormalOffset, 12)
                If src.DiffuseOffset >= 0 AndAlso dst.DiffuseOffset >= 0 Then Array.Copy(sb, so + src.DiffuseOffset, db, d0 + dst.DiffuseOffset, 4)
                If src.SpecularOffset >= 0 AndAlso dst.SpecularOffset >= 0 Then Array.Copy(sb, so + src.SpecularOffset, db, d0 + dst.SpecularOffset, 4)
                If src.TextureOffset >= 0 AndAlso dst.TextureOffset >= 0 Then Array.Copy(sb, so + src.TextureOffset, db, d0 + dst.TextureOffset, 8 * Math.Min(src.TextureCount, dst.TextureCount))
            Next
            CopyInto(db, m.m_VertexBuffer.GetData())
            Dim idx As Array = m.m_IndexBuffer.GetData()
            For i As Integer = 0 To idx.Length - 1
                idx.SetValue(Convert.ChangeType(Index(i), idx.GetType().GetElementType()), i)
            Next
            Return m
        End Function

        ''' <summary>Keeps the surface as it is: the stand-in draws nothing, so the patches are not subdivided
        ''' and hit tests run on the original triangles.</summary>
        Public Shared Function TessellateNPatches(ByVal meshSource As Mesh, ByVal adjacencyIn As Integer(), ByVal numSegs As Single, ByVal quadraticInterpNormals As Boolean) As Mesh
            ' adjacencyIn, numSegs and quadraticInterpNormals are all ignored, and the result has
            ' exactly the source's faces. Direct3D instead returns a mesh with more faces when
            ' numSegs is above 1.
            Return meshSource.Clone(meshSource.Options, meshSource.VertexFormat, meshSource.Device)
        End Function

        ''' <summary>Nearest crossing of the ray rayPos + t * rayDir (t >= 0) with a face, both sides counted.
        ''' Dist is t; U and V are the barycentric weights of the face's second and third vertices.</summary>
        Public Function Intersect(ByVal rayPos As Vector3, ByVal rayDir As Vector3, ByRef closestHit As IntersectInformation) As Boolean
            Dim b As Byte() = VertexBytes()
            Dim nv As Integer = NumberVertices
            Dim found As Boolean = False
            Dim best As New IntersectInformation With {.Dist = Single.MaxValue}
            For f As Integer = 0 To NumberFaces - 1
                Dim i0 As Integer = Index(f * 3), i1 As Integer = Index(f * 3 + 1), i2 As Integer = Index(f * 3 + 2)
                If i0 >= nv OrElse i1 >= nv OrElse i2 >= nv OrElse i0 < 0 OrElse i1 < 0 OrElse i2 < 0 Then Continue For
                Dim t, u, v As Single
                If RayTriangle(rayPos, rayDir, VertexPosition(b, i0), VertexPosition(b, i1), VertexPosition(b, i2), t, u, v) AndAlso t < best.Dist Then
                    best = New IntersectInformation With {.FaceIndex = f, .U = u, .V = v, .Dist = t}
                    found = True
                End If
            Next
            If found Then closestHit = best
            Return found
        End Function

        Public Function Intersect(ByVal rayPos As Vector3, ByVal rayDir As Vector3) As Boolean
            Dim info As IntersectInformation
            Return Intersect(rayPos, rayDir, info)
        End Function

        ' Moller-Trumbore, in double precision.
        Private Shared Function RayTriangle(ByVal o As Vector3, ByVal d As Vector3, ByVal p0 As Vector3, ByVal p1 As Vector3, ByVal p2 As Vector3, ByRef t As Single, ByRef u As Single, ByRef v As Single) As Boolean
            Dim e1x As Double = p1.X - p0.X, e1y As Double = p1.Y - p0.Y, e1z As Double = p1.Z - p0.Z
            Dim e2x As Double = p2.X - p0.X, e2y As Double = p2.Y - p0.Y, e2z As Double = p2.Z - p0.Z
            Dim px As Double = d.Y * e2z - d.Z * e2y, py As Double = d.Z * e2x - d.X * e2z, pz As Double = d.X * e2y - d.Y * e2x
            Dim det As Double = e1x * px + e1y * py + e1z * pz
            If Math.Abs(det) < 1.0E-12 Then Return False
            Dim sx As Double = o.X - p0.X, sy As Double = o.Y - p0.Y, sz As Double = o.Z - p0.Z
            Dim uu As Double = (sx * px + sy * py + sz * pz) / det
            If uu < 0 OrElse uu > 1 Then Return False
            Dim qx As Double = sy * e1z - sz * e1y, qy As Double = sz * e1x - sx * e1z, qz As Double = sx * e1y - sy * e1x
            Dim vv As Double = (d.X * qx + d.Y * qy + d.Z * qz) / det
            If vv < 0 OrElse uu + vv > 1 Then Return False
            Dim tt As Double = (e2x * qx + e2y * qy + e2z * qz) / det
            If tt < 0 Then Return False
            t = CSng(tt) : u = CSng(uu) : v = CSng(vv)
            Return True
        End Function

        ' ---- shapes (Position | Normal vertices, 16-bit indices) ----

        Private Shared Function Build(ByVal device As Device, ByVal verts As List(Of CustomVertex.PositionNormal), ByVal indices As List(Of Integer)) As Mesh
            Dim m As New Mesh(indices.Count \ 3, verts.Count, MeshFlags.Managed, CustomVertex.PositionNormal.Format, device)
            verts.ToArray().CopyTo(m.m_VertexBuffer.GetData(), 0)
            Dim idx As Array = m.m_IndexBuffer.GetData()
            For i As Integer = 0 To indices.Count - 1
                idx.SetValue(CShort(indices(i)), i)
            Next
            Return m
        End Function

        Private Shared Function V(ByVal p As Vector3, ByVal n As Vector3) As CustomVertex.PositionNormal
            Return New CustomVertex.PositionNormal(p.X, p.Y, p.Z, n.X, n.Y, n.Z)
        End Function

        ''' <summary>A box centred on the origin: 24 vertices (4 per side, with the side's normal), 12 faces.</summary>
        Public Shared Function Box(ByVal device As Device, ByVal width As Single, ByVal height As Single, ByVal depth As Single) As Mesh
            Dim hx As Single = width / 2, hy As Single = height / 2, hz As Single = depth / 2
            Dim verts As New List(Of CustomVertex.PositionNormal), indices As New List(Of Integer)
            ' normal, then two in-plane axes whose cross product points along the normal
            Dim sides As Vector3()() = { _
                New Vector3() {New Vector3(-1, 0, 0), New Vector3(0, 0, -1), New Vector3(0, 1, 0)}, _
                New Vector3() {New Vector3(1, 0, 0), New Vector3(0, 0, 1), New Vector3(0, 1, 0)}, _
                New Vector3() {New Vector3(0, -1, 0), New Vector3(1, 0, 0), New Vector3(0, 0, -1)}, _
                New Vector3() {New Vector3(0, 1, 0), New Vector3(-1, 0, 0), New Vector3(0, 0, -1)}, _
                New Vector3() {New Vector3(0, 0, -1), New Vector3(1, 0, 0), New Vector3(0, 1, 0)}, _
                New Vector3() {New Vector3(0, 0, 1), New Vector3(-1, 0, 0), New Vector3(0, 1, 0)}}
            For Each s As Vector3() In sides
                Dim baseIndex As Integer = verts.Count
                For Each c As Integer() In New Integer()() {New Integer() {-1, -1}, New Integer() {-1, 1}, New Integer() {1, 1}, New Integer() {1, -1}}
                    Dim p As Vector3 = s(0) + s(1) * c(0) + s(2) * c(1)
                    verts.Add(V(New Vector3(p.X * hx, p.Y * hy, p.Z * hz), s(0)))
                Next
                indices.AddRange(New Integer() {baseIndex, baseIndex + 1, baseIndex + 2, baseIndex, baseIndex + 2, baseIndex + 3})
            Next
            Return Build(device, verts, indices)
        End Function

        ''' <summary>A sphere centred on the origin, poles on the z axis: 2 + slices * (stacks - 1) vertices.</summary>
        Public Shared Function Sphere(ByVal device As Device, ByVal radius As Single, ByVal slices As Integer, ByVal stacks As Integer) As Mesh
            Dim verts As New List(Of CustomVertex.PositionNormal), indices As New List(Of Integer)
            verts.Add(V(New Vector3(0, 0, radius), New Vector3(0, 0, 1)))
            For i As Integer = 1 To stacks - 1
                Dim phi As Double = Math.PI * i / stacks
                For j As Integer = 0 To slices - 1
                    Dim theta As Double = 2 * Math.PI * j / slices
                    Dim n As New Vector3(CSng(Math.Sin(phi) * Math.Cos(theta)), CSng(Math.Sin(phi) * Math.Sin(theta)), CSng(Math.Cos(phi)))
                    verts.Add(V(n * radius, n))
                Next
            Next
            Dim bottom As Integer = verts.Count
            verts.Add(V(New Vector3(0, 0, -radius), New Vector3(0, 0, -1)))
            For j As Integer = 0 To slices - 1
                Dim jn As Integer = (j + 1) Mod slices
                indices.AddRange(New Integer() {0, 1 + jn, 1 + j})
                For i As Integer = 0 To stacks - 3
                    Dim a As Integer = 1 + i * slices
                    indices.AddRange(New Integer() {a + j, a + jn, a + slices + jn, a + j, a + slices + jn, a + slices + j})
                Next
                Dim last As Integer = 1 + (stacks - 2) * slices
                indices.AddRange(New Integer() {last + j, last + jn, bottom})
            Next
            Return Build(device, verts, indices)
        End Function

        ''' <summary>A cylinder along z from -length/2 (radius1) to +length/2 (radius2), with closed ends.</summary>
        Public Shared Function Cylinder(ByVal device As Device, ByVal radius1 As Single, ByVal radius2 As Single, ByVal length As Single, ByVal slices As Integer, ByVal stacks As Integer) As Mesh
            Dim verts As New List(Of CustomVertex.PositionNormal), indices As New List(Of Integer)
            Dim slope As Single = (radius1 - radius2) / length
            For i As Integer = 0 To stacks
                Dim z As Single = -length / 2 + length * i / stacks
                Dim r As Single = radius1 + (radius2 - radius1) * i / stacks
                For j As Integer = 0 To slices - 1
                    Dim theta As Double = 2 * Math.PI * j / slices
                    Dim c As Single = CSng(Math.Cos(theta)), s As Single = CSng(Math.Sin(theta))
                    verts.Add(V(New Vector3(r * c, r * s, z), Vector3.Normalize(New Vector3(c, s, slope))))
                Next
            Next
            For i As Integer = 0 To stacks - 1
                For j As Integer = 0 To slices - 1
                    Dim jn As Integer = (j + 1) Mod slices, a As Integer = i * slices, b As Integer = (i + 1) * slices
                    indices.AddRange(New Integer() {a + j, b + j, b + jn, a + j, b + jn, a + jn})
                Next
            Next
            For Each e As Integer In New Integer() {0, stacks}
                Dim z As Single = If(e = 0, -length / 2, length / 2), r As Single = If(e = 0, radius1, radius2)
                Dim n As New Vector3(0, 0, If(e = 0, -1, 1))
                Dim centre As Integer = verts.Count
                verts.Add(V(New Vector3(0, 0, z), n))
                For j As Integer = 0 To slices - 1
                    Dim theta As Double = 2 * Math.PI * j / slices
                    verts.Add(V(New Vector3(CSng(r * Math.Cos(theta)), CSng(r * Math.Sin(theta)), z), n))
                Next
                For j As Integer = 0 To slices - 1
                    Dim jn As Integer = (j + 1) Mod slices
                    If e = 0 Then
                        indices.AddRange(New Integer() {centre, centre + 1 + jn, centre + 1 + j})
                    Else
                        indices.AddRange(New Integer() {centre, centre + 1 + j, centre + 1 + jn})
                    End If
                Next
            Next
            Return Build(device, verts, indices)
        End Function

        ''' <summary>A torus around the z axis: a tube of radius innerRadius whose centre runs on a circle of
        ''' radius outerRadius; sides segments round the tube, rings round the axis.</summary>
        Public Shared Function Torus(ByVal device As Device, ByVal innerRadius As Single, ByVal outerRadius As Single, ByVal sides As Integer, ByVal rings As Integer) As Mesh
            Dim verts As New List(Of CustomVertex.PositionNormal), indices As New List(Of Integer)
            For i As Integer = 0 To rings - 1
                Dim theta As Double = 2 * Math.PI * i / rings
                Dim ct As Double = Math.Cos(theta), st As Double = Math.Sin(theta)
                For j As Integer = 0 To sides - 1
                    Dim phi As Double = 2 * Math.PI * j / sides
                    Dim n As New Vector3(CSng(Math.Cos(phi) * ct), CSng(Math.Cos(phi) * st), CSng(Math.Sin(phi)))
                    Dim rr As Double = outerRadius + innerRadius * Math.Cos(phi)
                    verts.Add(V(New Vector3(CSng(rr * ct), CSng(rr * st), CSng(innerRadius * Math.Sin(phi))), n))
                Next
            Next
            For i As Integer = 0 To rings - 1
                Dim a As Integer = i * sides, b As Integer = ((i + 1) Mod rings) * sides
                For j As Integer = 0 To sides - 1
                    Dim jn As Integer = (j + 1) Mod sides
                    indices.AddRange(New Integer() {a + j, b + j, b + jn, a + j, b + jn, a + jn})
                Next
            Next
            Return Build(device, verts, indices)
        End Function
    End Class

End Namespace
