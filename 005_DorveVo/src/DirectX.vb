' Holds small Direct3D data types and builds a shadow volume from a mesh. DxPointClass and the
' depth-stencil pairing only store values. ShadowVolume.BuildFromMesh locks the mesh buffers and
' collects the edges of the faces that face away from the light. AddEdge cancels any edge seen
' twice, which leaves the silhouette. Each remaining edge is pushed away from the light into a
' quad, and Render later draws those triangles with the count BuildFromMesh left behind.
Imports System.Runtime.InteropServices
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D
Imports Microsoft.VisualBasic

''' <summary>
''' Pairs a depth-stencil format with a multisample type as plain public fields, with no checks.
''' </summary>
Public Class clsDepthStencilMultiSampleConflict

#Region "Class Declarations"

    'Note, these classes are vb.net version of classes that originally are in SampleFramework (MSDX) and C++
    Public DepthStencilFormat As DepthFormat
    Public MultiSampleType As MultiSampleType
#End Region

End Class

''' <summary>
''' Description of Point in Direct X coordinate system
''' </summary>
<Serializable()>
Public Class DxPointClass

    Public Sub New()


    End Sub
    ''' <summary>
    ''' Sets the name and all three coordinates in one call; the empty constructor leaves them at
    ''' zero and an empty name.
    ''' </summary>
    Public Sub New(Name As String, X As Double, y As Double, z As Double)
        nname = Name
        xValue = X
        yValue = y
        zValue = z

    End Sub
    Private xValue As Double = 0
    Public Property X() As Double
        Get
            Return xValue
        End Get
        Set(ByVal Value As Double)
            xValue = Value
        End Set
    End Property

    Private yValue As Double = 0
    Public Property Y() As Double
        Get
            Return yValue
        End Get
        Set(ByVal Value As Double)
            yValue = Value
        End Set
    End Property

    Private zValue As Double = 0
    Public Property Z() As Double
        Get
            Return zValue
        End Get
        Set(ByVal Value As Double)
            zValue = Value
        End Set
    End Property


    Private nname As String = ""

    Public Property Name() As String
        Get
            Return nname
        End Get

        Set(ByVal Value As String)
            nname = Value
        End Set
    End Property
End Class

