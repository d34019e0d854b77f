Option Strict Off
Option Explicit On

Imports ZENLELIXForm

''' <summary>
''' One model window: a dock document in MainForm.dockPanel whose Tag is the window number (ipw).
''' It holds the GDI+ drawing surface (pic with its buffers), the DirectX surface (picDX with the
''' GraphicsDX view dx), the window's scale and limits, and the state the drawing code keeps per
''' window. Mouse and key input goes to the host through MainForm's RaiseEvent_ChildForm* subs.
''' </summary>
Public Class ChildForm
    Inherits DockContent

    Public Structure DrawAreaLimitsArray
        Dim fLeft As Single
        Dim fRight As Single
        Dim top As Single
        Dim bottom As Single
    End Structure

    ''' <summary>
    ''' VB6-style control array of animation frames: frame 0 is the window's own picture box, the
    ''' others are loaded and unloaded by cAnimate.
    ''' </summary>
    Public Class FrameArray
        Private m_Owner As ChildForm
        Private m_Frames As New Dictionary(Of Integer, PictureBox)
        Friend Sub New(ByVal owner As ChildForm)
            m_Owner = owner
        End Sub
        Public Sub Load(ByVal F As Integer)
            If m_Frames.ContainsKey(F) Then Throw New ArgumentException("Frame already loaded")
            Dim p As New PictureBox
            p.Visible = False
            p.Size = m_Owner.pic.Size
            p.Location = m_Owner.pic.Location
            p.Image = New Bitmap(Math.Max(1, m_Owner.pic.ClientSize.Width), Math.Max(1, m_Owner.pic.ClientSize.Height))
            m_Frames(F) = p
        End Sub
        Public Sub Unload(ByVal F As Integer)
            If F = 0 Then Throw New ArgumentException("Frame 0 cannot be unloaded")
            If m_Frames.ContainsKey(F) Then m_Frames(F).Dispose() : m_Frames.Remove(F)
        End Sub
        ''' <summary>Number of frames loaded, frame 0 included.</summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return m_Frames.Count + 1
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal F As Integer) As PictureBox
            Get
                If F = 0 Then Return m_Owner.pic
                Return m_Frames(F)
            End Get
        End Property
    End Class

    Public WithEvents pic As PictureBox
    Public WithEvents picDX As PictureBox
    Public WithEvents AnimationTimer As System.Windows.Forms.Timer
    Public AnimationFrame As FrameArray

    Public dx As GraphicsDX
    Public DrawObjectModel As IDrawObjectModel
    Private m_CurrentGraphics As Integer
    ''' <summary>
    ''' 0 = GDI+ (pic shown), 1 = DirectX (picDX shown, drawn by dx); see GraphicType.
    ''' </summary>
    Public Property CurrentGraphics() As Integer
        Get
            Return m_CurrentGraphics
        End Get
        Set(ByVal value As Integer)
            m_CurrentGraphics = value
            picDX.Visible = (value = GraphicType.DirectX)
            pic.Visible = Not picDX.Visible
        End Set
    End Property
    Public wsVB6 As SAP2000Form.WINDOWSTATEARRAY
    Public ws As SAP2000Form.WINDOWSTATEARRAY
    Public orthoView As Integer
    Public aperAngle As Double

    Public Avi As AVIWriter.AviManager
    Public AviStream As AVIWriter.VideoStream

    ' GDI+ buffers: bmpBack holds the drawn model, the others the selection, plane and tool images.
    Public bmpBack As Bitmap
    Public bmpBackDrawing As Bitmap
    Public bmpBackSelected As Bitmap
    Public bmpBackPlaneView As Bitmap
    Public bmpGraphics As Graphics
    Public DummyContext As BufferedGraphicsContext
    Public DummyBuffer As BufferedGraphics
    Public MainContext As BufferedGraphicsContext
    Public MainBuffer As BufferedGraphics

    ' Scale and limits of the window (set by cGdiPlus.ScalePW and the DirectX view).
    Public DllDrawPw As xApplication.DLLDRAWARRAY
    Public DrawAreaLimits As DrawAreaLimitsArray
    Public ModelPixelsPerUnit As Double
    Public ModelUnitsPerPixel As Double
    Public ModelTwipsPerUnit As Double
    Public ModelUnitsPerTwip As Double
    Public XPMin As Double, XPMax As Double, YPMin As Double, YPMax As Double
    Public XSmin As Double, XSmax As Double, YSmin As Double, YSmax As Double
    Public XWmin As Double, XWmax As Double, YWmin As Double, YWmax As Double
    Public HalfDotSize As Double
    Public HalfNodeSize As Double
    Public HalfPonterSize As Double
    Public PerFontDim As Double
    Public PerSymDim As Double
    Public FontDC(3, 3) As Double

    ' Snap shown in the window.
    Public GlobalSnapType As String = ""
    Public GlobalSnapX As Double, GlobalSnapY As Double, GlobalSnapZ As Double
    Public GlobalSnapXp As Double, GlobalSnapYp As Double

    Public UpdatingWindow As Boolean
    Public ShowingSnap As Boolean
    Public ShowingSelects As Boolean
    Public ShowingPlane As Boolean
    Public ToolIsDrawing As Boolean
    Public UpdateViewRequired As Boolean
    Public DrawingBox As Boolean

    ' Legend kept for redraws (Interop.MainForm.DALegend).
    Public NumColors As Integer
    Public Colors() As Integer
    Public Values() As Double
    Public Texts() As String
    Public fmt As String
    Public PrintText As String
    Public TFactor As Double

    Public Sub New()
        Me.Text = "Model"
        pic = New PictureBox
        pic.Dock = DockStyle.Fill
        pic.BackColor = Color.Black
        picDX = New PictureBox
        picDX.Dock = DockStyle.Fill
        picDX.Visible = False
        picDX.BackColor = ChildFormBackGroundColor
        Me.Controls.Add(picDX)
        Me.Controls.Add(pic)
        AnimationTimer = New System.Windows.Forms.Timer
        AnimationTimer.Enabled = False
        AnimationFrame = New FrameArray(Me)
        FontDC(1, 1) = 1 : FontDC(2, 2) = 1 : FontDC(3, 3) = 1
    End Sub

    Private ReadOnly Property ipw() As Integer
        Get
            Return CInt(Val(Me.Tag))
        End Get
    End Property

    ''' <summary>
    ''' Adds line segments (1-based arrays) to the window's drawing through cGdiPlus.
    ''' </summary>
    Public Sub AddLines(ByVal ipw As Integer, ByVal TotalLines As Integer, ByVal x1() As Double, ByVal y1() As Double, ByVal x2() As Double, ByVal y2() As Double, ByVal width() As Double, ByVal color() As Integer)
        For i As Integer = 1 To TotalLines
            cGdiPlus.DrawLine(ipw, x1(i), y1(i), x2(i), y2(i), color(i), CSng(width(i)), False, 255, False, 0, False)
        Next
    End Sub

    ''' <summary>
    ''' Copies the main GDI+ buffer to the picture box; with UpdateWindow the host redraws first.
    ''' </summary>
    Public Sub PicPaintByForce(ByVal UpdateWindow As Boolean)
        If UpdateWindow Then cSapDataStructures.UpdateWindow(ipw)
        If MainBuffer IsNot Nothing Then
            Try
                MainBuffer.Render(pic.CreateGraphics())
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Repaints the window's drawing surface: one DirectX frame, or the GDI+ buffer.
    ''' </summary>
    Public Sub ModelDrawAreaPaintByForce(ByVal DXOneFrameRender As Boolean)
        If CurrentGraphics = GraphicType.DirectX Then
            If dx IsNot Nothing Then
                If DXOneFrameRender Then dx.oneFrameRender() Else picDX.Invalidate()
            End If
        Else
            PicPaintByForce(False)
        End If
    End Sub

    ''' <summary>
    ''' Resizes the DirectX view to the window and draws one frame.
    ''' </summary>
    Public Sub ProcessDXResize()
        If CurrentGraphics = GraphicType.DirectX AndAlso dx IsNot Nothing Then
            dx.oneFrameRender()
        End If
    End Sub

    ''' <summary>
    ''' Sends a mouse move at the current cursor position, so the host refreshes the snap and
    ''' cursor text after the view changed under a still mouse.
    ''' </summary>
    Public Sub performDummyMouseMoveFotPicDX()
        Dim p As Point = picDX.PointToClient(Cursor.Position)
        xApplication.MDIMe.RaiseEvent_ChildFormMouseMove(ipw, 0, 0, p.X, p.Y)
    End Sub

    Private Shared Function VB6Button(ByVal b As MouseButtons) As Integer
        Dim r As Integer = 0
        If (b And MouseButtons.Left) <> 0 Then r = r Or 1
        If (b And MouseButtons.Right) <> 0 Then r = r Or 2
        If (b And MouseButtons.Middle) <> 0 Then r = r Or 4
        Return r
    End Function

    Private Shared Function VB6Shift() As Integer
        Dim r As Integer = 0
        If (Control.ModifierKeys And Keys.Shift) <> 0 Then r = r Or 1
        If (Control.ModifierKeys And Keys.Control) <> 0 Then r = r Or 2
        If (Control.ModifierKeys And Keys.Alt) <> 0 Then r = r Or 4
        Return r
    End Function

    Private Sub Surface_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pic.MouseDown, picDX.MouseDown
        xApplication.PresentWindow = ipw
        xApplication.MDIMe.RaiseEvent_ChildFormMouseDown(ipw, VB6Button(e.Button), VB6Shift(), e.X, e.Y)
    End Sub

    Private Sub Surface_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pic.MouseMove, picDX.MouseMove
        xApplication.MDIMe.RaiseEvent_ChildFormMouseMove(ipw, VB6Button(e.Button), VB6Shift(), e.X, e.Y)
    End Sub

    Private Sub Surface_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pic.MouseUp, picDX.MouseUp
        xApplication.MDIMe.RaiseEvent_ChildFormMouseUp(ipw, VB6Button(e.Button), VB6Shift(), e.X, e.Y)
    End Sub

    Private Sub Surface_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pic.MouseDoubleClick, picDX.MouseDoubleClick
        xApplication.MDIMe.RaiseEvent_ChildFormMouseDblClick(ipw, VB6Button(e.Button), VB6Shift(), e.X, e.Y)
    End Sub

    Private Sub Surface_MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseWheel
        xApplication.MDIMe.RaiseEvent_ChildFormMouseWheel(ipw, VB6Shift(), e.X, e.Y, e.Delta)
    End Sub

    Private Sub Surface_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pic.Click, picDX.Click
        xApplication.MDIMe.RaiseEvent_MouseClicked(ipw)
    End Sub

    Private Sub pic_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles pic.Paint
        If MainBuffer IsNot Nothing Then MainBuffer.Render(e.Graphics)
    End Sub

    Private Sub picDX_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles picDX.Paint
        If dx IsNot Nothing Then dx.oneFrameRender()
    End Sub

    ''' <summary>
    ''' Plays the animation cAnimate prepared: each tick shows the next of ws.NumberOfAnimationFrames
    ''' frames (the DirectX scene frame, or the frame's picture box) and sounds its beat.
    ''' </summary>
    Private Sub AnimationTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles AnimationTimer.Tick
        If ws.NumberOfAnimationFrames < 1 Then Return
        cAnimate.AnimationFrameIndex += 1
        Dim F As Integer = CInt((cAnimate.AnimationFrameIndex - 1) Mod ws.NumberOfAnimationFrames) + 1
        If CurrentGraphics = GraphicType.DirectX AndAlso dx IsNot Nothing Then
            dx.SetFrameForScene(F)
            dx.oneFrameRender()
        Else
            For k As Integer = 1 To ws.NumberOfAnimationFrames
                AnimationFrame(k).Visible = (k = F)
            Next
        End If
        If cAnimate.midideviceopen > 0 AndAlso MiscOptions.Sound Then cMidi.MidiAnimationFrame(F, ws)
    End Sub

    Private Sub ChildForm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        xApplication.MDIMe.RaiseEvent_ChildFormKeyDown(ipw, CShort(e.KeyCode), CShort(VB6Shift()))
    End Sub

    Private Sub ChildForm_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
        xApplication.MDIMe.RaiseEvent_ChildFormKeyUp(ipw, CShort(e.KeyCode), CShort(VB6Shift()))
    End Sub

    Private Sub ChildForm_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        xApplication.MDIMe.RaiseEvent_ChildFormKeyPress(ipw, CShort(AscW(e.KeyChar)), CShort(VB6Shift()))
    End Sub

    Private Sub ChildForm_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        xApplication.PresentWindow = ipw
    End Sub

    Private Sub ChildForm_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        UpdateViewRequired = True
        If CurrentGraphics = GraphicType.DirectX Then ProcessDXResize()
    End Sub

    ''' <summary>
    ''' Tells the host the window list before and after this window goes (tags are window numbers).
    ''' </summary>
    Private Sub ChildForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Dim mdi As MainForm = xApplication.MDIMe
        If mdi Is Nothing Then Return
        Dim prevTags As New List(Of String)
        Dim tags As New List(Of String)
        For Each c As IDockContent In mdi.dockPanel.Contents
            Dim cf As ChildForm = TryCast(c, ChildForm)
            If cf Is Nothing Then Continue For
            prevTags.Add(CStr(cf.Tag))
            If cf IsNot Me Then tags.Add(CStr(cf.Tag))
        Next
        If Not prevTags.Contains(CStr(Me.Tag)) Then prevTags.Add(CStr(Me.Tag))
        Dim PreviousWindowsTags() As String = prevTags.ToArray()
        Dim WindowsTags() As String = tags.ToArray()
        Dim PreviousNumberWindows As Integer = PreviousWindowsTags.Length
        Dim NumberWindows As Integer = WindowsTags.Length
        If dx IsNot Nothing Then dx.Dispose() : dx = Nothing
        mdi.NumberWindows = NumberWindows
        mdi.RaiseEvent_ChildFormClosed(PreviousNumberWindows, PreviousWindowsTags, NumberWindows, WindowsTags)
    End Sub

End Class
