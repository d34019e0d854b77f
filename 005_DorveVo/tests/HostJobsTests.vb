Imports Xunit
Imports Microsoft.DirectX.Direct3D
Imports DorveVo

' The host's jobs, driven through DorveVo.Interop.MainForm as the host stand-in calls it. The form
' and its windows are shared state, so the jobs run one after another in this class.
Public Class HostJobsTests

    Private Shared ReadOnly ModelFile As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "model.txt")

    Friend Shared Function Start(ByVal edition As String) As DorveVo.Interop.MainForm
        Dim p As DorveVo.Interop.MainForm = Host005.Host.StartHost(edition, ModelFile)
        p.Show()
        p.ShowFromBannerForm()
        Application.DoEvents()
        Return p
    End Function

    ''' <summary>A control of the main window by name; a floating toolbar sits in its own small window.</summary>
    Private Shared Function Ctl(ByVal name As String) As Control
        Dim found() As Control = xApplication.MDIMe.Controls.Find(name, True)
        If found.Length > 0 Then Return found(0)
        For Each f As Form In Application.OpenForms
            found = f.Controls.Find(name, True)
            If found.Length > 0 Then Return found(0)
        Next
        Return Nothing
    End Function

    Private Shared Function Menu(ByVal name As String) As ToolStripMenuItem
        Return CType(CType(Ctl("msMain"), MenuStrip).Items(name), ToolStripMenuItem)
    End Function

    ''' <summary>Opens a model window that shows the plan (screen x, y are the model's x, y), drawn in GDI+,
    ''' as a plan view unless another view is asked for.</summary>
    Private Shared Function PlanWindow(ByVal p As DorveVo.Interop.MainForm, Optional ByVal view As eOrthoView = eOrthoView.Pers) As Integer
        Dim n As Integer
        p.AddOneChildFormFromVB6("Plan", n)
        Dim w As SAP2000Form.WINDOWSTATEARRAY = Host005.Host.Model.GetOneWs(n)
        w.Display.Orthoview = view
        w.Display.CT(1) = 1 : w.Display.CT(2) = 0 : w.Display.CT(3) = 0
        w.Display.st(1) = 0 : w.Display.st(2) = 1 : w.Display.st(3) = 0
        Host005.Host.Model.SetOneWs(n, w)
        cSapDataStructures.GetWs()
        p.DrawingStartFromVB6(n, 0, 3, False, 0.1, &HFFFFFF, &HFFFFFF, &HFFFFFF, &HFFFFFF, -1, 7, -1, 6, 0, False)
        Return n
    End Function

    Friend Shared Sub Finish()
        Dim f As MainForm = xApplication.MDIMe
        If f IsNot Nothing AndAlso Not f.IsDisposed Then f.Close()
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub ClassicEditionOpensWithMenusAndFileExitClosesThroughTheHost()
        Dim p As DorveVo.Interop.MainForm = Start("SAP2000")
        Dim closing As Integer = 0
        AddHandler p.MdiFormClosing, Sub(ByRef cancel As Boolean) closing += 1
        Try
            Dim f As MainForm = xApplication.MDIMe
            Assert.True(f.Visible)
            Assert.Equal("SAP2000", f.Text)
            Assert.Empty(f.Controls.Find("Ribbon1", True))
            Assert.True(Menu("mnuFile").DropDownItems.Count > 0)
            Menu("mnuFile").DropDownItems("miExit").PerformClick()
            Application.DoEvents()
            Assert.Equal(1, closing)
            Assert.True(f.IsDisposed OrElse Not f.Visible)
        Finally
            Finish()
        End Try
    End Sub

    <Fact>
    Public Sub BridgeEditionOpensWithTheRibbon()
        Start("ZenleLixBridge")
        Try
            Dim f As MainForm = xApplication.MDIMe
            Assert.True(Ctl("Ribbon1").Visible)
            Assert.False(Ctl("msMain").Visible)
        Finally
            Finish()
        End Try
    End Sub

    ' The host's recent files show in the orb menu (a missing one disabled); a pick reaches the host under the Orb tab.
    <Fact>
    Public Sub OrbMenuListsTheHostsRecentFiles()
        Start("ZenleLixBridge")
        Dim was As IO.TextWriter = Console.Out
        Dim out As New IO.StringWriter()
        Try
            Dim r As ZENLELIXRibbon.Ribbon = CType(Ctl("Ribbon1"), ZENLELIXRibbon.Ribbon)
            Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
            GetType(Control).GetMethod("OnMouseClick", flags).Invoke(r, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
            Assert.Equal(ModelFile, r.OrbDropDown.RecentItems(1).Text)
            Assert.True(r.OrbDropDown.RecentItems(1).Enabled)
            Assert.False(r.OrbDropDown.RecentItems(2).Enabled)
            Dim menu As ContextMenuStrip = CType(GetType(ZENLELIXRibbon.Ribbon).GetField("m_OpenMenu", flags).GetValue(r), ContextMenuStrip)
            Console.SetOut(out)
            menu.Items.OfType(Of ToolStripMenuItem)().First(Function(m) CType(m.Tag, ZENLELIXRibbon.RibbonItem).Name = "OrbRecentFile1").PerformClick()
            Assert.Contains("RibbonButtonClicked Orb  OrbRecentFile1", out.ToString())
        Finally
            Console.SetOut(was)
            Finish()
        End Try
    End Sub

    <Fact>
    Public Sub MenuItemsReachTheHostOnceByName()
        Dim p As DorveVo.Interop.MainForm = Start("SAP2000")
        Dim names As New List(Of String)
        AddHandler p.MainMenuClicked, Sub(n) names.Add(n)
        Try
            Dim f As MainForm = xApplication.MDIMe
            Menu("mnuFile").DropDownItems("miNewModel").PerformClick()
            Menu("mnuAnalyze").DropDownItems("miRunAnalysis").PerformClick()
            Dim until As Date = Date.Now.AddSeconds(2)
            While names.Count < 2 AndAlso Date.Now < until
                Application.DoEvents()
            End While
            ' A Display item is told on the toolbar timer's tick; waiting past it shows it is told once.
            Menu("mnuDisplay").DropDownItems("miShowUndeformedShape").PerformClick()
            until = Date.Now.AddSeconds(1)
            While Date.Now < until
                Application.DoEvents()
            End While
            Assert.Equal(New String() {"miNewModel", "miRunAnalysis", "miShowUndeformedShape"}, names.OrderBy(Function(n) n).ToArray())
        Finally
            Finish()
        End Try
    End Sub

    ' The host draws the model file's objects (window items shown: points, frames extruded, areas).
    <Fact>
    Public Sub ModelWindowOpensAndDraws()
        Dim p As DorveVo.Interop.MainForm = Start("SAP2000")
        Try
            Dim n As Integer = Host005.Host.OpenModelWindow()
            Dim cf As ChildForm = xMdi.GetChildForm(n)
            Assert.NotNull(cf)
            Assert.Equal(GraphicType.DirectX, CType(cf.CurrentGraphics, GraphicType))
            Assert.NotNull(cf.dx)
            Assert.True(cf.picDX.Visible)
            Assert.Equal(cf.picDX.Width, cf.dx.m_D3DDev.PresentationParameters.BackBufferWidth)
            p.DXUpdateWindowFromVB6(n, True, 0, 0.1, 0, 0)
            p.RefreshWithoutSelectionFromVB6(n)
            Dim calls As List(Of DrawCall) = cf.dx.m_D3DDev.DrawCalls
            Dim mesh As New List(Of CustomVertex.PositionNormalColored)
            For Each c As DrawCall In calls.FindAll(Function(d) TypeOf d.Vertices Is CustomVertex.PositionNormalColored())
                mesh.AddRange(CType(c.Vertices, CustomVertex.PositionNormalColored()))
            Next
            ' One extruded I section per frame: the columns 0.36 deep along x, the beams 0.45 deep about z = 3;
            ' and the slab, its shell section 0.2 thick about z = 3: two faces and four sides.
            Assert.Equal(6, calls.FindAll(Function(d) TypeOf d.Vertices Is CustomVertex.PositionNormalColored()).Count)
            Assert.Equal(-0.18, mesh.Min(Function(v) v.X), 3)
            Assert.Equal(0, mesh.Min(Function(v) v.Z), 3)
            Assert.Equal(3.225, mesh.Max(Function(v) v.Z), 3)
            Dim slab() As CustomVertex.PositionNormalColored = CType(calls(1).Vertices, CustomVertex.PositionNormalColored())
            Assert.Equal(2.9, slab.Min(Function(v) v.Z), 3)
            Assert.Equal(3.1, slab.Max(Function(v) v.Z), 3)
            Assert.Equal(6 * 2, calls(1).PrimitiveCount)
            ' The slab's four edges, then its extruded edges (both faces and the four sides), then each point's six-triangle marker.
            Dim edges As New List(Of String)
            For Each v As CustomVertex.PositionColored In CType(calls(0).Vertices, CustomVertex.PositionColored())
                edges.Add(v.X & "," & v.Y & "," & v.Z)
            Next
            Assert.Equal({"0,0,3", "6,0,3", "6,0,3", "6,5,3", "6,5,3", "0,5,3", "0,5,3", "0,0,3"}, edges.Take(8).ToArray)
            Assert.Equal(8 + 3 * 4 * 2, edges.Count)
            Assert.Equal(6 * 6, calls.Find(Function(d) TypeOf d.Vertices Is CustomVertex.TransformedColored()).PrimitiveCount)
        Finally
            Finish()
        End Try
    End Sub

    <Fact>
    Public Sub QuickAccessFlagAndColourSchemeFollowTheHost()
        Dim p As DorveVo.Interop.MainForm = Start("ZenleLixBridge")
        Try
            Dim visible As Boolean
            Assert.True(p.SetQuickAccessToolbarButtonVisibilityFlagFromVB6("Save", True))
            p.GetQuickAccessToolbarButtonVisibilityFromVB6("QuickAccessDropDownSave", visible)
            Assert.True(visible)
            Assert.True(p.SetRibbonColorFromVB6("Silver"))
            Dim colour As String = ""
            p.GetRibbonColorFromVB6(colour)
            Assert.Equal("Silver", colour)
            Assert.Equal(Color.FromArgb(224, 228, 245).ToArgb(), Ctl("Ribbon1").BackColor.ToArgb())
        Finally
            p.SetQuickAccessToolbarButtonVisibilityFlagFromVB6("Save", False)
            p.SetRibbonColorFromVB6("Blue")
            Finish()
        End Try
    End Sub

    ''' <summary>Lines drawn by the window's device in its last frame, as model points.</summary>
    Private Shared Function FrameLines(ByVal cf As ChildForm) As List(Of CustomVertex.PositionColored)
        Dim v As New List(Of CustomVertex.PositionColored)
        For Each c As DrawCall In cf.dx.m_D3DDev.DrawCalls.FindAll(Function(d) TypeOf d.Vertices Is CustomVertex.PositionColored())
            v.AddRange(CType(c.Vertices, CustomVertex.PositionColored()))
        Next
        Return v
    End Function

    ' With the model file's deformed shape shown, the status bar's animation button reaches the host
    ' once a click: the host starts the animation, each timer tick draws the next frame (the frames
    ' moved by the displacements at a falling scale), hsbSpeed sets the pace and a second click stops it.
    <Fact>
    Public Sub StatusBarButtonsReachTheHostOnce()
        Dim p As DorveVo.Interop.MainForm = Start("SAP2000")
        Dim clicks As Integer = 0
        AddHandler p.CmdAnimationClicked, Sub() clicks += 1
        Try
            Dim n As Integer = Host005.Host.OpenModelWindow()
            Host005.Host.ShowDeformedShape()
            Dim button As Button = CType(Ctl("cmdAnimation"), Button)
            button.PerformClick()
            Application.DoEvents()
            Assert.Equal(1, clicks)
            Dim cf As ChildForm = xMdi.GetChildForm(n)
            Dim frames As Integer = cf.ws.NumberOfAnimationFrames
            Assert.Contains(frames, {5, 9})
            Assert.True(cf.AnimationTimer.Enabled)
            Assert.Equal((110 - cf.ws.speed) * If(frames = 9, 1, 2), cf.AnimationTimer.Interval)
            Dim tick As Reflection.MethodInfo = GetType(ChildForm).GetMethod("AnimationTimer_Tick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            ' Each tick draws the next frame alone (one line a frame of the model), the first again after the last.
            tick.Invoke(cf, New Object() {Nothing, EventArgs.Empty})
            Dim first As List(Of CustomVertex.PositionColored) = FrameLines(cf)
            Assert.Equal(2 * Host005.Host.Model.NumberLineObjects, first.Count)
            tick.Invoke(cf, New Object() {Nothing, EventArgs.Empty})
            Assert.NotEqual(first, FrameLines(cf))
            For k As Integer = 2 To frames
                tick.Invoke(cf, New Object() {Nothing, EventArgs.Empty})
            Next
            Assert.Equal(first, FrameLines(cf))
            Dim speed As HScrollBar = CType(Ctl("hsbSpeed"), HScrollBar)
            speed.Value = 80
            GetType(ScrollBar).GetMethod("OnScroll", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(speed, New Object() {New ScrollEventArgs(ScrollEventType.EndScroll, 80)})
            Assert.Equal(30, cf.AnimationTimer.Interval)
            button.PerformClick()
            Application.DoEvents()
            Assert.Equal(2, clicks)
            Assert.False(cf.AnimationTimer.Enabled)
            Assert.Equal(0, cf.ws.NumberOfAnimationFrames)
            Assert.True(button.Visible)
        Finally
            Finish()
        End Try
    End Sub

    <Fact>
    Public Sub PictureOfTheMainWindowIsSaved()
        Dim p As DorveVo.Interop.MainForm = Start("SAP2000")
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "dorvevo_main_" & Guid.NewGuid().ToString("N"))
        Try
            Assert.True(p.SAveImageToFile(1, "miBitmapSAP2000", "png", file))
            Using img As Image = Image.FromFile(file & ".png")
                Assert.Equal(xApplication.MDIMe.Width, img.Width)
            End Using
        Finally
            If IO.File.Exists(file & ".png") Then IO.File.Delete(file & ".png")
            Finish()
        End Try
    End Sub

    <Fact>
    Public Sub ClickOnAFrameInPlanSelectsIt()
        Dim p As DorveVo.Interop.MainForm = Start("SAP2000")
        Try
            Dim n As Integer = PlanWindow(p)
            Dim x As Double = 3, y As Double = 0.02
            p.FindObjectAtClick(n, x, y, "All")
            Assert.Equal("LineObject", Host005.Host.Model.HighlitedObjectType)
            Assert.Equal(2, Host005.Host.Model.HighlitedLineObject)
        Finally
            Finish()
        End Try
    End Sub

    <Fact>
    Public Sub CursorNearAPointInPlanSnapsToIt()
        Dim p As DorveVo.Interop.MainForm = Start("SAP2000")
        Try
            Dim n As Integer = PlanWindow(p)
            Host005.Host.Model.SnapToColumn = True
            ' Point 3 of the model file is at (6, 0, 3).
            Dim x As Double = 6.02, y As Double = 0.01, cx As Double, cy As Double, cz As Double, label As String = ""
            p.DoSnapVB6(n, x, y, cx, cy, cz, label)
            Assert.Equal("Point", label)
            Assert.Equal(6.0, x, 6)
            Assert.Equal(0.0, y, 6)
            Assert.Equal(3.0, cz, 6)
        Finally
            Host005.Host.Model.SnapToColumn = False
            Finish()
        End Try
    End Sub

    <Fact>
    Public Sub FrameEndHandlesAreShown()
        Dim p As DorveVo.Interop.MainForm = Start("SAP2000")
        Try
            Dim n As Integer = PlanWindow(p)
            ' Frame B1 runs from point 2 (0, 0, 3) to point 3 (6, 0, 3): one handle at each end.
            p.ShowObjectNodes(n, "LineObject", 2)
            Dim h As strDraftingHandles = p.DraftingHandles()
            Assert.Equal(2, h.NumberOwners)
            Assert.Equal(2, h.NumberPoints)
        Finally
            Finish()
        End Try
    End Sub

    <Fact>
    Public Sub ResetToolbarsDocksTheDefaultToolbarsAgain()
        Start("SAP2000")
        Try
            Dim f As MainForm = xApplication.MDIMe
            Dim tsDraw As Control = Ctl("tsDraw")
            f.m_ToolBarManager.RemoveControl(CType(tsDraw, ToolStrip))
            Assert.Null(f.m_ToolBarManager.GetHolder(CType(tsDraw, ToolStrip)))
            Menu("mnuOptions").DropDownItems("miResetToolbars").PerformClick()
            Application.DoEvents()
            Assert.NotNull(f.m_ToolBarManager.GetHolder(CType(tsDraw, ToolStrip)))
        Finally
            Finish()
        End Try
    End Sub

    <Fact>
    Public Sub WindowFramesAreRecordedAsAnAviFile()
        Dim p As DorveVo.Interop.MainForm = Start("SAP2000")
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "dorvevo_avi_" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Try
            Dim n As Integer
            p.AddOneChildFormFromVB6("Model", n)
            Dim frame As String = IO.Path.Combine(dir, "frame.bmp")
            Using bm As New Bitmap(8, 6)
                bm.Save(frame, Imaging.ImageFormat.Bmp)
            End Using
            Dim avi As String = IO.Path.Combine(dir, "movie.avi")
            Assert.True(p.AVIStart(n, avi, frame, 5))
            Assert.True(p.AVIAddFrame(n, frame))
            Assert.True(p.AVIClose(n))
            Dim b() As Byte = IO.File.ReadAllBytes(avi)
            Assert.Equal("RIFF", Text.Encoding.ASCII.GetString(b, 0, 4))
            Assert.Equal("AVI ", Text.Encoding.ASCII.GetString(b, 8, 4))
            Assert.Equal(b.Length - 8, BitConverter.ToInt32(b, 4))
            ' avih: total frames 2, then width 8 and height 6.
            Assert.Equal(2, BitConverter.ToInt32(b, 48))
            Assert.Equal(8, BitConverter.ToInt32(b, 64))
            Assert.Equal(6, BitConverter.ToInt32(b, 68))
        Finally
            Finish()
            IO.Directory.Delete(dir, True)
        End Try
    End Sub

    ' Drawing, handles and curves

    ' Panning a plan window redraws the host's line set a quarter second at a time: the host calls
    ' again from the line the last call stopped at, until the pass is complete. Of 60000 lines
    ' across the window the last alone is red and level, at y = 5.
    <Fact>
    Public Sub PanRedrawResumesWhereTheLastCallStopped()
        Dim p As DorveVo.Interop.MainForm = Start("SAP2000")
        Try
            Dim n As Integer = PlanWindow(p)
            p.DrawingEndFromVB6(n, False)
            Const count As Integer = 60000
            Dim x1(count), y1(count), x2(count), y2(count) As Double, clr(count) As Integer
            For k As Integer = 1 To count
                x1(k) = -1 : y1(k) = -1 : x2(k) = 7 : y2(k) = 6 : clr(k) = &HFF00
            Next
            y1(count) = 5 : y2(count) = 5 : clr(count) = &HFF
            Assert.True(p.SetLinesForZoomAndPan(count, x1, y1, x2, y2, clr))
            Dim complete As Boolean, at As Integer, margin As Double, calls As Integer
            Do
                p.UpdateWindowForZoomAndPan(n, complete, at, margin, 3, False, 0.1, 0, 0)
                calls += 1
            Loop While at > 0 AndAlso calls < 100
            Assert.Equal(0, at)
            Dim cf As ChildForm = xMdi.GetChildForm(n)
            Dim red As Boolean = False
            Using bm As New Bitmap(cf.pic.ClientSize.Width, cf.pic.ClientSize.Height), g As Graphics = Graphics.FromImage(bm)
                cf.MainBuffer.Render(g)
                For py As Integer = 0 To bm.Height - 1
                    Dim c As Color = bm.GetPixel(bm.Width \ 2, py)
                    If c.R > c.G + 64 Then red = True
                Next
            End Using
            Assert.True(red)
        Finally
            Finish()
        End Try
    End Sub

    ' A click near a gen ref line in a 3D view drawn at 0.4 pixels per unit. The line runs from
    ' (0, 0, 3) to (12, 0, 3); the click lands 0.1 from point 3 at (6, 0, 3), within the scale, so
    ' it is lifted to that point and the station is 6.
    <Fact>
    Public Sub GenRefLineClickBelowHalfAPixelPerUnitFindsTheStation()
        Dim p As DorveVo.Interop.MainForm = Start("SAP2000")
        Try
            Dim n As Integer = PlanWindow(p, eOrthoView.ViewNone)
            Dim w As SAP2000Form.WINDOWSTATEARRAY = Host005.Host.Model.GetOneWs(n)
            ' The global system, in which the line is given.
            Dim cs As New SAP2000Form.COORDSYSTEMARRAY
            ReDim cs.T(3, 3) : cs.T(1, 1) = 1 : cs.T(2, 2) = 1 : cs.T(3, 3) = 1
            Host005.Host.Model.SetCoordSystem(1, cs)
            Dim g As New SAP2000Form.S_GenRefLine
            g.CSys = 1
            g.NumberDrawingPoints = 2 : ReDim g.DrawingPoint(2)
            g.DrawingPoint(1).z = 3 : g.DrawingPoint(2).x = 12 : g.DrawingPoint(2).z = 3
            g.NumberDiscPointPlans = 2 : ReDim g.DiscPointPlan(2)
            g.DiscPointPlan(2).x = 12 : g.DiscPointPlan(2).s = 12
            Dim x As Double = 6.1, y As Double = 0.05, distance, rd, avgZ, station As Double, dM As Double = 0.5
            Assert.True(cSelect.FindGenRefLineClick(n, x, y, g, distance, rd, dM, avgZ, station, 0.4, w))
            Assert.Equal(6.0, station, 6)
        Finally
            Finish()
        End Try
    End Sub

End Class
