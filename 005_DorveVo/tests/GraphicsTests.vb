Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports System.Windows.Forms
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D
Imports DorveVo
Imports DorveVo.SAP2000Form
Imports Xunit

' The DirectX model view on a 400 x 300 window over a 10 x 10 x 5 structure: what one frame hands the
' device, and how full view, zoom, pan, rotation and picking move the transforms.
<Collection("DorveVo window")>
Public Class GraphicsTests

    ' Plan view (Orthoview 3, parallel projection) or the 3-D view (45 degree aperture), the eye 86.6 from the centre.
    Private Shared Function NewView(ByVal pic As PictureBox, ByVal ortho As Integer) As GraphicsDX
        ' The focus (5, 5, 2.5) is the middle of the 10 x 10 x 5 box. In the 3-D view the eye sits
        ' (50, -50, 50) away, and the square root of 3 x 50² = 7500 is 86.6. In plan it sits 86.6
        ' straight up, at 2.5 + 86.6 = 89.1.
        Dim focus As New Vector3(5, 5, 2.5F)
        Dim eye As Vector3 = If(ortho = 0, New Vector3(55, -45, 52.5F), New Vector3(5, 5, 89.1F))
        ' The 0.5 and 0.05 passed here are the bubble and the margin that the full view test
        ' builds its expected pixel scale from.
        Return New GraphicsDX(1, pic, eye, focus, ortho, 45, 100, 1, 10, 0, 10, 0, 5, 0, 0.5, If(ortho = 0, Math.PI / 4, 0), _
                              0, 10, 0, 10, 0.05, 0, 10, 0, 10, 0, 0, "Arial", False, False, False, 0)
    End Function

    ''' <summary>
    ''' Only the screen x and y are kept and the depth is dropped, because every caller compares
    ''' pixel positions only.
    ''' </summary>
    Private Shared Function Screen(ByVal dx As GraphicsDX, ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double()
        Dim sx, sy, sz As Double
        dx.TransformRealToScreen(x, y, z, sx, sy, sz)
        Return New Double() {sx, sy}
    End Function

    ''' <summary>
    ''' Builds a model named "m" &amp; x, e.g. "m3", with one line and one triangle placed by x, so
    ''' that each caller knows where to click or what vertices to expect.
    ''' </summary>
    Private Shared Function AddModel(ByVal dx As GraphicsDX, ByVal x As Single) As GraphicsModel
        Dim gm As New GraphicsModel("m" & x, dx.m_D3DDev)
        dx.GraphicsObjects.Models.Add(gm)
        ' The line runs along y from (x, 0, 0) to (x, 10, 0). With x = 3 its second vertex is the
        ' (3, 10) that the single-frame test checks, and (3, 9, 0) lies on it for the pick test.
        gm.Lines.AddOneLine(x, 0, 0, x, 10, 0, -65536, -65536)
        ' The third vertex is (10, 10, x) and every normal is (0, 0, 1). In plan the triangle
        ' covers only points whose y is no greater than their x, so a click at (3, 9) misses it
        ' and can only hit the line.
        gm.Triangles.AddOneTriangle(0, 0, 0, 10, 0, 0, 10, 10, x, 0, 0, 1, 0, 0, 1, 0, 0, 1, -16776961, -16776961, -16776961)
        gm.Lines.RefreshBuffer()
        gm.Triangles.RefreshBuffer()
        ' FindMaxMin runs after both items are added and their buffers refreshed, so it sees the
        ' line and the triangle.
        gm.FindMaxMin()
        Return gm
    End Function

    ' The host's model: two frames up a column and along a beam, and a slab on top (points 2 to 5).
    Private Shared Function NewHost() As IComCallBack
        ' Every IComCallBack call on this object runs through GraphicsTestHost.Invoke. Each Set or
        ' set_ below is stored there, and the drawing code reads it back through the matching Get
        ' or get_.
        Dim host As IComCallBack = CType(New GraphicsTestHost().GetTransparentProxy(), IComCallBack)
        ' Row k - 1 holds point k. Point 1 is the column foot, point 2 its top, and points 2 to 5
        ' are the corners of the 6 x 5 slab at z = 3.
        Dim pts As Double(,) = {{0, 0, 0}, {0, 0, 3}, {6, 0, 3}, {6, 5, 3}, {0, 5, 3}}
        host.NumberPointObjects = 5
        For i As Integer = 1 To 5
            Dim p As New S_POINTOBJECTS
            ' The gx/gy/gz and x/y/z fields get the same coordinates. Only slot 1 of inwindow is
            ' set, which marks window 1; slot 0 stays unused, as in all the 1-based arrays here.
            p.gx = pts(i - 1, 0) : p.gy = pts(i - 1, 1) : p.gz = pts(i - 1, 2)
            p.x = p.gx : p.y = p.gy : p.z = p.gz : p.alive = True
            ReDim p.inwindow(1) : p.inwindow(1) = True
            host.SetPointObject(i, p)
        Next
        host.NumberLineObjects = 2
        For i As Integer = 1 To 2
            Dim l As New S_LINEOBJECTS
            ReDim l.point(2) : l.point(1) = i : l.point(2) = i + 1
            ReDim l.inwindow(1) : l.inwindow(1) = True : l.alive = True
            host.SetLineObject(i, l)
        Next
        host.NumberAreaObjects = 1
        Dim a As New S_AREAOBJECTS
        ' The leading 0 fills slot 0, so corners 1 to 4 are points 2, 3, 4 and 5, going round the
        ' slab.
        a.numpnts = 4 : a.point = New Integer() {0, 2, 3, 4, 5}
        ReDim a.inwindow(1) : a.inwindow(1) = True : a.alive = True
        ' An identity matrix in slots 1 to 3 makes the area's local axes the global ones.
        ReDim a.T(3, 3) : a.T(1, 1) = 1 : a.T(2, 2) = 1 : a.T(3, 3) = 1
        host.SetAreaObject(1, a)
        host.SetStructureSize(New STRUCTUREARRAY With {.xMax = 6, .yMax = 5, .zMax = 3})
        ' Only ws(1), the state of window 1, is filled. The arrays are sized 3 so that their
        ' 1-based slots 1 to 3 exist when the drawing reads them.
        Dim ws(1) As WINDOWSTATEARRAY
        With ws(1)
            .Display.PlanAngle = 30 : .Display.ElevAngle = 25 : .Display.AperAngle = 60
            .Display.XMmax = 6 : .Display.YMmax = 5
            ReDim .DisplayInteger(3) : ReDim .Display.CT(3) : ReDim .Display.st(3) : ReDim .Display.ht(3)
            ReDim .Display.F(3) : ReDim .Display.FocusPoint(3) : ReDim .Display.LightDir(3)
            .NumberObjects = 3
            ReDim .ObjectList(3) : ReDim .PaintOrder(3)
            For k As Integer = 1 To 3
                .PaintOrder(k) = k
                .ObjectList(k).ObjectType = If(k < 3, eItemType.LINE, eItemType.AREA)
                .ObjectList(k).ObjectID = If(k < 3, k, 1)
            Next
            ' These flags ask for frame lines and a filled slab with edges, the two kinds of draw
            ' call that the window tests look for.
            .ItemShow.LineShowFrame = True : .ItemShow.AreaShow = True : .ItemShow.AreaFill = True : .ItemShow.AreaEdge = True
        End With
        ' SetWs has no index argument, so the array is stored under the key "Ws|". GetOneWs takes
        ' entry i out of it.
        host.SetWs(ws)
        ' Stored under "PlotUnDeformed|" through set_PlotUnDeformed.
        host.PlotUnDeformed = 1
        Return host
    End Function

    <Fact>
    Public Sub ModelWindowDrawsTheHostsFramesAndSlab()
        ' The callback object is set before Show and before any window is added, so the window's
        ' first drawing already reads this host.
        Dim proxy As New DorveVo.Interop.MainForm
        proxy.SetCallBackObject(NewHost())
        proxy.SetProgramForReleaseFromVB6(True)
        proxy.Show()
        Try
            Dim n As Integer
            ' The new window's number comes back in n and addresses the window in every later
            ' call.
            proxy.AddOneChildFormFromVB6("Model", n)
            Dim ppu As Single
            ' The object model is initialized first; DXUpdateWindowFromVB6 then draws the host's
            ' objects into window n.
            proxy.DXInitializeObjectModel(n, False, 0, 0.1, "Arial", False, False, False, 0, 0, ppu)
            proxy.DXUpdateWindowFromVB6(n, True, 0, 0.1, 0, 0)
            ' This device keeps a list of every draw call with its vertices and counts each
            ' present; the assertions below inspect both.
            Dim dev As Device = xMdi.GetChildForm(n).dx.m_D3DDev
            Dim lines As New List(Of String)
            ' Position-coloured vertices are the frame and edge lines, two per segment. That gives
            ' 12 vertices for the column, the beam and the four slab edges, and the first edge
            ' (0,0,3)-(6,0,3) repeats the beam.
            For Each c As DrawCall In dev.DrawCalls.FindAll(Function(d) TypeOf d.Vertices Is CustomVertex.PositionColored())
                For Each v As CustomVertex.PositionColored In CType(c.Vertices, CustomVertex.PositionColored())
                    lines.Add(v.X & "," & v.Y & "," & v.Z)
                Next
            Next
            ' Column, beam, then the slab's four edges.
            Assert.Equal({"0,0,0", "0,0,3", "0,0,3", "6,0,3", "0,0,3", "6,0,3", "6,0,3", "6,5,3", "6,5,3", "0,5,3", "0,5,3", "0,0,3"}, lines.ToArray)
            ' The slab's fill is the one call with lit vertices. Its four corners give two
            ' triangles, all at z = 3, and the frame was presented once.
            Dim fill As DrawCall = dev.DrawCalls.Find(Function(d) TypeOf d.Vertices Is CustomVertex.PositionNormalColored())
            Assert.Equal(2, fill.PrimitiveCount)
            Assert.All(CType(fill.Vertices, CustomVertex.PositionNormalColored()), Sub(v) Assert.Equal(3.0F, v.Z))
            Assert.Equal(1, dev.PresentCount)
        Finally
            ' The main form is closed even on failure, so the next test of the "DorveVo window"
            ' collection starts with a new one. The collection keeps those tests from running side
            ' by side.
            xApplication.MDIMe.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ExtrudedSectionReachesTheDeviceAsOneMesh()
        Dim proxy As New DorveVo.Interop.MainForm
        proxy.SetCallBackObject(NewHost())
        proxy.SetProgramForReleaseFromVB6(True)
        proxy.Show()
        Try
            Dim n As Integer
            proxy.AddOneChildFormFromVB6("Model", n)
            Dim ppu As Single
            proxy.DXInitializeObjectModel(n, False, 0, 0.1, "Arial", False, False, False, 0, 0, ppu)
            ' The section drawn through this DirectXDraw ends up in window n's GraphicsDX, as the
            ' render below shows.
            Dim d As New DirectXDraw
            d.InitializeObjectModel(n, True, 0, 0.1, "Arial", False, False, False, 0, 0)
            ' A 3 long member of 0.5 x 0.3 rectangular section as cTinySect hands it over: 8 nodes, 6 faces.
            ReDim cTinySect.TinyNo(8)
            ' Slot 0 of both arrays stays unused, because nodes and faces are numbered from 1.
            ReDim cTinySect.TinyEl(6)
            ' Nodes 1 to 4 form the end at x = 0 and nodes 5 to 8 the end at x = 3. y is -0.25 for
            ' nodes 1, 2, 5 and 6, and z is -0.15 for the odd nodes, so node 1 is (0, -0.25,
            ' -0.15) and node 4 is (0, 0.25, 0.15).
            For k As Integer = 1 To 8
                cTinySect.TinyNo(k).xc = If(k <= 4, 0, 3)
                cTinySect.TinyNo(k).yc = If((k - 1) Mod 4 < 2, -0.25, 0.25)
                cTinySect.TinyNo(k).zc = If(k Mod 2 = 1, -0.15, 0.15)
            Next
            ' Each row lists one face's four nodes in order round its edge. Rows 1 and 2 are the
            ' two ends and the other four are the sides; for example, 1, 2, 4, 3 circles the x = 0
            ' end.
            Dim faces(,) As Integer = {{1, 2, 4, 3}, {5, 6, 8, 7}, {1, 2, 6, 5}, {3, 4, 8, 7}, {1, 3, 7, 5}, {2, 4, 8, 6}}
            For f As Integer = 1 To 6
                cTinySect.TinyEl(f).IC = faces(f - 1, 0) : cTinySect.TinyEl(f).JC = faces(f - 1, 1)
                cTinySect.TinyEl(f).KC = faces(f - 1, 2) : cTinySect.TinyEl(f).lc = faces(f - 1, 3)
                cTinySect.TinyEl(f).Fcolor = 255
            Next
            d.TinyDraw3D(n, 8, 6, -1, 0, 0, 255, 1.0F)
            d.FinalizeObjectModel(n)
            Dim dx As GraphicsDX = xMdi.GetChildForm(n).dx
            dx.oneFrameRender()
            Dim mesh As DrawCall = dx.m_D3DDev.DrawCalls.Single()
            ' Six four-sided faces become two triangles each, 12 in all, and no vertex leaves the
            ' member's length from 0 to 3.
            Assert.Equal(12, mesh.PrimitiveCount)
            Assert.All(CType(mesh.Vertices, CustomVertex.PositionNormalColored()), Sub(v) Assert.InRange(v.X, 0.0F, 3.0F))
        Finally
            xApplication.MDIMe.Close()
        End Try
    End Sub

    <Fact>
    Public Sub OneFrameHandsTheModelLinesAndTrianglesToTheDevice()
        ' The 400 x 300 box puts the screen centre at (200, 150), which the zoom and full view
        ' tests rely on.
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
            ' With Refreshing set the frame is skipped, so the present count stays at 1.
            dx.oneFrameRender()
            Assert.Equal(1, dx.m_D3DDev.PresentCount)
        End Using
    End Sub

    <Fact>
    Public Sub FullViewCentresTheStructureInPlan()
        Using pic As New PictureBox With {.Width = 400, .Height = 300}
            Dim dx As GraphicsDX = NewView(pic, 3)
            ' The pan first moves the view off centre by (70, 20), so the full view has to undo
            ' it.
            dx.PerformPan(pic, 70, 20, 0, 0)
            dx.PerformFullView(-1, False)
            ' The structure's centre lands at the middle of the box. The height governs the scale,
            ' because 400 / 12.1 ≈ 33 pixels a unit exceeds 300 / 12.1 ≈ 24.8.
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
            ' A step of +1 zooms in by 1.05 about (200, 150), so a point 80 pixels left of centre
            ' moves to 84 left. The step of -1 below brings it back.
            dx.DXZoomInOrOut(400, 300, 1)
            Dim after As Double() = Screen(dx, 0, 0, 0)
            Assert.Equal((before(0) - 200) * 1.05, after(0) - 200, 1)
            Assert.Equal((before(1) - 150) * 1.05, after(1) - 150, 1)
            dx.DXZoomInOrOut(400, 300, -1)
            Assert.Equal(before(0), Screen(dx, 0, 0, 0)(0), 1)
        End Using
    End Sub

    <Fact>
    Public Sub ZoomWindowFillsTheViewAndZoomPreviousGoesBack()
        Using pic As New PictureBox With {.Width = 400, .Height = 300}
            Dim dx As GraphicsDX = NewView(pic, 3)
            Dim before As Double() = Screen(dx, 0, 0, 0)
            ' The middle quarter of the window, dragged from (100, 75) to (300, 225), is doubled.
            dx.WindowX1 = 100 : dx.WindowY1 = 75
            ' WindowX1 and WindowY1 hold the first corner and must be set before the call, which
            ' takes only the second. The 200 x 150 window is half the box each way and centred on
            ' it, so the scale doubles about (200, 150).
            dx.PerformZoomWindow(pic, 300, 225)
            Dim after As Double() = Screen(dx, 0, 0, 0)
            Assert.Equal((before(0) - 200) * 2 + 200, after(0), 1)
            Assert.Equal((before(1) - 150) * 2 + 150, after(1), 1)
            ' Zoom previous restores the view from before the zoom window, so the origin returns
            ' to where it started.
            dx.PerformZoomPreviousOrtho()
            Assert.Equal(before(0), Screen(dx, 0, 0, 0)(0), 1)
        End Using
    End Sub

    <Fact>
    Public Sub PanMovesTheModelWithTheMouse()
        ' Both the plan view (3) and the 3-D view (0) are checked. Moving the mouse from (100,
        ' 100) to (140, 70) must move the point (10, 10, 0) 40 pixels right and 30 up.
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
            ' The view matrix is kept to show that the rotation changed it, and the eye's distance
            ' from the focus (86.6) to show that it stayed the same.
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
            ' In plan, a screen point maps back to the model point it came from, here (8, 2). The
            ' call returns True when it finds one.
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
            ' (3, 9, 0) is on the line x = 3 and outside the triangle. (-3, 9, 0) is clear of the
            ' whole model, so the second pick finds nothing.
            Dim s As Double() = Screen(dx, 3, 9, 0)
            Dim models() As Integer = Nothing, dist() As Double = Nothing
            Assert.True(dx.GraphicsObjects.PerformHitTest(CInt(s(0)), CInt(s(1)), models, dist, dx.m_D3DDev))
            Dim far As Double() = Screen(dx, -3, 9, 0)
            Assert.False(dx.GraphicsObjects.PerformHitTest(CInt(far(0)), CInt(far(1)), models, dist, dx.m_D3DDev))
        End Using
    End Sub

    <Fact>
    Public Sub ZoomPreviousGoesBackToThePannedView()
        Using pic As New PictureBox With {.Width = 400, .Height = 300}
            Dim dx As GraphicsDX = NewView(pic, 3)
            ' The pan comes first, so zoom previous must return to this panned view rather than
            ' the one NewView set up.
            dx.PerformPan(pic, 140, 70, 100, 100)
            Dim before As Double() = Screen(dx, 0, 0, 0)
            dx.WindowX1 = 100 : dx.WindowY1 = 75
            dx.PerformZoomWindow(pic, 300, 225)
            dx.PerformZoomPreviousOrtho()
            Dim after As Double() = Screen(dx, 0, 0, 0)
            Assert.Equal(before(0), after(0), 1)
            Assert.Equal(before(1), after(1), 1)
        End Using
    End Sub

    <Fact>
    Public Sub HandleTextAtAngleZeroIsLevel()
        Using pic As New PictureBox With {.Width = 400, .Height = 300}
            Dim dx As GraphicsDX = NewView(pic, 3)
            ' The test reads entries 2 and 5 of the newest text's coordinates and expects both to
            ' equal the 20 passed in.
            dx.DXAddOneHandleText("5.0", 10, 20, 5, 0, 0)
            Dim n As Integer = dx.DXNumberHandleTexts
            Assert.Equal(20, dx.DXHandleTextsCoord(2, n), 6)
            Assert.Equal(20, dx.DXHandleTextsCoord(5, n), 6)
        End Using
    End Sub

    <Fact>
    Public Sub StickSymbolTakesAColourWithAHighLowByte()
        Using pic As New PictureBox With {.Width = 400, .Height = 300}
            Dim dx As GraphicsDX = NewView(pic, 3)
            ' No assertion follows, so the test only shows that the call with colour 255 completes
            ' without throwing.
            Dim fontDC(3, 3) As Double
            ' Red (255): its low byte is 128 or more.
            dx.DXDrawPersStickSymbol(32, 0, 0, 0, fontDC, 12, 0, 255, False, False)
        End Using
    End Sub

    <Fact>
    Public Sub CaptureImageSavesTheScreen()
        Using pic As New PictureBox With {.Width = 400, .Height = 300}
            Dim dx As GraphicsDX = NewView(pic, 3)
            ' The file is deleted first so that its existence afterwards shows CaptureImage wrote
            ' it. File.Delete does nothing when the file is absent.
            Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "DorveVo-capture.bmp")
            IO.File.Delete(file)
            Assert.True(dx.CaptureImage(file))
            Assert.True(IO.File.Exists(file))
        End Using
    End Sub

    ' A window dragged from bottom right to top left selects what lies wholly inside it.
    <Fact>
    Public Sub WindowDraggedLeftwardsAroundATriangleSelectsIt()
        Using pic As New PictureBox With {.Width = 400, .Height = 300}
            Dim dx As GraphicsDX = NewView(pic, 3)
            Dim gm As GraphicsModel = AddModel(dx, 0)
            ' The corners (-1, -1) and (11, 11) enclose the whole 10 x 10 model. Passing the
            ' larger screen x and y first makes the drag start bottom right and end top left.
            Dim a As Double() = Screen(dx, -1, -1, 0), b As Double() = Screen(dx, 11, 11, 0)
            Assert.True(gm.Triangles.PerformHitTest(CInt(Math.Max(a(0), b(0))), CInt(Math.Max(a(1), b(1))), CInt(Math.Min(a(0), b(0))), CInt(Math.Min(a(1), b(1)))))
        End Using
    End Sub

    ' Triangles 0, 1 and 2, with 1 selected: after 0 and then 2 are removed, 1 keeps its flag.
    <Fact>
    Public Sub RemovedTrianglesTakeTheirOwnSelectionFlags()
        ' No device is given, so only the collection's own bookkeeping is exercised.
        Dim t As New GraphicsPositionNormalColoredTriangleCollection(Nothing)
        For i As Integer = 0 To 2
            ' Triangle i has corners (i, 0, 0), (i + 1, 0, 0) and (i, 1, 0).
            t.AddOneTriangle(i, 0, 0, i + 1, 0, 0, i, 1, 0, 0, 0, 1, 0, 0, 1, 0, 0, 1, 0, 0, 0)
        Next
        ' Only triangle 1 is flagged. Once the triangle before it is removed, its flag has to move
        ' with it to position 0.
        t.TriangleSelected(1) = True
        t.RemoveTriangle(0)
        t.RemoveTriangle(2)
        Assert.True(t.TriangleSelected(0))
    End Sub

    ' A member a little off the global x axis gets the local axes of one along it: y along global y, z up.
    <Fact>
    Public Sub MemberNearlyAlongXKeepsTheAxesOfOneAlongX()
        Dim T(3, 3) As Double
        ' The member runs from the origin to (10, 0.01, 0), a rise of 0.01 over 10. Local axis 2
        ' must still come out along global y and axis 3 along z, with T(2, 2) and T(3, 3) within
        ' 0.001 of 1.
        Assert.True(xTransform.FindTMatrix2(0, 0, 0, 10, 0.01, 0, 0, T, 0.001))
        Assert.Equal(1, T(2, 2), 3)
        Assert.Equal(1, T(3, 3), 3)
    End Sub

    ' Reversing a curve keeps each point's elevation with it.
    <Fact>
    Public Sub ReversedCurveKeepsTheElevationsWithTheirPoints()
        Dim c As New xCurveData
        c.Curvetype = 0 : c.Numpnts = 2
        ' Slot 0 is filler, so point 1 is (0, 0, 1) and point 2 is (4, 0, 3).
        c.X = New Double() {0, 0, 4} : c.Y = New Double() {0, 0, 0} : c.Z = New Double() {0, 1, 3}
        ' After reversing, point 1 becomes (4, 0, 3) and point 2 becomes (0, 0, 1), each z
        ' travelling with its x.
        Dim r As xCurveData = c.Reverse()
        Assert.Equal(New Double() {0, 4, 0}, r.X)
        Assert.Equal(New Double() {0, 3, 1}, r.Z)
    End Sub

    ' Shapes and models
    ' A shape's placement turns its local z axis onto (x, y, z) (determinant +1, no mirror), then moves it.
    Private Shared Sub AssertTurnsZOnto(ByVal m As Matrix, ByVal x As Single, ByVal y As Single, ByVal z As Single)
        ' Transforming the unit z vector also adds the translation row M41 to M43. Subtracting
        ' that row leaves only the turned axis.
        Dim zAxis As Vector3 = Vector3.TransformCoordinate(New Vector3(0, 0, 1), m) - New Vector3(m.M41, m.M42, m.M43)
        Assert.Equal(x, zAxis.X, 4) : Assert.Equal(y, zAxis.Y, 4) : Assert.Equal(z, zAxis.Z, 4)
        Dim rowX As New Vector3(m.M11, m.M12, m.M13), rowY As New Vector3(m.M21, m.M22, m.M23), rowZ As New Vector3(m.M31, m.M32, m.M33)
        ' The triple product of the three rotation rows is their determinant: +1 means a turn and
        ' -1 a mirror.
        Assert.Equal(1, Vector3.Dot(Vector3.Cross(rowX, rowY), rowZ), 4)
    End Sub

    <Fact>
    Public Sub ShapeAddedWithoutAPlacementKeepsItsOwnAxes()
        Dim meshes As New GraphicsMeshCollection(Nothing)
        ' No placement arguments are given, so the matrix leaves the local z axis where it is.
        meshes.AddSphere(1, 8, 8, -1)
        AssertTurnsZOnto(meshes.CurrentMatrix(0), 0, 0, 1)
    End Sub

    <Fact>
    Public Sub CylinderPointsAtATargetOffTheAxes()
        Dim meshes As New GraphicsMeshCollection(Nothing)
        ' After the colour -1 come a start (1, 1, 0) and a target (4, 5, 0). Their difference (3,
        ' 4, 0) has length 5, so the z axis turns onto (0.6, 0.8, 0).
        meshes.AddCylinder(0.1, 0.1, 5, 8, 1, -1, 1, 1, 0, 4, 5, 0)
        AssertTurnsZOnto(meshes.CurrentMatrix(0), 0.6, 0.8, 0)
    End Sub

    <Fact>
    Public Sub ShapesPointAlongPlusAndMinusY()
        Dim meshes As New GraphicsMeshCollection(Nothing)
        ' Each box points from the origin towards (0, 3, 0) or (0, -3, 0), so its z axis turns
        ' onto +y or -y.
        meshes.AddBox(1, 1, 1, -1, 0, 0, 0, 0, 3, 0)
        meshes.AddBox(1, 1, 1, -1, 0, 0, 0, 0, -3, 0)
        AssertTurnsZOnto(meshes.CurrentMatrix(0), 0, 1, 0)
        AssertTurnsZOnto(meshes.CurrentMatrix(1), 0, -1, 0)
    End Sub

    ' Pointing straight down or along -x is a turn, not a mirror that turns the faces inside out.
    <Fact>
    Public Sub ShapesPointingDownOrAlongMinusXAreTurnedNotMirrored()
        Dim meshes As New GraphicsMeshCollection(Nothing)
        ' The first torus points from (0, 0, 5) to the origin, which is along -z. The second
        ' points from (5, 0, 0) to the origin, along -x.
        meshes.AddTorus(0.2, 1, 8, 8, -1, 0, 0, 5, 0, 0, 0)
        meshes.AddTorus(0.2, 1, 8, 8, -1, 5, 0, 0, 0, 0, 0)
        AssertTurnsZOnto(meshes.CurrentMatrix(0), 0, 0, -1)
        AssertTurnsZOnto(meshes.CurrentMatrix(1), -1, 0, 0)
    End Sub

    ' After the first of two boxes is removed, the second keeps its own placement and colour.
    <Fact>
    Public Sub RemovedMeshTakesItsPlacementAndColourWithIt()
        Dim meshes As New GraphicsMeshCollection(Nothing)
        ' With three numbers after the colour, each box is placed at that point: x = 1 for the red
        ' box and x = 2 for the blue one.
        meshes.AddBox(1, 1, 1, System.Drawing.Color.Red.ToArgb, 1, 0, 0)
        meshes.AddBox(1, 1, 1, System.Drawing.Color.Blue.ToArgb, 2, 0, 0)
        ' After box 0 is removed, the blue box sits at position 0, and both its matrix and its
        ' material must have moved there with it.
        meshes.RemoveMesh(0)
        Assert.Equal(2.0F, meshes.CurrentMatrix(0).M41)
        Assert.Equal(System.Drawing.Color.Blue.ToArgb, meshes.CurrentMaterial(0).Diffuse.ToArgb)
    End Sub

    ' With the first of two boxes removed, a frame draws the second one in its own place.
    <Fact>
    Public Sub FrameDrawsTheMeshLeftAfterARemoval()
        Using pic As New PictureBox With {.Width = 400, .Height = 300}
            Dim dx As GraphicsDX = NewView(pic, 3)
            Dim gm As New GraphicsModel("boxes", dx.m_D3DDev)
            dx.GraphicsObjects.Models.Add(gm)
            gm.Meshes.AddBox(1, 1, 1, -1, 1, 0, 0)
            gm.Meshes.AddBox(1, 1, 1, -1, 2, 0, 0)
            gm.Meshes.RemoveMesh(0)
            ' The single draw call is the remaining box, drawn with the world matrix of its own
            ' placement at x = 2.
            dx.oneFrameRender()
            Assert.Equal(2.0F, dx.m_D3DDev.DrawCalls.Single().World.M41)
        End Using
    End Sub

    ' A model made of one 4 x 4 x 4 box about the origin is picked off its centre.
    <Fact>
    Public Sub PickFindsAModelMadeOfAMesh()
        Using pic As New PictureBox With {.Width = 400, .Height = 300}
            Dim dx As GraphicsDX = NewView(pic, 3)
            Dim gm As New GraphicsModel("box", dx.m_D3DDev)
            dx.GraphicsObjects.Models.Add(gm)
            ' A 4 x 4 x 4 box about the origin spans -2 to 2 each way, and (1.5, 1.5, 2) lies on
            ' its top face. FindMaxMin updates the model's bounds before the pick.
            gm.Meshes.AddBox(4, 4, 4, -1)
            gm.FindMaxMin()
            Dim s As Double() = Screen(dx, 1.5, 1.5, 2)
            Dim models() As Integer = Nothing, dist() As Double = Nothing
            Assert.True(dx.GraphicsObjects.PerformHitTest(CInt(s(0)), CInt(s(1)), models, dist, dx.m_D3DDev))
        End Using
    End Sub

    ' A 1 x 1 x 1 box placed at (8, 8, 0) is picked where it is drawn, not at the origin.
    <Fact>
    Public Sub PickFindsAMeshWhereItsPlacementPutsIt()
        Using pic As New PictureBox With {.Width = 400, .Height = 300}
            Dim dx As GraphicsDX = NewView(pic, 3)
            Dim gm As New GraphicsModel("box", dx.m_D3DDev)
            ' The model is not added to GraphicsObjects, so the mesh collection is hit-tested
            ' directly. A 1 x 1 x 1 box at (8, 8, 0) does not reach the origin.
            gm.Meshes.AddBox(1, 1, 1, -1, 8, 8, 0)
            Dim s As Double() = Screen(dx, 8, 8, 0), o As Double() = Screen(dx, 0, 0, 0), dist As Double
            Assert.True(gm.Meshes.PerformHitTest(CInt(s(0)), CInt(s(1)), dist))
            Assert.False(gm.Meshes.PerformHitTest(CInt(o(0)), CInt(o(1)), dist))
        End Using
    End Sub

    ' After a removal, a text read by position and written back at that position replaces that text only.
    <Fact>
    Public Sub TextWrittenAtAPositionAfterARemovalReplacesThatText()
        Dim texts As New GraphicsTextCollection()
        For Each t As String In New String() {"a", "b", "c"}
            ' Texts a, b and c take positions 0, 1 and 2. After the removal, b is at position 0
            ' and c at position 1.
            texts.AddOneText(t, 0, 0, 0, 1, 0, 0, 1, -1, 0)
        Next
        texts.RemoveText(0)
        Dim item As GraphicsTextCollection.DXText = texts(1)
        item.text = "d"
        ' Writing back through the indexer replaces c at position 1, leaving b and d.
        texts(1) = item
        Assert.Equal(New String() {"b", "d"}, New String() {texts(0).text, texts(1).text})
    End Sub

    ' The same for a point: the one at position 1 takes the new colour, and no point is added.
    <Fact>
    Public Sub PointWrittenAtAPositionAfterARemovalReplacesThatPoint()
        Dim points As New GraphicsPointCollection()
        For c As Integer = 1 To 3
            ' The points get colours 1, 2 and 3. After position 0 is removed they are 2 and 3, and
            ' position 1 is then set to 9.
            points.AddOne2dPoint(c, 0, 0, c)
        Next
        points.Remove2dPoint(0)
        Dim item As GraphicsPointCollection.DX2dPoint = points(1)
        item.color = 9
        points(1) = item
        Assert.Equal(New Integer() {2, 9}, New Integer() {points(0).color, points(1).color})
        Assert.Equal(2, points.Size)
    End Sub

    ' Lines, triangles and the ray tracer

    ' A window dragged from bottom right to top left around a line selects it.
    <Fact>
    Public Sub WindowDraggedLeftwardsAroundALineSelectsIt()
        Using pic As New PictureBox With {.Width = 400, .Height = 300}
            Dim dx As GraphicsDX = NewView(pic, 3)
            Dim gm As GraphicsModel = AddModel(dx, 0)
            Dim a As Double() = Screen(dx, -1, -1, 0), b As Double() = Screen(dx, 11, 11, 0)
            Assert.True(gm.Lines.PerformHitTest(CInt(Math.Max(a(0), b(0))), CInt(Math.Max(a(1), b(1))), CInt(Math.Min(a(0), b(0))), CInt(Math.Min(a(1), b(1)))))
        End Using
    End Sub

    ' Lines 0 and 1: after line 0 is removed, a click on line 1 still finds it.
    <Fact>
    Public Sub ClickAfterALineIsRemovedFindsTheOtherLine()
        Using pic As New PictureBox With {.Width = 400, .Height = 300}
            Dim dx As GraphicsDX = NewView(pic, 3)
            Dim l As New GraphicsPositionColoredLineCollection(dx.m_D3DDev)
            l.AddOneLine(0, 0, 0, 0, 10, 0, 0, 0)
            l.AddOneLine(10, 0, 0, 10, 10, 0, 0, 0)
            l.RemoveLine(0)
            Dim p As Double() = Screen(dx, 10, 5, 0), depth As Double
            Assert.True(l.PerformHitTest(CInt(p(0)), CInt(p(1)), depth))
        End Using
    End Sub

    ' Triangles 0 and 1: after triangle 0 is removed, a click inside triangle 1 still finds it.
    <Fact>
    Public Sub ClickAfterATriangleIsRemovedFindsTheOtherTriangle()
        Using pic As New PictureBox With {.Width = 400, .Height = 300}
            Dim dx As GraphicsDX = NewView(pic, 3)
            ' The first triangle covers x + y up to 4 from the origin, and the second covers x + y
            ' up to 16 from (6, 6). (7, 7) lies only in the second.
            Dim t As New GraphicsPositionNormalColoredTriangleCollection(dx.m_D3DDev)
            t.AddOneTriangle(0, 0, 0, 4, 0, 0, 0, 4, 0, 0, 0, 1, 0, 0, 1, 0, 0, 1, 0, 0, 0)
            t.AddOneTriangle(6, 6, 0, 10, 6, 0, 6, 10, 0, 0, 0, 1, 0, 0, 1, 0, 0, 1, 0, 0, 0)
            t.RemoveTriangle(0)
            Dim p As Double() = Screen(dx, 7, 7, 0), depth As Double
            Assert.True(t.PerformHitTest(CInt(p(0)), CInt(p(1)), depth))
        End Using
    End Sub

    ' Triangles 0, 1 and 2 along x, seen from x = 100: nearest first they are 2, 1 and 0.
    <Fact>
    Public Sub SortedTrianglesAreTheTriangleNumbersNearestFirst()
        Dim t As New GraphicsPositionNormalColoredTriangleCollection(Nothing)
        For i As Integer = 0 To 2
            ' Triangle i sits at x = 10i, so seen from (100, 0, 0) triangle 2 at x = 20 is nearest
            ' and triangle 0 is farthest.
            t.AddOneTriangle(i * 10, 0, 0, i * 10 + 1, 0, 0, i * 10, 1, 0, 0, 0, 1, 0, 0, 1, 0, 0, 1, 0, 0, 0)
        Next
        t.PrepareSortedList(100, 0, 0)
        Assert.Equal(New Integer() {2, 1, 0}, t.SortedList)
    End Sub

    ' A sphere about (5, 0, 5), traced through the grid along z from a light in front: its lit face is
    ' the material's colour, 200.
    <Fact>
    Public Sub GridTracedRayHitsASphereAwayFromTheOrigin()
        ' The element sphere and the bounding sphere share centre (5, 0, 5) and radius 1.
        Dim o As New RayTracer.Object
        o.elementArray.Add(New RayTracer.Sphere(5, 0, 5, 1, Nothing))
        o.boundingSphere = New RayTracer.Sphere(5, 0, 5, 1, Nothing)
        Dim rt As New RayTracer.RayTracer(1, True)
        rt.AddObject(o)
        ' The light at z = -20 is on the same side as the ray's start, so the face the ray meets
        ' at z = 4 is the lit one.
        rt.AddLight(New RayTracer.rtPoint(5, 0, -20))
        rt.Initialize(10, 10)
        ' The ray starts at (5, 0, -10) and is aimed at (5, 0, 0), running along +z through the
        ' sphere's centre line.
        Dim shot As New RayTracer.Ray(New RayTracer.rtPoint(5, 0, -10), 1)
        shot.target = New RayTracer.rtPoint(5, 0, 0)
        Assert.Equal(200, rt.trace_ray(shot).x, 6)
    End Sub

    ' Curves, sections, GDI+ and symbols

    ' A polyline shortened by factor 0 stays as it is, as a line does.
    <Fact>
    Public Sub PolylineOffsetByZeroKeepsItsPoints()
        Dim c As New xCurveData
        ' A polyline of three points after the filler slot 0: (0, 0), (4, 3) and (8, 0).
        c.Curvetype = 2 : c.Numpnts = 3
        c.X = New Double() {0, 0, 4, 8} : c.Y = New Double() {0, 0, 3, 0} : c.Z = New Double() {0, 0, 0, 0}
        ' An offset of 0 returns the same X and Y arrays, element for element.
        Dim o As xCurveData = c.GetOffSet(0)
        Assert.Equal(c.X, o.X)
        Assert.Equal(c.Y, o.Y)
    End Sub

    ' A half disc on screen, its arc through (15, 15) from (20, 10) to (10, 10) and its chord along
    ' y 10, at 10 pixels a unit: the fill stays within the half disc, off the window's corner.
    <Fact>
    Public Sub ScreenOutlineWithAnArcFillsOnlyTheArcsArea()
        Dim proxy As New DorveVo.Interop.MainForm
        proxy.SetCallBackObject(NewHost())
        proxy.SetProgramForReleaseFromVB6(True)
        proxy.Show()
        Try
            Dim n As Integer
            proxy.AddOneChildFormFromVB6("Model", n)
            Dim pw As ChildForm = xMdi.GetChildForm(n)
            ' These settings fix the window's drawing origin and 10 pixels a unit before anything
            ' is drawn.
            pw.CurrentGraphics = 0 : pw.UpdatingWindow = True
            pw.DllDrawPw.WXmin = 0 : pw.DllDrawPw.WYmax = 30 : pw.ModelPixelsPerUnit = 10
            cGdiPlus.SetCurrentDA(n, &HFFFFFF, True)
            ' The canvas is cleared to white first, so any other colour read later must come from
            ' the fill.
            pw.bmpGraphics.Clear(Drawing.Color.White)
            ' After the filler slot 0 come three points: (10, 10), (15, 15) and (20, 10). The True
            ' on point 2 makes the outline pass through it as an arc.
            cGdiPlus.DrawNSidedAdvScreen(n, 3, New Double() {0, 10, 15, 20}, New Double() {0, 10, 15, 10}, New Double(3) {}, _
                                         New Boolean() {False, False, True, False}, 0, 255, 255)
            pw.DummyBuffer.Render()
            ' A pixel inside the half disc must be filled, and one outside it must stay white.
            Assert.NotEqual(Drawing.Color.White.ToArgb(), pw.bmpBack.GetPixel(150, 180).ToArgb())
            Assert.Equal(Drawing.Color.White.ToArgb(), pw.bmpBack.GetPixel(60, 100).ToArgb())
        Finally
            xApplication.MDIMe.Close()
        End Try
    End Sub

    ' Point axes and end offsets

    ' The window test's host, answering that point 1 has restraint 1 (pinned), drawn as symbol 3: two
    ' crossed strokes in the plane of the point's local axes 3 and 1.
    Private Class RestraintHost
        Inherits RealProxy
        ''' <summary>
        ''' The inner host answers every call that these overrides do not take.
        ''' </summary>
        Private ReadOnly m_Inner As IComCallBack
        Public Sub New(ByVal inner As IComCallBack)
            MyBase.New(GetType(IComCallBack))
            m_Inner = inner
        End Sub
        Public Overrides Function Invoke(ByVal msg As IMessage) As IMessage
            Dim c As IMethodCallMessage = CType(msg, IMethodCallMessage)
            Dim args() As Object = c.Args, result As Object = Nothing
            Select Case c.MethodName
                ' Only point 1 has restraint 1; every other point gets 0.
                Case "RestraintIndex"
                    result = If(CInt(args(0)) = 1, 1, 0)
                Case "SetRestraintDPattern"
                    ' SetRestraintDPattern answers through its ByRef arguments. Slots 1 and 2 of
                    ' args are set to 3 and 0 and returned as out arguments, while the result
                    ' stays Nothing.
                    args(1) = 3 : args(2) = 0
                Case Else
                    ' Any other call is passed by reflection to the inner host, whose own proxy
                    ' stores or reads the value. Reflection copies ByRef results back into args.
                    result = c.MethodBase.Invoke(m_Inner, args)
            End Select
            ' args goes back as the out arguments, so ByRef parameters reach the caller.
            Return New ReturnMessage(result, args, args.Length, c.LogicalCallContext, c)
        End Function
    End Class

    ' Point 1 with its local axis 1 along global y (turned 90 degrees about z): its restraint symbol
    ' stands in the global y-z plane, at x = 0.
    <Fact>
    Public Sub RestraintSymbolFollowsThePointsLocalAxes()
        Dim inner As IComCallBack = NewHost()
        Dim pt As S_POINTOBJECTS = inner.GetPointObject(1)
        Dim axes(3, 3) As Double
        ' A 90-degree turn about global z, with slot 0 of each dimension unused.
        axes(2, 1) = 1 : axes(1, 2) = -1 : axes(3, 3) = 1
        Dim t As Object = axes
        pt.T = t
        inner.SetPointObject(1, pt)
        inner.NumberRestraints = 1
        ' The restraint sits on joint 1 with pattern 1. DOFs 1 to 3 are set and 4 to 6 are clear,
        ' with slot 0 unused.
        inner.SetRestraint(1, New TYRestraint With {.alive = True, .jn = 1, .Pattern = 1, .DOFs = New Boolean() {False, True, True, True, False, False, False}})
        ' An array is a reference type, so without this call the host would answer a read of it
        ' with Nothing instead of a default.
        inner.SetDisplayInteger(New Integer(3) {})
        ' GetWs returns the array stored by NewHost. The point is added as object 4, painted last,
        ' and the array is stored again.
        Dim ws() As WINDOWSTATEARRAY = inner.GetWs()
        With ws(1)
            .NumberObjects = 4
            ReDim Preserve .ObjectList(4) : ReDim Preserve .PaintOrder(4)
            .ObjectList(4).ObjectType = eItemType.POINT : .ObjectList(4).ObjectID = 1 : .PaintOrder(4) = 4
            .ItemShow.pointShow = True : .ItemShow.pointRestraints = True
        End With
        inner.SetWs(ws)
        Dim proxy As New DorveVo.Interop.MainForm
        ' The window reads the host through RestraintHost, which answers the restraint calls and
        ' passes every other call to inner.
        proxy.SetCallBackObject(CType(New RestraintHost(inner).GetTransparentProxy(), IComCallBack))
        proxy.SetProgramForReleaseFromVB6(True)
        proxy.Show()
        Try
            Dim n As Integer
            proxy.AddOneChildFormFromVB6("Model", n)
            Dim ppu As Single
            proxy.DXInitializeObjectModel(n, False, 0, 0.1, "Arial", False, False, False, 0, 0, ppu)
            proxy.DXUpdateWindowFromVB6(n, True, 0, 0.1, 0, 0)
            Dim symbol As New List(Of CustomVertex.PositionColored)
            For Each c As DrawCall In xMdi.GetChildForm(n).dx.m_D3DDev.DrawCalls.FindAll(Function(d) TypeOf d.Vertices Is CustomVertex.PositionColored())
                ' Past the column, the beam and the slab's edges, all at whole units.
                symbol.AddRange(CType(c.Vertices, CustomVertex.PositionColored()).Where(Function(v) v.Y <> Math.Round(v.Y) Or v.Z <> Math.Round(v.Z)))
            Next
            ' NotEmpty guards against passing with no symbol drawn at all. Every symbol vertex
            ' must then sit at x = 0, in the y-z plane.
            Assert.NotEmpty(symbol)
            Assert.All(symbol, Sub(v) Assert.Equal(0.0F, v.X, 4))
        Finally
            xApplication.MDIMe.Close()
        End Try
    End Sub

    ' The model's column C1 (0, 0, 0)-(0, 0, 3) with both ends offset 1 along its local axis 2, which
    ' is global x: its 0.36 deep section is drawn about x = 1, after the slab.
    <Fact>
    Public Sub ColumnOffsetInItsLocalAxesIsDrawnMoved()
        ' The host is started and finished through HostJobsTests, as in the dock tests.
        Dim p As DorveVo.Interop.MainForm = HostJobsTests.Start("SAP2000")
        Try
            Dim ends(3, 2) As Double
            ends(2, 1) = 1 : ends(2, 2) = 1
            Dim o As Object = ends
            Dim off As New TYFOffset With {.alive = True, .n = 1, .csys = -1}
            off.p = o
            Host005.Host.Model.SetFOffset(1, off)
            Host005.Host.Model.NumberFOffsets = 1
            Dim n As Integer = Host005.Host.OpenModelWindow()
            p.DXUpdateWindowFromVB6(n, True, 0, 0.1, 0, 0)
            p.RefreshWithoutSelectionFromVB6(n)
            ' Six lit meshes are drawn, and meshes(1) is column C1. Its 0.36 deep section, centred
            ' on x = 1, spans 1 - 0.18 = 0.82 to 1 + 0.18 = 1.18.
            Dim meshes As List(Of DrawCall) = xMdi.GetChildForm(n).dx.m_D3DDev.DrawCalls.FindAll(Function(d) TypeOf d.Vertices Is CustomVertex.PositionNormalColored())
            Assert.Equal(6, meshes.Count)
            Dim c1 As CustomVertex.PositionNormalColored() = CType(meshes(1).Vertices, CustomVertex.PositionNormalColored())
            Assert.Equal(0.82, c1.Min(Function(v) v.X), 3)
            Assert.Equal(1.18, c1.Max(Function(v) v.X), 3)
        Finally
            HostJobsTests.Finish()
        End Try
    End Sub

End Class

' The host's callback object for the window test: each Get*/get_* returns what the matching Set*/set_*
' stored under the same name and indices (or the type's default); one window state is an entry of Ws.
Public Class GraphicsTestHost
    Inherits RealProxy
    ''' <summary>
    ''' Values are stored by key: the member name without its Get, get_, Set or set_ prefix,
    ''' followed by each index argument and a bar, e.g. "PointObject|1|".
    ''' </summary>
    Private ReadOnly m_Store As New Dictionary(Of String, Object)
    Public Sub New()
        MyBase.New(GetType(IComCallBack))
    End Sub
    Public Overrides Function Invoke(ByVal msg As IMessage) As IMessage
        Dim c As IMethodCallMessage = CType(msg, IMethodCallMessage)
        Dim returnType As Type = CType(c.MethodBase, Reflection.MethodInfo).ReturnType
        Dim name As String = c.MethodName, args() As Object = c.Args
        Dim result As Object = Nothing
        ' GetOneWs(i) reads entry i of the array that SetWs stored under "Ws|".
        If name = "GetOneWs" Then
            result = CType(m_Store("Ws|"), WINDOWSTATEARRAY())(CInt(args(0)))
        ElseIf name.StartsWith("set_") Or name.StartsWith("Set") Then
            m_Store(Key(name.Substring(If(name.StartsWith("set_"), 4, 3)), args, args.Length - 1)) = args(args.Length - 1)
        ElseIf Not m_Store.TryGetValue(Key(name.Substring(If(name.StartsWith("get_"), 4, If(name.StartsWith("Get"), 3, 0))), args, args.Length), result) Then
            ' A value that was never set comes back as a new default instance for a value type,
            ' and as Nothing for reference types and Subs.
            If returnType.IsValueType AndAlso returnType IsNot GetType(Void) Then result = Activator.CreateInstance(returnType)
        End If
        ' args is returned unchanged as the out arguments.
        Return New ReturnMessage(result, args, args.Length, c.LogicalCallContext, c)
    End Function
    ''' <summary>
    ''' Builds a key from the name and the first n arguments, each converted with CStr and followed
    ''' by a bar. With n = 0 the key is the name and one bar.
    ''' </summary>
    Private Shared Function Key(ByVal name As String, ByVal args() As Object, ByVal n As Integer) As String
        Dim k As String = name & "|"
        For i As Integer = 0 To n - 1
            k &= CStr(args(i)) & "|"
        Next
        Return k
    End Function
End Class
