Imports Microsoft.DirectX

Partial Module modStrRebar

    ''' <summary>
    ''' Intersection of the ray from P0 through P1 with the plane through V0 of normal n. Returns 1
    ''' with the point in I, 2 when the ray lies in the plane, 0 when it is parallel to the plane,
    ''' points away from it, or P0 equals P1.
    ''' </summary>
    Public Function Intersect3D_RayPlane(ByVal P0 As Vector3, ByVal P1 As Vector3, ByVal n As Vector3, ByVal V0 As Vector3, ByRef I As Vector3) As Integer
        Dim u As Vector3 = P1 - P0
        Dim w As Vector3 = P0 - V0
        Dim D As Double = Vector3.Dot(n, u)
        Dim NN As Double = -Vector3.Dot(n, w)
        If u.Length() = 0 Then Return 0
        If Math.Abs(D) < 0.00000001 Then
            If NN = 0 Then Return 2
            Return 0
        End If
        Dim s As Double = NN / D
        If s < 0 Then Return 0
        I = New Vector3(CSng(P0.X + s * u.X), CSng(P0.Y + s * u.Y), CSng(P0.Z + s * u.Z))
        Return 1
    End Function

End Module
