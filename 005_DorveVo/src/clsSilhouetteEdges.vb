' Builds and draws an edge mesh from a Direct3D mesh. The index layout gives every triangle edge
' four vertices, and EdgeVertex holds a position, a normal and two face normals. The constructor
' runs genEdgeVertices with the mesh and its adjacency data, then genEdgeIndices, then
' createVertexDeclaration, which prepares what render binds before its single indexed draw.
' getFaceNormals and getFaceNormal compute face normals straight from the locked buffers of the
' source mesh. That mesh must use 16-bit indices and a vertex layout of position then normal.
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D

Partial Public Class clsSilhouetteEdges
    'class private members
    Private _device As Device
    Private _vb As VertexBuffer
    Private _ib As IndexBuffer
    Private _decl As VertexDeclaration
    ''' <summary>
    ''' _numVerts is passed to the draw call as the vertex count, and _numFaces is the number of
    ''' triangles drawn, two per edge.
    ''' </summary>
    Private _numVerts As Integer
    Private _numFaces As Integer

    'structures
    Public Structure MeshVertex
        Public position As Vector3
        Public normal As Vector3
        ''' <summary>
        ''' Set only by initialize. The vertex reads below rely on the field order, position then
        ''' normal.
        ''' </summary>
        Public Shared FVF As VertexFormats
        Public Sub initialize()

            FVF = VertexFormats.Position Or VertexFormats.Normal   'declare the flexible vertex format
        End Sub
    End Structure

    ''' <summary>
    ''' Laid out to match createVertexDeclaration: four Float3 fields at byte offsets 0, 12, 24 and
    ''' 36, with the last three read as normal usage indices 0, 1 and 2.
    ''' </summary>
    Public Structure EdgeVertex
        Public position As Vector3
        Public normal As Vector3
        Public faceNormal1 As Vector3
        Public faceNormal2 As Vector3
    End Structure

    Sub New(ByVal indevice As Device, ByVal msh As Mesh, ByVal adjBuffer() As Integer)
        Me._device = indevice
        Me._vb = Nothing
        Me._ib = Nothing
        Me._decl = Nothing
        Me._numVerts = 0
        Me._numFaces = 0

        ' The order matters, since the declaration and both buffers must exist before render is
        ' called.
        Call genEdgeVertices(msh, adjBuffer)
        Call genEdgeIndices(msh)
        Call createVertexDeclaration()

    End Sub


    Public Sub render()

        Me._device.VertexDeclaration = Me._decl
        Me._device.SetStreamSource(0, Me._vb, 0)
        Me._device.Indices = Me._ib

        ' Draws _numFaces triangles starting at index 0 of the bound buffers, using the vertex
        ' declaration rather than a fixed-function format.
        Me._device.DrawIndexedPrimitives(PrimitiveType.TriangleList, 0, 0, Me._numVerts, 0, Me._numFaces)

    End Sub
    ''' <summary>
    ''' Locks the whole vertex and index buffers of the mesh just to read one face. It takes the
    ''' three 16-bit indices at faceIndex * 3 and returns the normalized cross product of (v1 - v0)
    ''' and (v2 - v0), so the normal follows the face's winding order.
    ''' </summary>
    Private Sub getFaceNormal(ByVal msh As Mesh, ByVal faceIndex As Integer, ByRef faceNormal As Vector3)
        Dim numVertices As Integer
        Dim numFaces As Integer
        Dim i0 As Short
        Dim i1 As Short
        Dim i2 As Short
        Dim v0 As Vector3
        Dim v1 As Vector3
        Dim v2 As Vector3
        Dim e0 As Vector3
        Dim e1 As Vector3


        numVertices = msh.NumberVertices
        numFaces = msh.NumberFaces
        Dim v As MeshVertex() = CType(msh.LockVertexBuffer(GetType(MeshVertex), Nothing, numVertices), MeshVertex())
        Dim indices As Short() = CType(msh.LockIndexBuffer(GetType(Short), Nothing, numFaces * 3), Short())

        i0 = indices(faceIndex * 3)
        i1 = indices(faceIndex * 3 + 1)
        i2 = indices(faceIndex * 3 + 2)

        v0 = v(i0).position
        v1 = v(i1).position
        v2 = v(i2).position
        e0 = v1 - v0
        e1 = v2 - v0
        faceNormal = Vector3.Cross(e0, e1)
        faceNormal = Vector3.Normalize(faceNormal)

        msh.UnlockVertexBuffer()
        msh.UnlockIndexBuffer()
    End Sub

    Private Sub genEdgeIndices(ByRef msh As Mesh)
        Dim numFaces As Integer
        Dim i As Integer
        Dim indices() As Short

        ' Each face contributes three edges, so this local holds the edge count; a 10-face mesh
        ' gives 30 edges and 60 triangles.
        numFaces = msh.NumberFaces * 3
        Me._numFaces = numFaces * 2
        Me._ib = New IndexBuffer(GetType(Short), numFaces * 2 * 2 * 3, Me._device, Usage.WriteOnly, Pool.Managed)
        indices = CType(Me._ib.Lock(0, Nothing), Short())

        For i = 0 To numFaces - 1
            ' Edge i uses vertices 4i to 4i+3 as a quad split into triangles (4i, 4i+1, 4i+2) and
            ' (4i+1, 4i+3, 4i+2). For i = 2, indices 12 to 17 are 8, 9, 10, 9, 11, 10. The Short
            ' conversion overflows once 4i + 3 passes 32767, so a mesh is limited to 2730 faces
            ' (8190 edges).
            indices(i * 6) = CType(i * 4 + 0, Short)
            indices(i * 6 + 1) = CType(i * 4 + 1, Short)
            indices(i * 6 + 2) = CType(i * 4 + 2, Short)
            indices(i * 6 + 3) = CType(i * 4 + 1, Short)
            indices(i * 6 + 4) = CType(i * 4 + 3, Short)
            indices(i * 6 + 5) = CType(i * 4 + 2, Short)
        Next

        ' The buffer is in the Managed pool, so Direct3D keeps a copy and restores it after a
        ' device reset.
        Me._ib.Unlock()

    End Sub

    ''' <summary>
    ''' Returns the current face's normal, and the normals of its three neighbours in
    ''' adjFaceNormals(0) to (2). Each neighbour index is read from adjBuffer at faceIndex * 3 plus
    ''' 0, 1 or 2.
    ''' </summary>
    Private Sub getFaceNormals(ByRef msh As Mesh, ByRef adjBuffer() As Integer, ByRef currentFaceNormal As Vector3, ByRef adjFaceNormals() As Vector3, ByVal faceIndex As Integer)
        Dim adjFace As Integer
        Dim adjFaces() As Short
        Dim adjFaceIndex0 As Short
        Dim adjFaceIndex1 As Short
        Dim adjFaceIndex2 As Short
        Dim adjFaceNormal0 As Vector3
        Dim adjFaceNormal1 As Vector3
        Dim adjFaceNormal2 As Vector3
        Dim numVertices As Integer
        Dim numFaces As Integer

        numVertices = msh.NumberVertices
        numFaces = msh.NumberFaces
        Dim v As MeshVertex() = CType(msh.LockVertexBuffer(GetType(MeshVertex), Nothing, numVertices), MeshVertex())
        Dim indices As Short() = CType(msh.LockIndexBuffer(GetType(Short), Nothing, numFaces * 3), Short())
        ' The whole adjacency array is copied to Short on every call, and a value above 32767
        ' would overflow this conversion.
        ReDim adjFaces(UBound(adjBuffer))
        For adjFace = 0 To UBound(adjBuffer)
            adjFaces(adjFace) = CType(adjBuffer(adjFace), Short)
        Next

        'calculate the normal for the current face, and also for each of the three adjent faces
        getFaceNormal(msh, faceIndex, currentFaceNormal)

        adjFaceIndex0 = adjFaces(faceIndex * 3)
        adjFaceIndex1 = adjFaces(faceIndex * 3 + 1)
        adjFaceIndex2 = adjFaces(faceIndex * 3 + 2)

        'get normal for adjacent face 0
        If adjFaceIndex0 <> 32767 And adjFaceIndex0 > -1 Then

            Dim i0 As Short = indices(adjFaceIndex0 * 3)
            Dim i1 As Short = indices(adjFaceIndex0 * 3 + 1)
            Dim i2 As Short = indices(adjFaceIndex0 * 3 + 2)
            Dim v0 As Vector3 = v(i0).position
            Dim v1 As Vector3 = v(i1).position
            Dim v2 As Vector3 = v(i2).position
            Dim e0 As Vector3 = v1 - v0
            Dim e1 As Vector3 = v2 - v0

            adjFaceNormal0 = Vector3.Cross(e0, e1)
            adjFaceNormal0 = Vector3.Normalize(adjFaceNormal0)
        Else
            adjFaceNormal0 = -currentFaceNormal
        End If

        If adjFaceIndex1 <> 32767 And adjFaceIndex1 > -1 Then
            'get normal for adjacent face 1
            Dim i0 As Short = indices(adjFaceIndex1 * 3)
            Dim i1 As Short = indices(adjFaceIndex1 * 3 + 1)
            Dim i2 As Short = indices(adjFaceIndex1 * 3 + 2)
            Dim v0 As Vector3 = v(i0).position
            Dim v1 As Vector3 = v(i1).position
            Dim v2 As Vector3 = v(i2).position
            Dim e0 As Vector3 = v1 - v0
            Dim e1 As Vector3 = v2 - v0

            adjFaceNormal1 = Vector3.Cross(e0, e1)
            adjFaceNormal1 = Vector3.Normalize(adjFaceNormal1)
        Else
            adjFaceNormal1 = -currentFaceNormal
        End If


        If adjFaceIndex2 <> 32767 And adjFaceIndex2 > -1 Then
            'get normal for adjacent face 2
            Dim i0 As Short = indices(adjFaceIndex2 * 3)
            Dim i1 As Short = indices(adjFaceIndex2 * 3 + 1)
            Dim i2 As Short = indices(adjFaceIndex2 * 3 + 2)
            Dim v0 As Vector3 = v(i0).position
            Dim v1 As Vector3 = v(i1).position
            Dim v2 As Vector3 = v(i2).position
            Dim e0 As Vector3 = v1 - v0
            Dim e1 As Vector3 = v2 - v0

            adjFaceNormal2 = Vector3.Cross(e0, e1)
            adjFaceNormal2 = Vector3.Normalize(adjFaceNormal2)

        Else
            adjFaceNormal2 = -currentFaceNormal
        End If

        ' adjFaceNormals is written in place, so the caller must size it for three elements.
        adjFaceNormals(0) = adjFaceNormal0
        adjFaceNormals(1) = adjFaceNormal1
        adjFaceNormals(2) = adjFaceNormal2

        msh.UnlockVertexBuffer()
        msh.UnlockIndexBuffer()

    End Sub

    ''' <summary>
    ''' Returns False when the device rejects the declaration, leaving _decl as Nothing.
    ''' </summary>
    Private Function createVertexDeclaration() As Boolean
        ' Five elements: four Float3 fields of 12 bytes each, then the end marker.
        Dim decl(4) As VertexElement


        decl(0) = New VertexElement(0, 0, DeclarationType.Float3, DeclarationMethod.Default, DeclarationUsage.Position, 0)
        decl(1) = New VertexElement(0, 12, DeclarationType.Float3, DeclarationMethod.Default, DeclarationUsage.Normal, 0)
        decl(2) = New VertexElement(0, 24, DeclarationType.Float3, DeclarationMethod.Default, DeclarationUsage.Normal, 1)
        decl(3) = New VertexElement(0, 36, DeclarationType.Float3, DeclarationMethod.Default, DeclarationUsage.Normal, 2)

        decl(4) = VertexElement.VertexDeclarationEnd

        Try
            Me._decl = New VertexDeclaration(Me._device, decl)
        Catch
            Return False
        End Try

        Return True

    End Function

End Class
