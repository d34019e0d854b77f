Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D

Partial Public Class clsSilhouetteEdges

    ''' <summary>
    ''' Four vertices per triangle edge (vertices i*4 to i*4+3 for edge i): each end point once
    ''' with a zero normal and once with its own normal, all carrying the normals of the two faces
    ''' that meet at the edge, so a shader can extrude the edges that lie on the silhouette.
    ''' </summary>
    Private Sub genEdgeVertices(ByVal msh As Mesh, ByVal adjBuffer() As Integer)
        Dim numFaces As Integer = msh.NumberFaces
        Dim faceNormal As Vector3
        Dim adjFaceNormals(2) As Vector3
        Dim corners(2) As MeshVertex
        Me._numVerts = numFaces * 3 * 4
        Me._vb = New VertexBuffer(GetType(EdgeVertex), Me._numVerts, Me._device, Usage.WriteOnly, 0, Pool.Managed)
        Dim ev() As EdgeVertex = CType(Me._vb.Lock(0, 0), EdgeVertex())
        For f As Integer = 0 To numFaces - 1
            getFaceNormals(msh, adjBuffer, faceNormal, adjFaceNormals, f)
            Dim v As MeshVertex() = CType(msh.LockVertexBuffer(GetType(MeshVertex), Nothing, msh.NumberVertices), MeshVertex())
            Dim indices As Short() = CType(msh.LockIndexBuffer(GetType(Short), Nothing, numFaces * 3), Short())
            For k As Integer = 0 To 2
                corners(k) = v(indices(f * 3 + k))
            Next
            msh.UnlockVertexBuffer()
            msh.UnlockIndexBuffer()
            For k As Integer = 0 To 2
                Dim a As MeshVertex = corners(k)
                Dim b As MeshVertex = corners((k + 1) Mod 3)
                Dim n As Integer = (f * 3 + k) * 4
                For q As Integer = 0 To 3
                    Dim p As MeshVertex = If(q < 2, a, b)
                    ev(n + q).position = p.position
                    ev(n + q).normal = If(q Mod 2 = 0, New Vector3(0, 0, 0), p.normal)
                    ev(n + q).faceNormal1 = faceNormal
                    ev(n + q).faceNormal2 = adjFaceNormals(k)
                Next
            Next
        Next
        Me._vb.Unlock()
    End Sub

End Class
