' Stands in for the toolbar docking library (ToolBarManager, ToolBarDockHolder): it docks tool
' strips in rows along the edges of a form and lets them float in small tool windows. A strip is
' dragged by its grip: let go away from the edges it floats; a floating strip moved onto an edge
' docks there again.
Imports System.Drawing
Imports System.Windows.Forms

Public Class ToolBarManager

    Private ReadOnly m_DockArea As ScrollableControl
    Private ReadOnly m_MainForm As Form
    Private ReadOnly m_Holders As New List(Of ToolBarDockHolder)
    Private ReadOnly m_Areas As New Dictionary(Of DockStyle, ToolBarDockArea)

    ' dockArea: the control whose edges take the strips; mainForm: the owner of floating strips.
    Public Sub New(ByVal dockArea As ScrollableControl, ByVal mainForm As Form)
        m_DockArea = dockArea
        m_MainForm = mainForm
        ' The last added is laid out first: the top and bottom edges span the full width.
        For Each side As DockStyle In New DockStyle() {DockStyle.Left, DockStyle.Right, DockStyle.Bottom, DockStyle.Top}
            Dim area As New ToolBarDockArea(side)
            m_Areas.Add(side, area)
            dockArea.Controls.Add(area)
        Next
    End Sub

    Friend ReadOnly Property MainForm() As Form
        Get
            Return m_MainForm
        End Get
    End Property

    ' Docks c on side dockStyle in a new row (DockStyle.None: floats it). Returns its holder.
    Public Function AddControl(ByVal c As ToolStrip, ByVal dockStyle As DockStyle, ByVal title As String) As ToolBarDockHolder
        Return AddControl(c, dockStyle, Nothing, DockStyle.None, title)
    End Function

    ' Docks c on side dockStyle beside neighbour: after it for Right/Bottom, before it for
    ' Left/Top, in the neighbour's row. Without a docked neighbour on that side, a new row.
    Public Function AddControl(ByVal c As ToolStrip, ByVal dockStyle As DockStyle, ByVal neighbour As Control, ByVal neighbourSide As DockStyle, ByVal title As String) As ToolBarDockHolder
        Dim holder As ToolBarDockHolder = GetHolder(c)
        If holder Is Nothing Then
            holder = New ToolBarDockHolder(Me, c, title)
            m_Holders.Add(holder)
        Else
            holder.Detach()
        End If
        Dim neighbourHolder As ToolBarDockHolder = Nothing
        If TypeOf neighbour Is ToolStrip Then neighbourHolder = GetHolder(DirectCast(neighbour, ToolStrip))
        If dockStyle = DockStyle.None OrElse dockStyle = DockStyle.Fill Then
            holder.Float(m_MainForm.PointToScreen(New Point(40, 40)))
        ElseIf neighbourHolder IsNot Nothing AndAlso neighbourHolder.DockStyle = dockStyle Then
            Dim after As Boolean = (neighbourSide = DockStyle.Right OrElse neighbourSide = DockStyle.Bottom)
            m_Areas(dockStyle).AddBeside(holder, neighbourHolder, after)
        Else
            m_Areas(dockStyle).AddRow(holder, 0)
        End If
        holder.ApplyShown()
        Return holder
    End Function

    ' Takes the strip out of the manager (out of its row or floating window).
    Public Sub RemoveControl(ByVal c As ToolStrip)
        Dim holder As ToolBarDockHolder = GetHolder(c)
        If holder Is Nothing Then Return
        holder.Detach()
        holder.Release()
        m_Holders.Remove(holder)
    End Sub

    Public Function GetHolder(ByVal c As ToolStrip) As ToolBarDockHolder
        Return m_Holders.Find(Function(h) h.Control Is c)
    End Function

    ' The holder whose title (the strip's Text when it was added) is title.
    Public Function GetHolder(ByVal title As String) As ToolBarDockHolder
        Return m_Holders.Find(Function(h) h.ToolbarTitle = title)
    End Function

    ' Shows or hides a managed strip (with its floating window).
    Public Sub ShowControl(ByVal c As Control, ByVal show As Boolean)
        Dim holder As ToolBarDockHolder = GetHolder(TryCast(c, ToolStrip))
        If holder Is Nothing Then Return
        holder.Shown = show
    End Sub

    ' Sets the show flag of every item of every managed strip.
    Public Sub SetAllToolStripItemShow(ByVal show As Boolean)
        For Each h As ToolBarDockHolder In m_Holders
            h.SetToolStripItemShow(show)
        Next
    End Sub

    ' Lays the rows out again and fits each edge to its strips.
    Public Sub FitDockAreas()
        For Each area As ToolBarDockArea In m_Areas.Values
            area.PerformLayout()
        Next
    End Sub

    ' The size a strip needs for the items it shows, laid out along its own direction: the items'
    ' lengths add up along it, the thickest item gives the thickness across it.
    Friend Shared Function StripSize(ByVal ts As ToolStrip) As Size
        Dim vertical As Boolean = (ts.LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow)
        Dim along As Integer = 0, across As Integer = 0
        For Each item As ToolStripItem In ts.Items
            If Not item.Available Then Continue For
            Dim sz As Size = item.GetPreferredSize(Size.Empty)
            If vertical Then
                along += sz.Height + item.Margin.Vertical
                across = Math.Max(across, sz.Width + item.Margin.Horizontal)
            Else
                along += sz.Width + item.Margin.Horizontal
                across = Math.Max(across, sz.Height + item.Margin.Vertical)
            End If
        Next
        Dim grip As Integer = 0
        If ts.GripStyle = ToolStripGripStyle.Visible Then grip = If(vertical, ts.GripRectangle.Height + ts.GripMargin.Vertical, ts.GripRectangle.Width + ts.GripMargin.Horizontal)
        ' The strip's own measure of its length is kept when it is the longer.
        Dim own As Size = ts.GetPreferredSize(Size.Empty)
        If vertical Then Return New Size(across + ts.Padding.Horizontal, Math.Max(own.Height, along + grip + ts.Padding.Vertical))
        Return New Size(Math.Max(own.Width, along + grip + ts.Padding.Horizontal), across + ts.Padding.Vertical)
    End Function

    ' The edge of the dock area under a screen point (within a strip's height of it), or None.
    Friend Function AreaAt(ByVal screenPoint As Point) As ToolBarDockArea
        Dim r As Rectangle = m_DockArea.RectangleToScreen(m_DockArea.ClientRectangle)
        Const band As Integer = 28
        If Not Rectangle.Inflate(r, band, band).Contains(screenPoint) Then Return Nothing
        For Each area As ToolBarDockArea In m_Areas.Values
            Dim ar As Rectangle = area.RectangleToScreen(area.ClientRectangle)
            If ar.Contains(screenPoint) Then Return area
        Next
        If screenPoint.Y < r.Top + band Then Return m_Areas(DockStyle.Top)
        If screenPoint.Y > r.Bottom - band Then Return m_Areas(DockStyle.Bottom)
        If screenPoint.X < r.Left + band Then Return m_Areas(DockStyle.Left)
        If screenPoint.X > r.Right - band Then Return m_Areas(DockStyle.Right)
        Return Nothing
    End Function

