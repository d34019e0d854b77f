Imports Xunit
Imports Microsoft.DirectX.Direct3D
Imports DorveVo

' The model window and status bar as a user reaches them, through DorveVo.Interop.MainForm as the
' host stand-in starts it.
Public Class ModelWindowTests

    ''' <summary>
    ''' Instance Or NonPublic reaches the protected On... handlers of Control and the private
    ''' m_OpenMenu field of the ribbon. The tests call and read these by reflection in place of real
    ''' mouse input.
    ''' </summary>
    Private Shared ReadOnly Flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic

    ' Display > Show Deformed Shape: the window's next frame is the deformed model, point 6 (6, 5, 3)
    ' moved by 50 x 0.014 along x.
    <Fact>
    Public Sub DeformedShapeIsDrawnWhenShown()
        HostJobsTests.Start("SAP2000")
        Try
            Dim cf As ChildForm = xMdi.GetChildForm(Host005.Host.OpenModelWindow())
            Host005.Host.ShowDeformedShape()
            Dim x As New List(Of Single)
            ' Only draw calls whose vertex data is a PositionColored array are kept. The X of
            ' every such vertex is collected so that the largest one can be checked.
            For Each c As DrawCall In cf.dx.m_D3DDev.DrawCalls.FindAll(Function(d) TypeOf d.Vertices Is CustomVertex.PositionColored())
                x.AddRange(CType(c.Vertices, CustomVertex.PositionColored()).Select(Function(v) v.X))
            Next
            ' The comparison is to three decimal places, so Single rounding in the vertex X values
            ' does not fail it.
            Assert.Equal(6.7, x.Max(), 3)
        Finally
            ' Finish is in Finally, so the host session ends even when an assertion throws.
            HostJobsTests.Finish()
        End Try
    End Sub

    <Fact>
    Public Sub WheelOnTheModelWindowReachesTheHost()
        Dim p As DorveVo.Interop.MainForm = HostJobsTests.Start("SAP2000")
        Dim wheels As New List(Of Integer)
        ' The handler keeps only the wheel delta d and drops the sender and position arguments.
        AddHandler p.ChildFormMouseWheel, Sub(ipw, s, x, y, d) wheels.Add(d)
        Try
            Dim cf As ChildForm = xMdi.GetChildForm(Host005.Host.OpenModelWindow())
            ' OnMouseWheel is called directly with a delta of -120 at (50, 40). The assertion then
            ' requires exactly that one delta, raised once, through ChildFormMouseWheel.
            GetType(Control).GetMethod("OnMouseWheel", Flags).Invoke(cf, New Object() {New MouseEventArgs(MouseButtons.None, 0, 50, 40, -120)})
            Assert.Equal({-120}, wheels.ToArray())
        Finally
            HostJobsTests.Finish()
        End Try
    End Sub

    <Fact>
    Public Sub RunButtonsAreOnTopDuringARun()
        Dim p As DorveVo.Interop.MainForm = HostJobsTests.Start("SAP2000")
        Try
            p.SetStatusBarContolsFromVB6(1, False, False, False, 50, False, True)
            ' Find with True searches nested controls, and (0) takes the first panStatus. Only
            ' Button children of that panel whose names start with cmdRun are checked.
            For Each b As Control In xApplication.MDIMe.Controls.Find("panStatus", True)(0).Controls.OfType(Of Button)().Where(Function(c) c.Name.StartsWith("cmdRun"))
                Dim at As New Point(b.Left + b.Width \ 2, b.Top + b.Height \ 2)
                ' GetChildAtPoint returns the topmost visible child at the button's centre, so
                ' Assert.Same fails if any sibling covers it. For example, Left 100 and Width 31
                ' give x = 115 with integer division.
                Assert.Same(b, b.Parent.GetChildAtPoint(at, GetChildAtPointSkip.Invisible))
            Next
        Finally
            HostJobsTests.Finish()
        End Try
    End Sub

    <Fact>
    Public Sub QuickAccessItemMinimizesTheRibbon()
        HostJobsTests.Start("ZenleLixBridge")
        Try
            Dim r As ZENLELIXRibbon.Ribbon = CType(xApplication.MDIMe.Controls.Find("Ribbon1", True)(0), ZENLELIXRibbon.Ribbon)
            ' Painting to a bitmap lays the ribbon out, so DropDownButton.Bounds is set before it
            ' is read.
            r.DrawToBitmap(New Bitmap(r.Width, r.Height), r.ClientRectangle)
            Dim arrow As Rectangle = r.QuickAccessToolbar.DropDownButton.Bounds
            ' The click lands 4 px inside the top-left corner of the quick access arrow.
            GetType(Control).GetMethod("OnMouseClick", Flags).Invoke(r, New Object() {New MouseEventArgs(MouseButtons.Left, 1, arrow.X + 4, arrow.Y + 4, 0)})
            Dim menu As ContextMenuStrip = CType(GetType(ZENLELIXRibbon.Ribbon).GetField("m_OpenMenu", Flags).GetValue(r), ContextMenuStrip)
            ' First throws if no entry has that name. The cast expects a RibbonItem in every
            ' entry's Tag.
            menu.Items.OfType(Of ToolStripMenuItem)().First(Function(m) CType(m.Tag, ZENLELIXRibbon.RibbonItem).Name = "QuickAccessDropDownMinimizeRibbon").PerformClick()
            Assert.True(r.Minimized)
        Finally
            ' RibbonIsMinimized is shared on xMDIBridge. Resetting it here stops a minimized
            ' ribbon from carrying into later tests.
            xMDIBridge.RibbonIsMinimized = False
            HostJobsTests.Finish()
        End Try
    End Sub

End Class