Public Class ShadowVolume
    Private vertices As Vector3()
    ''' <summary>
    ''' Counts the filled slots of vertices; Render draws only up to this count, and Reset zeroes it
    ''' so nothing is drawn.
    ''' </summary>
    Private numVertices As Integer

    Public Sub New()
        numVertices = 0
    End Sub

    Public Sub Reset()
        numVertices = 0
    End Sub

    Public Sub Render(device As Device)
        device.VertexFormat = CustomVertex.PositionOnly.Format

        If numVertices > 0 Then
            ' Every edge adds six vertices, so the count divides evenly: 2 edges give 12 vertices
            ' and 4 triangles.
            device.DrawUserPrimitives(PrimitiveType.TriangleList, CInt(numVertices / 3), vertices)
        End If
    End Sub

    ' Mesh vertex type
    Public Structure MeshVertex
        ''' <summary>
        ''' The vertex buffer is read through this layout, so the field order and types must match
        ''' the mesh's vertex format.
        ''' </summary>
        Public p, n As Vector3
        Public tu, tv As Single
    End Structure

    Public Sub BuildFromMesh(mesh As Mesh, light As Vector3)

        Dim verts As MeshVertex() = Nothing
        Dim indices As Int16() = Nothing
        Dim edges As Int16() = Nothing
        Dim i As Integer
        Dim numFaces As Integer
        Dim numMeshVertices As Integer
        ' Find out about mesh
        numFaces = mesh.NumberFaces
        numMeshVertices = mesh.NumberVertices

        Dim numEdges = 0

        ' Allocate worst case for upper bounds:
        '   Each face has at most 3 edges, which always cast a
        '   quad shadow convex volume (6 faces max per quad), so

        Vertices = New Vector3(numMeshVertices * 6) {}
        ' Each edge uses two index slots and each face adds at most three edges, so six slots per
        ' face covers the worst case.
        edges = New Int16(numFaces * 6) {}

        ' Lock index/vertex buffers
        verts = CType(mesh.LockVertexBuffer(GetType(MeshVertex), CType(0, LockFlags), numMeshVertices), MeshVertex())
        indices = CType(mesh.LockIndexBuffer(GetType(Int16), CType(0, LockFlags), numFaces * 3), Int16())
        ' The Finally block unlocks both buffers even if the loops throw.
        Try

        ' Find and extract edges
        For i = 0 To numFaces - 1
            Dim v0, v1, v2 As Int16
            Dim p0, p1, p2 As Vector3
            Dim edge01, edge12, normal As Vector3
            ' Extract indices of this face
            v0 = indices(3 * i + 0)
            v1 = indices(3 * i + 1)
            v2 = indices(3 * i + 2)

            ' Masking widens the signed 16-bit index to an unsigned Integer, so a stored -1 reads
            ' as vertex 65535, not a negative index.
            p0 = verts(v0 And &HFFFF).p
            p1 = verts(v1 And &HFFFF).p
            p2 = verts(v2 And &HFFFF).p

            edge01 = Vector3.Subtract(p2, p1)
            edge12 = Vector3.Subtract(p1, p0)

            ' The sign of this normal depends on the face's winding, and a non-negative dot with
            ' light marks the face as back-facing.
            normal = Vector3.Cross(edge01, edge12)

            ' If face is facing away from the light
            If Vector3.Dot(normal, light) >= 0.0F Then
                ' Add its edges to the silohoutte
                AddEdge(edges, numEdges, v0, v1)
                ' An edge shared by two back-facing faces is added twice and cancels, so only
                ' boundary edges remain.
                AddEdge(edges, numEdges, v1, v2)
                AddEdge(edges, numEdges, v2, v0)
            End If
        Next

        ' Add degenerate quads for each edge
        For i = 0 To numEdges - 1
            Dim v0, v1 As Vector3
            Dim v2, v3 As Vector3

            v0 = verts(edges(2 * i + 0) And &HFFFF).p
            v1 = verts(edges(2 * i + 1) And &HFFFF).p

            ' Project along the light direction
            v2 = Vector3.Subtract(v0, Vector3.Multiply(light, 10.0F))
            v3 = Vector3.Subtract(v1, Vector3.Multiply(light, 10.0F))

            'Faces
            Vertices(numVertices) = v0
            numVertices += 1
            Vertices(numVertices) = v1
            numVertices += 1
            Vertices(numVertices) = v2
            numVertices += 1

            Vertices(numVertices) = v1
            numVertices += 1
            Vertices(numVertices) = v3
            numVertices += 1
            Vertices(numVertices) = v2
            numVertices += 1
        Next

        Finally
        ' Cleanup
        mesh.UnlockVertexBuffer()
        mesh.UnlockIndexBuffer()
        End Try
    End Sub

    Public Sub BuildFromSAFEMesh(light As Vector3)
    End Sub


    ''' <summary>
    ''' Searches the stored pairs in either order. A match is removed by moving the last pair into
    ''' its slot, so order isn't kept; otherwise the new pair is appended. numEdges is ByRef, so the
    ''' caller's count changes too.
    ''' </summary>
    Public Sub AddEdge(edges As Int16(), ByRef numEdges As Integer, v0 As Int16, v1 As Int16)
        ' Remove interior edges (which appear in the list twice)
        For i = 0 To numEdges - 1
            If edges(2 * i + 0) = v0 And edges(2 * i + 1) = v1 Or edges(2 * i + 0) = v1 And edges(2 * i + 1) = v0 Then
                ' With only one stored edge, the match is that edge itself, so lowering the count
                ' is enough.
                If numEdges > 1 Then
                    ' Copy just-freed entry
                    edges(2 * i + 0) = edges(2 * (numEdges - 1) + 0)
                    edges(2 * i + 1) = edges(2 * (numEdges - 1) + 1)
                End If
                numEdges -= 1
                Return
            End If
        Next

        edges(2 * numEdges + 0) = v0
        edges(2 * numEdges + 1) = v1
        numEdges += 1
    End Sub

Public Function Dispose() As Boolean
End Function

End Class
