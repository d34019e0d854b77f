Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D
Imports Xunit

' The screen/model conversions, zoom and hit tests of the model windows rest on this math; each case is
' worked by hand from Direct3D's row-vector formulas.
Public Class DirectXMathTests

    Private Shared Sub Near(ByVal expected As Vector3, ByVal actual As Vector3, Optional ByVal tol As Single = 0.001F)
        Assert.True(Math.Abs(expected.X - actual.X) < tol AndAlso Math.Abs(expected.Y - actual.Y) < tol AndAlso Math.Abs(expected.Z - actual.Z) < tol, _
                    "expected " & expected.ToString() & " got " & actual.ToString())
    End Sub

    <Fact>
    Public Sub LookAtPutsKnownPointsInViewSpace()
        ' LH: eye on -z looking at the origin, so z grows away from the eye.
        Near(New Vector3(1, 2, 10), Vector3.TransformCoordinate(New Vector3(1, 2, 0), _
             Matrix.LookAtLH(New Vector3(0, 0, -10), New Vector3(0, 0, 0), New Vector3(0, 1, 0))))
        ' RH: eye on +z looking at the origin, the point lies down the -z axis.
        Near(New Vector3(1, 2, -10), Vector3.TransformCoordinate(New Vector3(1, 2, 0), _
             Matrix.LookAtRH(New Vector3(0, 0, 10), New Vector3(0, 0, 0), New Vector3(0, 1, 0))))
    End Sub

    <Fact>
    Public Sub OrthoOffCenterProjectsOntoTheViewport()
        ' x' = 2*50/200 - 1 = -0.5, y' = 2*75/100 - 1 = 0.5, z' = (z + zn)/(zn - zf) = (-6 + 1)/(1 - 11) = 0.5
        Dim proj As Matrix = Matrix.OrthoOffCenterRH(0, 200, 0, 100, 1, 11)
        Near(New Vector3(-0.5F, 0.5F, 0.5F), Vector3.TransformCoordinate(New Vector3(50, 75, -6), proj))
        ' On a 200 x 100 viewport: x = (1 - 0.5) * 100, y = (1 - 0.5) * 50 (screen y runs down).
        Dim vp As New Viewport With {.Width = 200, .Height = 100, .MinZ = 0, .MaxZ = 1}
        Dim p As New Vector3(50, 75, -6)
        p.Project(vp, proj, Matrix.Identity, Matrix.Identity)
        Near(New Vector3(50, 25, 0.5F), p)
    End Sub

    <Fact>
    Public Sub ProjectThenUnprojectGivesThePointBack()
        Dim vp As New Viewport With {.X = 10, .Y = 20, .Width = 640, .Height = 480, .MinZ = 0, .MaxZ = 1}
        Dim proj As Matrix = Matrix.PerspectiveFovLH(CSng(Math.PI / 4), 4.0F / 3.0F, 1, 100)
        Dim view As Matrix = Matrix.LookAtLH(New Vector3(3, 4, -20), New Vector3(0, 0, 0), New Vector3(0, 1, 0))
        ' The focus point lands on the viewport's centre.
        Dim focus As New Vector3(0, 0, 0)
        focus.Project(vp, proj, view, Matrix.Identity)
        Assert.Equal(330.0F, focus.X, 3)
        Assert.Equal(260.0F, focus.Y, 3)
        Dim world As Matrix = Matrix.Translation(1, 2, 3)
        Dim p As New Vector3(0.5F, -1, 2)
        p.Project(vp, proj, view, world)
        p.Unproject(vp, proj, view, world)
        Near(New Vector3(0.5F, -1, 2), p)
    End Sub

    <Fact>
    Public Sub RayHitsBoxMeshAtItsFace()
        Dim box As Mesh = Mesh.Box(Nothing, 2, 4, 6)
        Dim info As IntersectInformation
        ' Along +z from z = -10, the near face is at z = -3.
        Assert.True(box.Intersect(New Vector3(0.5F, 1, -10), New Vector3(0, 0, 1), info))
        Assert.Equal(7.0F, info.Dist, 4)
        ' Along -x from x = 5, the face is at x = 1.
        Assert.True(box.Intersect(New Vector3(5, 0, 0), New Vector3(-1, 0, 0), info))
        Assert.Equal(4.0F, info.Dist, 4)
        ' Above the box (y = 3 > 2) the ray misses.
        Assert.False(box.Intersect(New Vector3(0, 3, -10), New Vector3(0, 0, 1), info))
    End Sub

End Class
