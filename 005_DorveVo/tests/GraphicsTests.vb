Imports System.Windows.Forms
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D
Imports DorveVo
Imports Xunit

' The DirectX model view on a 400 x 300 window over a 10 x 10 x 5 structure: what one frame hands the
' device, and how full view, zoom, pan, rotation, picking and animation frames move the transforms.
Public Class GraphicsTests

    ' Plan view (Orthoview 3, parallel projection) or the 3-D view (45 degree aperture), the eye 86.6 from the centre.
    Private Shared Function NewView(ByVal pic As PictureBox, ByVal ortho As Integer) As GraphicsDX
        Dim focus As New Vector3(5, 5, 2.5F)
        Dim eye As Vector3 = If(ortho = 0, New Vector3(55, -45, 52.5F), New Vector3(5, 5, 89.1F))
        Return New GraphicsDX(1, pic, eye, focus, ortho, 45, 100, 1, 10, 0, 10, 0, 5, 0, 0.5, If(ortho = 0, Math.PI / 4, 0), _
                              0, 10, 0, 10, 0.05, 0, 10, 0, 10, 0, 0, "Arial", False, False, False, 0)
    End Function

    Private Shared Function Screen(ByVal dx As GraphicsDX, ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double()
        Dim sx, sy, sz As Double
        dx.TransformRealToScreen(x, y, z, sx, sy, sz)
        Return New Double() {sx, sy}
    End Function

    Private Shared Function AddModel(ByVal dx As GraphicsDX, ByVal x As Single) As GraphicsModel
        Dim gm As New GraphicsModel("m" & x, dx.m_D3DDev)
        dx.GraphicsObjects.Models.Add(gm)
        gm.Lines.AddOneLine(x, 0, 0, x, 10, 0, -65536, -65536)
        gm.Triangles.AddOneTriangle(0, 0, 0, 10, 0, 0, 10, 10, x, 0, 0, 1, 0, 0, 1, 0, 0, 1, -16776961, -16776961, -16776961)
        gm.Lines.RefreshBuffer()
        gm.Triangles.RefreshBuffer()
        gm.FindMaxMin()
        Return gm
    End Function

    <Fact>
    Public Sub OneFrameHandsTheModelLinesAndTrianglesToTheDevice()
        Using pic As New PictureBox With {.Width = 400, .Height = 300}
            Dim dx As GraphicsDX = NewView(pic, 0)
            AddModel(dx, 3)
            dx.oneFrameRender()
            Dim calls As List(Of DrawCall) = dx.m_D3DDev.DrawCalls
            Dim lv = CType(calls.Find(Function(c) TypeOf c.Vertices Is CustomVertex.PositionColored()).Vertices, CustomVertex.PositionColored())
            Assert.Equal({3.0F, 10.0F}, {lv(1).X, lv(1).Y})
            Dim tv = CType(calls.Find(Function(c) TypeOf c.Vertices Is CustomVertex.PositionNormalColored()).Vertices, CustomVertex.PositionNormalColored())
            Assert.Equal({10.0F, 10.0F, 3.0F}, {tv(2).X, tv(2).Y, tv(2).Z})
            Assert.Equal(1, dx.m_D3DDev.PresentCount)
            ' While the model is rebuilt nothing is drawn.
            dx.Refreshing = True
            dx.oneFrameRender()
            Assert.Equal(1, dx.m_D3DDev.PresentCount)
        End Using
    End Sub

    <Fact>
    Public Sub FullViewCentresTheStructureInPlan()
        Using pic As New PictureBox With {.Width = 400, .Height = 300}
            Dim dx As GraphicsDX = NewView(pic, 3)
            dx.PerformPan(pic, 70, 20, 0, 0)
            dx.PerformFullView(-1, False)
            Dim c As Double() = Screen(dx, 5, 5, 2.5)
            Assert.Equal(200, c(0), 1)
            Assert.Equal(150, c(1), 1)
            ' The 10 units of height, padded by the 0.5 bubble and a 0.05 margin on each side, fill the
            ' 300 pixels: 300 / (11 * 1.1).
            Assert.Equal(300 / 12.1, dx.PixelxPerUnit, 3)
        End Using
    End Sub

    <Fact>
    Public Sub ZoomInScalesAboutTheScreenCentre()
        Using pic As New PictureBox With {.Width = 400, .Height = 300}
            Dim dx As GraphicsDX = NewView(pic, 3)
            Dim before As Double() = Screen(dx, 0, 0, 0)
            dx.DXZoomInOrOut(400, 300, 1)
            Dim after As Double() = Screen(dx, 0, 0, 0)
            Assert.Equal((before(0) - 200) * 1.05, after(0) - 200, 1)
            Assert.Equal((before(1) - 150) * 1.05, after(1) - 150, 1)
            dx.DXZoomInOrOut(400, 300, -1)
            Assert.Equal(before(0), Screen(dx, 0, 0, 0)(0), 1)
        End Using
    End Sub

    <Fact>
    Public Sub PanMovesTheModelWithTheMouse()
        For Each ortho As Integer In {3, 0}
            Using pic As New PictureBox With {.Width = 400, .Height = 300}
                Dim dx As GraphicsDX = NewView(pic, ortho)
                Dim before As Double() = Screen(dx, 10, 10, 0)
                dx.PerformPan(pic, 140, 70, 100, 100)
                Dim after As Double() = Screen(dx, 10, 10, 0)
                Assert.Equal(before(0) + 40, after(0), 1)
                Assert.Equal(before(1) - 30, after(1), 1)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub RotationTurnsTheEyeAboutTheFocus()
        Using pic As New PictureBox With {.Width = 400, .Height = 300}
            Dim dx As GraphicsDX = NewView(pic, 0)
            Dim view As Matrix = dx.m_D3DDev.Transform.View
            Dim dist As Double = (dx.EyePosition - dx.FocusPosition).Length()
            dx.DynamicRotationAtSpecificScreenPoint(pic, 60, 0, 0, 0, 200, 150)
            Assert.NotEqual(view.M11, dx.m_D3DDev.Transform.View.M11)
            Assert.Equal(dist, (dx.EyePosition - dx.FocusPosition).Length(), 2)
        End Using
    End Sub

    <Fact>
    Public Sub ScreenPointsGoBackToTheModel()
        Using pic As New PictureBox With {.Width = 400, .Height = 300}
            Dim dx As GraphicsDX = NewView(pic, 3)
            Dim s As Double() = Screen(dx, 8, 2, 0)
            Dim xg, yg, zg As Double
            Assert.True(dx.TransferFromScreenToReal(s(0), s(1), 0, xg, yg, zg))
            Assert.Equal(8, xg, 2)
            Assert.Equal(2, yg, 2)
        End Using
    End Sub

    <Fact>
    Public Sub PickFindsTheModelUnderTheMouse()
        Using pic As New PictureBox With {.Width = 400, .Height = 300}
            Dim dx As GraphicsDX = NewView(pic, 3)
            AddModel(dx, 3)
            Dim s As Double() = Screen(dx, 3, 9, 0)
            Dim models() As Integer = Nothing, dist() As Double = Nothing
            Assert.True(dx.GraphicsObjects.PerformHitTest(CInt(s(0)), CInt(s(1)), models, dist, dx.m_D3DDev))
            Dim far As Double() = Screen(dx, -3, 9, 0)
            Assert.False(dx.GraphicsObjects.PerformHitTest(CInt(far(0)), CInt(far(1)), models, dist, dx.m_D3DDev))
        End Using
    End Sub

    <Fact>
    Public Sub AnimationFramesDrawOnlyTheirOwnModels()
        Using pic As New PictureBox With {.Width = 400, .Height = 300}
            Dim dx As GraphicsDX = NewView(pic, 0)
            dx.SetOneFrame()
            AddModel(dx, 1)
            dx.SetOneFrame()
            AddModel(dx, 2)
            For Each frame As Integer In {1, 2}
                dx.SetFrameForScene(frame)
                dx.oneFrameRender()
                Dim lines = dx.m_D3DDev.DrawCalls.FindAll(Function(c) TypeOf c.Vertices Is CustomVertex.PositionColored())
                Assert.Equal(1, lines.Count)
                Assert.Equal(CSng(frame), CType(lines(0).Vertices, CustomVertex.PositionColored())(0).X)
            Next
        End Using
    End Sub

End Class