End Class

' One managed strip: where it sits (an edge or its floating window) and the show flags of its
' items, indexed by the item's position in the strip.
Public Class ToolBarDockHolder

    Private ReadOnly m_Manager As ToolBarManager
    Private ReadOnly m_Control As ToolStrip
    Private ReadOnly m_Title As String
    Private ReadOnly m_ItemShow As New List(Of Boolean)
    Private m_Area As ToolBarDockArea
    Private m_FloatForm As Form
    Private m_Shown As Boolean = True
    Private m_Dragging As Boolean
    Private m_DragOffset As Point
    Private m_PreferredDockedLocation As Point

    Friend Sub New(ByVal manager As ToolBarManager, ByVal c As ToolStrip, ByVal areaName As String)
        m_Manager = manager
        m_Control = c
        m_Title = c.Text
        c.Dock = DockStyle.None
        ' The manager sizes the strip itself (StripSize), on an edge or in its floating window.
        c.AutoSize = False
        c.GripStyle = ToolStripGripStyle.Visible
        AddHandler c.MouseDown, AddressOf Strip_MouseDown
        AddHandler c.MouseMove, AddressOf Strip_MouseMove
        AddHandler c.MouseUp, AddressOf Strip_MouseUp
    End Sub

    Public ReadOnly Property Control() As ToolStrip
        Get
            Return m_Control
        End Get
    End Property

    Public ReadOnly Property ToolbarTitle() As String
        Get
            Return m_Title
        End Get
    End Property

    ' The edge the strip is docked on; None while it floats.
    Public ReadOnly Property DockStyle() As DockStyle
        Get
            If m_Area Is Nothing Then Return DockStyle.None
            Return m_Area.Side
        End Get
    End Property

    ' The small window a floating strip sits in (Nothing before the strip first floats).
    Public ReadOnly Property FloatForm() As Form
        Get
            Return m_FloatForm
        End Get
    End Property

    ' Where the strip sat in its edge when last docked.
    Public ReadOnly Property PreferredDockedLocation() As Point
        Get
            Return m_PreferredDockedLocation
        End Get
    End Property

    ' The show flag of the item at index (True until set).
    Default Public Property Item(ByVal index As Integer) As Boolean
        Get
            If index >= m_ItemShow.Count Then Return True
            Return m_ItemShow(index)
        End Get
        Set(ByVal value As Boolean)
            While m_ItemShow.Count <= index
                m_ItemShow.Add(True)
            End While
            m_ItemShow(index) = value
        End Set
    End Property

    Public Property ItemState(ByVal index As Integer) As Boolean
        Get
            Return Item(index)
        End Get
        Set(ByVal value As Boolean)
            Item(index) = value
        End Set
    End Property

    Public Property ToolBarButtonItemChecked(ByVal index As Integer) As Boolean
        Get
            Return Item(index)
        End Get
        Set(ByVal value As Boolean)
            Item(index) = value
        End Set
    End Property

    ' Sets the show flag of every item of the strip.
    Public Sub SetToolStripItemShow(ByVal show As Boolean)
        m_ItemShow.Clear()
        For i As Integer = 0 To m_Control.Items.Count - 1
            m_ItemShow.Add(show)
        Next
    End Sub

    ' Fits the strip (and its floating window) to the items it now shows.
    Public Sub AdjustSizeForToolStrip2()
        m_Control.Size = ToolBarManager.StripSize(m_Control)
        If m_Area IsNot Nothing Then
            m_Area.PerformLayout()
        ElseIf m_FloatForm IsNot Nothing Then
            m_FloatForm.ClientSize = m_Control.Size
        End If
    End Sub

    Friend Property Shown() As Boolean
        Get
            Return m_Shown
        End Get
        Set(ByVal value As Boolean)
            m_Shown = value
            ApplyShown()
        End Set
    End Property

    Friend Sub ApplyShown()
        m_Control.Visible = m_Shown
        If m_Area IsNot Nothing Then m_Area.PerformLayout()
        If m_FloatForm IsNot Nothing AndAlso m_Area Is Nothing Then
            If m_Shown AndAlso m_Manager.MainForm.Visible Then
                If Not m_FloatForm.Visible Then m_FloatForm.Show(m_Manager.MainForm)
            ElseIf Not m_Shown Then
                m_FloatForm.Hide()
            End If
        End If
    End Sub

    Friend Sub SetArea(ByVal area As ToolBarDockArea)
        m_Area = area
    End Sub

    Friend Sub SetDockedLocation(ByVal p As Point)
        m_PreferredDockedLocation = p
    End Sub

    ' Takes the strip out of its edge or floating window.
    Friend Sub Detach()
        If m_Area IsNot Nothing Then m_Area.RemoveHolder(Me)
        m_Area = Nothing
        If m_FloatForm IsNot Nothing Then
            m_FloatForm.Controls.Remove(m_Control)
            m_FloatForm.Hide()
        End If
    End Sub

    ' Lets go of the strip's mouse events.
    Friend Sub Release()
        RemoveHandler m_Control.MouseDown, AddressOf Strip_MouseDown
        RemoveHandler m_Control.MouseMove, AddressOf Strip_MouseMove
        RemoveHandler m_Control.MouseUp, AddressOf Strip_MouseUp
    End Sub

    ' Puts the strip in its floating window at a screen point.
    Friend Sub Float(ByVal screenPoint As Point)
        Detach()
        If m_FloatForm Is Nothing Then
            m_FloatForm = New Form() With {.FormBorderStyle = FormBorderStyle.FixedToolWindow, .ShowInTaskbar = False,
                                           .StartPosition = FormStartPosition.Manual, .Text = m_Title,
                                           .MaximizeBox = False, .MinimizeBox = False}
            AddHandler m_FloatForm.FormClosing, AddressOf FloatForm_FormClosing
            AddHandler m_FloatForm.ResizeEnd, AddressOf FloatForm_ResizeEnd
        End If
        m_Control.LayoutStyle = ToolStripLayoutStyle.HorizontalStackWithOverflow
        m_Control.Location = Point.Empty
        m_FloatForm.Controls.Add(m_Control)
        m_Control.Size = ToolBarManager.StripSize(m_Control)
        m_Control.PerformLayout()
        m_FloatForm.ClientSize = m_Control.Size
        m_FloatForm.Location = screenPoint
        ApplyShown()
    End Sub

    ' Closing the floating window hides the strip.
    Private Sub FloatForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Shown = False
        End If
    End Sub

    ' A floating window moved onto an edge docks there.
    Private Sub FloatForm_ResizeEnd(ByVal sender As Object, ByVal e As EventArgs)
        Dim area As ToolBarDockArea = m_Manager.AreaAt(m_FloatForm.Location)
        If area IsNot Nothing Then
            Detach()
            area.AddAt(Me, area.PointToClient(m_FloatForm.Location))
            ApplyShown()
        End If
    End Sub

    Private Sub Strip_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        m_Dragging = (e.Button = MouseButtons.Left AndAlso m_Control.GripRectangle.Contains(e.Location))
        m_DragOffset = e.Location
    End Sub

    ' Dragged by its grip, a docked strip moves along its edge (or to the row under the cursor);
    ' a floating strip carries its window along.
    Private Sub Strip_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If Not m_Dragging Then Return
        Dim p As Point = m_Control.PointToScreen(e.Location)
        If m_Area Is Nothing Then
            If m_FloatForm IsNot Nothing Then
                Dim origin As Point = m_FloatForm.PointToScreen(Point.Empty)
                m_FloatForm.Location = New Point(p.X - m_DragOffset.X - (origin.X - m_FloatForm.Left), p.Y - m_DragOffset.Y - (origin.Y - m_FloatForm.Top))
            End If
        ElseIf m_Manager.AreaAt(p) Is m_Area Then
            m_Area.MoveTo(Me, m_Area.PointToClient(p))
        End If
    End Sub

    ' Let go away from the edges, a docked strip floats there; let go on an edge, the strip docks
    ' on it.
    Private Sub Strip_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        If Not m_Dragging Then Return
        m_Dragging = False
        Dim p As Point = m_Control.PointToScreen(e.Location)
        Dim area As ToolBarDockArea = m_Manager.AreaAt(p)
        If area Is Nothing Then
            If m_Area IsNot Nothing Then Float(p)
        ElseIf area IsNot m_Area Then
            Detach()
            area.AddAt(Me, area.PointToClient(p))
            ApplyShown()
        End If
    End Sub

End Class

' One edge of the form: rows of docked strips (columns on the left and right edges), sized to fit
' them. Row 0 is the outermost.
Friend Class ToolBarDockArea
    Inherits Panel

    Private ReadOnly m_Side As DockStyle
    Private ReadOnly m_Rows As New List(Of List(Of ToolBarDockHolder))

    Public Sub New(ByVal side As DockStyle)
        m_Side = side
        Dock = side
        If Horizontal Then Height = 0 Else Width = 0
    End Sub

    Public ReadOnly Property Side() As DockStyle
        Get
            Return m_Side
        End Get
    End Property

    Private ReadOnly Property Horizontal() As Boolean
        Get
            Return m_Side = DockStyle.Top OrElse m_Side = DockStyle.Bottom
        End Get
    End Property

    Public Sub AddRow(ByVal holder As ToolBarDockHolder, ByVal rowIndex As Integer)
        m_Rows.Insert(Math.Max(0, Math.Min(rowIndex, m_Rows.Count)), New List(Of ToolBarDockHolder) From {holder})
        Attach(holder)
    End Sub

    Public Sub AddBeside(ByVal holder As ToolBarDockHolder, ByVal neighbour As ToolBarDockHolder, ByVal after As Boolean)
        Dim row As List(Of ToolBarDockHolder) = m_Rows.Find(Function(r) r.Contains(neighbour))
        Dim i As Integer = row.IndexOf(neighbour)
        row.Insert(If(after, i + 1, i), holder)
        Attach(holder)
    End Sub

    ' Adds the strip at a point of the edge: in the row under it (by position), else a new row.
    Public Sub AddAt(ByVal holder As ToolBarDockHolder, ByVal p As Point)
        Dim rowIndex As Integer = RowAt(p)
        If rowIndex < 0 OrElse rowIndex >= m_Rows.Count Then
            AddRow(holder, If(rowIndex < 0, 0, m_Rows.Count))
        Else
            m_Rows(rowIndex).Insert(PlaceInRow(m_Rows(rowIndex), p), holder)
            Attach(holder)
        End If
    End Sub

    ' Moves a docked strip to the row and place under p.
    Public Sub MoveTo(ByVal holder As ToolBarDockHolder, ByVal p As Point)
        Dim rowIndex As Integer = RowAt(p)
        Dim row As List(Of ToolBarDockHolder) = m_Rows.Find(Function(r) r.Contains(holder))
        If rowIndex >= 0 AndAlso rowIndex < m_Rows.Count AndAlso m_Rows(rowIndex) Is row Then
            Dim place As Integer = PlaceInRow(row, p)
            Dim i As Integer = row.IndexOf(holder)
            If place = i OrElse place = i + 1 Then Return
            row.Remove(holder)
            row.Insert(If(place > i, place - 1, place), holder)
            PerformLayout()
        ElseIf rowIndex >= 0 AndAlso rowIndex < m_Rows.Count Then
            RemoveHolder(holder)
            AddAt(holder, p)
        End If
    End Sub

    Public Sub RemoveHolder(ByVal holder As ToolBarDockHolder)
        For Each row As List(Of ToolBarDockHolder) In m_Rows
            If row.Remove(holder) Then
                If row.Count = 0 Then m_Rows.Remove(row)
                Exit For
            End If
        Next
        Controls.Remove(holder.Control)
        PerformLayout()
    End Sub

    Private Sub Attach(ByVal holder As ToolBarDockHolder)
        holder.SetArea(Me)
        holder.Control.LayoutStyle = If(Horizontal, ToolStripLayoutStyle.HorizontalStackWithOverflow, ToolStripLayoutStyle.VerticalStackWithOverflow)
        Controls.Add(holder.Control)
        holder.Control.PerformLayout()
        PerformLayout()
    End Sub

    ' The index of the row under p: -1 before the first row, Count after the last.
    Private Function RowAt(ByVal p As Point) As Integer
        Dim pos As Integer = If(Horizontal, p.Y, p.X)
        If pos < 0 Then Return -1
        Dim start As Integer = 0
        For i As Integer = 0 To m_Rows.Count - 1
            start += RowThickness(m_Rows(i))
            If pos < start Then Return i
        Next
        Return m_Rows.Count
    End Function

    Private Function PlaceInRow(ByVal row As List(Of ToolBarDockHolder), ByVal p As Point) As Integer
        For i As Integer = 0 To row.Count - 1
            Dim b As Rectangle = row(i).Control.Bounds
            If If(Horizontal, p.X < b.Left + b.Width \ 2, p.Y < b.Top + b.Height \ 2) Then Return i
        Next
        Return row.Count
    End Function

    Private Function RowThickness(ByVal row As List(Of ToolBarDockHolder)) As Integer
        Dim t As Integer = 0
        For Each h As ToolBarDockHolder In row
            If h.Shown Then
                Dim s As Size = ToolBarManager.StripSize(h.Control)
                t = Math.Max(t, If(Horizontal, s.Height, s.Width))
            End If
        Next
        Return t
    End Function

    ' Places the rows one after another and the strips of each row side by side, then fits the
    ' edge to them.
    Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
        MyBase.OnLayout(levent)
        Dim rowStart As Integer = 0
        For Each row As List(Of ToolBarDockHolder) In m_Rows
            Dim thickness As Integer = RowThickness(row)
            If thickness = 0 Then Continue For
            Dim along As Integer = 0
            For Each h As ToolBarDockHolder In row
                If Not h.Shown Then Continue For
                Dim s As Size = ToolBarManager.StripSize(h.Control)
                If Horizontal Then
                    h.Control.Bounds = New Rectangle(along, rowStart, s.Width, thickness)
                    along += s.Width
                Else
                    h.Control.Bounds = New Rectangle(rowStart, along, thickness, s.Height)
                    along += s.Height
                End If
                h.Control.PerformLayout()
                h.SetDockedLocation(h.Control.Location)
            Next
            rowStart += thickness
        Next
        If Horizontal Then
            If Height <> rowStart Then Height = rowStart
        ElseIf Width <> rowStart Then
            Width = rowStart
        End If
    End Sub

End Class
