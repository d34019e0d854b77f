' Stands in for the ribbon control library ZENLELIXRibbon (written CSIRibbon in 005_DorveVo): the Ribbon control.
' A plain painted control: the orb and quick-access buttons on the top row, the tabs below them, and the
' active tab's panels with their items; drop-downs, combo boxes, the orb menu and the quick-access menu
' open as context menus. Clicks are reported through ButtonClicked as the project handles them.
Imports System.ComponentModel

''' <summary>
''' Paints a ribbon-style toolbar itself and turns mouse clicks and key handlers into the control's
''' events. Layout is not cached: OnPaint and OnMouseClick both run LayoutRibbon, which sets the
''' Bounds of the orb, quick-access items, tabs, panels and items, then runs a second pass with
''' m_Squeezed set when the panels overflow the width, so fewer buttons stay large. ItemAt hit-tests
''' against those Bounds; a click opens the orb or help, switches tab, raises ButtonClicked, or
''' builds a new ContextMenuStrip through ShowDropDown and AddMenuItems, whose item clicks also
''' raise ButtonClicked. While Minimized, SetBoundsCore pins the height to the top and tab rows and
''' keeps any other requested height in m_ExpandedHeight, which SetPoppedOut restores while a tab
''' click shows the panels. SuspendUpdating and ResumeUpdating keep a nesting count that
''' RequestRepaint checks before invalidating.
''' </summary>
Public Class Ribbon
    Inherits Control

    Public Event ButtonClicked(ByVal sender As Object, ByVal e As EventArgs)
    Public Event ButtonDropDownOpen(ByVal sender As Object, ByVal e As EventArgs)
    Public Event OrbClicked(ByVal sender As Object, ByVal e As EventArgs)
    Public Event HelpF1(ByVal ObjectLinked As Object, ByVal ObjectName As String, ByVal ObjectHelpContext As Integer)
    Public Event DropDown_Closed(ByVal ObjectLinked As Object)

    Private Const TopRowHeight As Integer = 26
    Private Const TabRowHeight As Integer = 24
    Private Const PanelCaptionHeight As Integer = 16
    Private Const RowHeight As Integer = 22
    Private Const MinimizedHeight As Integer = TopRowHeight + TabRowHeight + 2

    Private ReadOnly m_Tabs As RibbonTabCollection
    Private ReadOnly m_OrbDropDown As RibbonOrbDropDown
    Private ReadOnly m_QuickAccessToolbar As RibbonQuickAccessToolbar
    Private m_Renderer As RibbonProfessionalRenderer
    Private m_ActiveTab As RibbonTab
    Private m_Minimized As Boolean
    ''' <summary>True while a minimized ribbon shows the active tab's panels after a tab was clicked.</summary>
    Private m_PoppedOut As Boolean
    Private m_ExpandedHeight As Integer = 138
    Private m_SuspendCount As Integer
    Private m_HookActive As Boolean = True
    Private m_OpenMenu As ContextMenuStrip
    Private m_HoverItem As RibbonItem
    Private ReadOnly m_ToolTip As New ToolTip()
    Private m_OrbBounds, m_QuickAccessDropDownBounds, m_HelpBounds As Rectangle
    Private m_Squeezed As Boolean
    Private m_PhysicalPerLogicalX As Single = 1.0F, m_PhysicalPerLogicalY As Single = 1.0F

    Public Property OrbImage As Image
    Public Property HelpImage As Image
    Public Property OrbitAltKey As String
    Public Property TabSpacing As Integer = 6
    Public Property BorderMode As RibbonWindowMode = RibbonWindowMode.InsideWindow
    Public Property TooltipPopup As Object
    Public Property AltItem As Object
    Public Property AltKeyDisplayStage As AltKeyDisplayStages = AltKeyDisplayStages.None
    Public Property AltKeyTipsAreOn As Boolean
    Public Property AltPreviousChar As Char
    Public Property CTRLKeyIsDown As Boolean
    ''' <summary>When True a tool tip waits for the mouse to rest on the item; otherwise it shows at once.</summary>
    Public Property UseTimmer As Boolean

    ''' <summary>True while an item's tool tip is showing.</summary>
    Public Property TooltipPopUpShowed As Boolean

    Public Sub New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        SetStyle(ControlStyles.StandardDoubleClick, False)
        m_Tabs = New RibbonTabCollection(Me)
        m_OrbDropDown = New RibbonOrbDropDown(Me)
        m_QuickAccessToolbar = New RibbonQuickAccessToolbar(Me)
        Renderer = New RibbonProfessionalRenderer()
        Dock = DockStyle.Top
        Height = m_ExpandedHeight
    End Sub

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public ReadOnly Property Tabs As RibbonTabCollection
        Get
            Return m_Tabs
        End Get
    End Property

    Public ReadOnly Property OrbDropDown As RibbonOrbDropDown
        Get
            Return m_OrbDropDown
        End Get
    End Property

    Public ReadOnly Property QuickAccessToolbar As RibbonQuickAccessToolbar
        Get
            Return m_QuickAccessToolbar
        End Get
    End Property

    Public Property Renderer As RibbonProfessionalRenderer
        Get
            Return m_Renderer
        End Get
        Set(value As RibbonProfessionalRenderer)
            m_Renderer = value
            If value IsNot Nothing Then value.m_Owner = Me
            Invalidate()
        End Set
    End Property

    Public Property ActiveTab As RibbonTab
        Get
            Return m_ActiveTab
        End Get
        Set(value As RibbonTab)
            m_ActiveTab = value
            Invalidate()
        End Set
    End Property

    ''' <summary>When True only the top row and the tabs are shown.</summary>
    Public Property Minimized As Boolean
        Get
            Return m_Minimized
        End Get
        Set(value As Boolean)
            If value = m_Minimized Then Return
            If value Then m_ExpandedHeight = Height
            m_Minimized = value
            m_PoppedOut = False
            Height = If(value, MinimizedHeight, m_ExpandedHeight)
            Invalidate()
        End Set
    End Property

    ''' <summary>Shows or hides the panels of a minimized ribbon.</summary>
    Private Sub SetPoppedOut(ByVal value As Boolean)
        If Not m_Minimized OrElse value = m_PoppedOut Then Return
        m_PoppedOut = value
        Height = If(value, m_ExpandedHeight, MinimizedHeight)
        Invalidate()
    End Sub

    Private ReadOnly Property PanelsHidden As Boolean
        Get
            Return m_Minimized AndAlso Not m_PoppedOut
        End Get
    End Property

    Protected Overrides Sub SetBoundsCore(x As Integer, y As Integer, width As Integer, height As Integer, specified As BoundsSpecified)
        If m_Minimized AndAlso Not m_PoppedOut Then
            If (specified And BoundsSpecified.Height) <> 0 AndAlso height <> MinimizedHeight Then m_ExpandedHeight = height
            height = MinimizedHeight
        End If
        MyBase.SetBoundsCore(x, y, width, height, specified)
    End Sub

    ''' <summary>While updating is suspended, changes to tabs, panels and items do not repaint the ribbon.</summary>
    Public Sub SuspendUpdating()
        m_SuspendCount += 1
    End Sub

    ''' <summary>Repaints after a change to the ribbon's contents, unless updating is suspended.</summary>
    Friend Sub RequestRepaint()
        If m_SuspendCount = 0 Then Invalidate()
    End Sub

    Public Sub ResumeUpdating()
        If m_SuspendCount > 0 Then m_SuspendCount -= 1
        If m_SuspendCount = 0 Then Invalidate()
    End Sub

    ''' <summary>Closes the open drop-down or menu, if any.</summary>
    Public Sub HidePopUps()
        If m_OpenMenu IsNot Nothing Then m_OpenMenu.Close()
    End Sub

    Public Sub CloseToolTipPopUp()
        m_ToolTip.Hide(Me)
        m_ToolTip.SetToolTip(Me, Nothing)
        TooltipPopUpShowed = False
    End Sub

    ''' <summary>While inactive the ribbon ignores the mouse (used while a click is handled).</summary>
    Public Sub SetGlobalHookActive()
        m_HookActive = True
    End Sub

    Public Sub SetGlobalHookInActive()
        m_HookActive = False
        HidePopUps()
    End Sub

    ''' <summary>Takes the host's screen size in logical units, to place pop-ups in physical pixels.</summary>
    Public Sub FillLogicalToPhysicalMult(ByVal screenwidth As Single, ByVal screenheight As Single)
        Dim scr = Screen.PrimaryScreen.Bounds
        If screenwidth > 0 Then m_PhysicalPerLogicalX = CSng(scr.Width / screenwidth)
        If screenheight > 0 Then m_PhysicalPerLogicalY = CSng(scr.Height / screenheight)
    End Sub

    ' ---------------------------------------------------------------- keys

    ''' <summary>F1 asks for help on the item under the mouse (or the active tab); Alt+key picks a tab or the orb.</summary>
    Public Sub Ribbon_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        CTRLKeyIsDown = e.Control
        If e.KeyCode = Keys.F1 Then
            If m_HoverItem IsNot Nothing Then
                RaiseEvent HelpF1(m_HoverItem, m_HoverItem.Name, m_HoverItem.HelpContextID)
            ElseIf m_ActiveTab IsNot Nothing Then
                RaiseEvent HelpF1(m_ActiveTab, m_ActiveTab.Name, 0)
            Else
                RaiseEvent HelpF1(Me, Name, 0)
            End If
        ElseIf e.Alt AndAlso e.KeyCode >= Keys.A AndAlso e.KeyCode <= Keys.Z Then
            If AltKeyPressed(ChrW(e.KeyCode)) Then e.Handled = True
        ElseIf e.KeyCode = Keys.Escape Then
            AltKeyTipsAreOn = False
            AltKeyDisplayStage = AltKeyDisplayStages.None
            HidePopUps()
            Invalidate()
        End If
    End Sub

    ''' <summary>Releasing Alt alone shows (or hides) the key tips.</summary>
    Public Sub Ribbon_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs)
        CTRLKeyIsDown = e.Control
        If e.KeyCode = Keys.Menu Then
            AltKeyTipsAreOn = Not AltKeyTipsAreOn
            AltKeyDisplayStage = If(AltKeyTipsAreOn, AltKeyDisplayStages.TabKeys, AltKeyDisplayStages.None)
            Invalidate()
        End If
    End Sub

    ''' <summary>While key tips show, a letter picks the tab (or the orb) with that key.</summary>
    Public Sub Ribbon_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If AltKeyTipsAreOn Then
            AltPreviousChar = e.KeyChar
            If AltKeyPressed(e.KeyChar) Then e.Handled = True
            AltKeyTipsAreOn = False
            AltKeyDisplayStage = AltKeyDisplayStages.None
            Invalidate()
        End If
    End Sub

    Private Function AltKeyPressed(ByVal c As Char) As Boolean
        Dim key As String = c.ToString()
        If String.Equals(OrbitAltKey, key, StringComparison.OrdinalIgnoreCase) Then
            ShowOrbMenu()
            Return True
        End If
        For Each t As RibbonTab In m_Tabs
            If String.Equals(t.AltKey, key, StringComparison.OrdinalIgnoreCase) Then
                AltItem = t
                ActiveTab = t
                Return True
            End If
        Next
        Return False
    End Function

    ' ---------------------------------------------------------------- layout

    Private Function TextWidth(ByVal g As Graphics, ByVal s As String) As Integer
        If String.IsNullOrEmpty(s) Then Return 0
        Return CInt(Math.Ceiling(g.MeasureString(s, Font).Width))
    End Function

    ''' <summary>Large (image over text) unless its sizes say otherwise; when the panels do not fit,
    ''' only buttons whose MinSizeMode is Large stay large.</summary>
    Private Function IsLarge(ByVal item As RibbonItem) As Boolean
        If TypeOf item IsNot RibbonButton Then Return False
        If item.MaxSizeMode = RibbonElementSizeMode.Medium OrElse item.MaxSizeMode = RibbonElementSizeMode.Compact Then Return False
        If m_Squeezed Then Return item.MinSizeMode = RibbonElementSizeMode.Large
        Return item.MinSizeMode = RibbonElementSizeMode.None OrElse item.MinSizeMode = RibbonElementSizeMode.Large
    End Function

    Private Shared Function HasDropDown(ByVal item As RibbonItem) As Boolean
        Dim b = TryCast(item, RibbonButton)
        Return b IsNot Nothing AndAlso (b.Style <> RibbonButtonStyle.Normal OrElse b.DropDownItems.Count > 0)
    End Function

    ''' <summary>Width of an item placed in a row of a panel.</summary>
    Private Function RowItemWidth(ByVal g As Graphics, ByVal item As RibbonItem) As Integer
        If TypeOf item Is RibbonItemGroup Then
            Dim w As Integer = 0
            For Each c As RibbonItem In DirectCast(item, RibbonItemGroup).Items
                If c.Visible Then w += RowItemWidth(g, c)
            Next
            Return w + 2
        ElseIf TypeOf item Is RibbonComboBox Then
            Return TextWidth(g, item.Text) + DirectCast(item, RibbonComboBox).TextBoxWidth + 16
        End If
        Dim width As Integer = 20 + TextWidth(g, item.Text)
        If HasDropDown(item) Then width += 10
        Return Math.Max(width, RowHeight)
    End Function

    ''' <summary>Places the top row, the tabs and the active tab's panels, setting every Bounds.</summary>
    Private Sub LayoutRibbon(ByVal g As Graphics)
        m_Squeezed = False
        If LayoutRibbonOnce(g) > Width Then
            m_Squeezed = True
            LayoutRibbonOnce(g)
        End If
    End Sub

    ''' <summary>One layout pass; returns the right edge of the last panel.</summary>
    Private Function LayoutRibbonOnce(ByVal g As Graphics) As Integer
        m_OrbBounds = New Rectangle(2, 2, 56, TopRowHeight - 4)
        Dim x As Integer = m_OrbBounds.Right + 6
        For Each it As RibbonItem In m_QuickAccessToolbar.Items
            If it.Visible Then
                it.Bounds = New Rectangle(x, 2, RowHeight, RowHeight)
                x += RowHeight + 1
            Else
                it.Bounds = Rectangle.Empty
            End If
        Next
        m_QuickAccessDropDownBounds = New Rectangle(x + 2, 2, 14, RowHeight)
        m_QuickAccessToolbar.DropDownButton.Bounds = m_QuickAccessDropDownBounds
        m_HelpBounds = New Rectangle(Width - RowHeight - 4, 2, RowHeight, RowHeight)

        x = 4
        For Each t As RibbonTab In m_Tabs
            Dim w = TextWidth(g, t.Text) + 2 * TabSpacing + 4
            t.TabBounds = New Rectangle(x, TopRowHeight, w, TabRowHeight)
            x += w + 2
        Next

        If m_ActiveTab Is Nothing Then Return 0
        Dim top As Integer = TopRowHeight + TabRowHeight + 3
        Dim bottom As Integer = Height - PanelCaptionHeight - 3
        x = 4
        For Each p As RibbonPanel In m_ActiveTab.Panels
            Dim left As Integer = x + 4
            Dim colX As Integer = left, colW As Integer = 0, row As Integer = 0
            For Each it As RibbonItem In p.Items
                If Not it.Visible Then
                    it.Bounds = Rectangle.Empty
                    Continue For
                End If
                If IsLarge(it) OrElse TypeOf it Is RibbonSeparator Then
                    If row > 0 Then colX += colW + 3 : colW = 0 : row = 0
                    Dim w As Integer
                    If TypeOf it Is RibbonSeparator Then
                        w = 6
                    Else
                        w = Math.Max(40, Math.Min(TextWidth(g, it.Text) + 8, 90))
                    End If
                    it.Bounds = New Rectangle(colX, top, w, bottom - top)
                    colX += w + 3
                Else
                    Dim w = RowItemWidth(g, it)
                    it.Bounds = New Rectangle(colX, top + row * RowHeight, w, RowHeight)
                    colW = Math.Max(colW, w)
                    row += 1
                    If row = 3 Then colX += colW + 3 : colW = 0 : row = 0
                End If
                If TypeOf it Is RibbonItemGroup Then
                    Dim cx As Integer = it.Bounds.X + 1
                    For Each c As RibbonItem In DirectCast(it, RibbonItemGroup).Items
                        If c.Visible Then
                            Dim cw = RowItemWidth(g, c)
                            c.Bounds = New Rectangle(cx, it.Bounds.Y, cw, RowHeight)
                            cx += cw
                        Else
                            c.Bounds = Rectangle.Empty
                        End If
                    Next
                End If
            Next
            If row > 0 Then colX += colW + 3
            Dim panelW As Integer = Math.Max(colX - x + 2, TextWidth(g, p.Text) + 12 + If(p.ButtonMoreVisible, 14, 0))
            p.Bounds = New Rectangle(x, TopRowHeight + TabRowHeight, panelW, Height - TopRowHeight - TabRowHeight - 2)
            If p.ButtonMoreVisible Then
                p.ButtonMoreBounds = New Rectangle(p.Bounds.Right - 15, p.Bounds.Bottom - PanelCaptionHeight, 13, PanelCaptionHeight - 2)
            Else
                p.ButtonMoreBounds = Rectangle.Empty
            End If
            x += panelW + 3
        Next
        Return x
    End Function

    ' ---------------------------------------------------------------- painting

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g = e.Graphics
        Dim ct = If(m_Renderer IsNot Nothing, m_Renderer.ColorTable, New RibbonProfesionalRendererColorTable())
        g.Clear(ct.RibbonBackground)
        LayoutRibbon(g)

        ' Orb, quick-access buttons, their drop-down arrow and the help button.
        Using b As New SolidBrush(ct.TabActiveBack)
            g.FillRectangle(b, m_OrbBounds)
        End Using
        If OrbImage IsNot Nothing Then
            g.DrawImage(OrbImage, New Rectangle(m_OrbBounds.X + 2, m_OrbBounds.Y + 1, m_OrbBounds.Height - 2, m_OrbBounds.Height - 2))
        End If
        DrawText(g, "File", New Rectangle(m_OrbBounds.X + m_OrbBounds.Height, m_OrbBounds.Y, m_OrbBounds.Width - m_OrbBounds.Height, m_OrbBounds.Height), ct.TabActiveText, True)
        g.DrawRectangle(New Pen(ct.PanelDarkBorder), m_OrbBounds)
        For Each it As RibbonItem In m_QuickAccessToolbar.Items
            If it.Visible Then DrawSmallButton(g, ct, it, False, False)
        Next
        DrawArrow(g, m_QuickAccessDropDownBounds, ct.FormText)
        If HelpImage IsNot Nothing Then
            g.DrawImage(HelpImage, Rectangle.Inflate(m_HelpBounds, -2, -2))
        Else
            DrawText(g, "?", m_HelpBounds, ct.FormText, True)
        End If

        ' Tabs.
        For Each t As RibbonTab In m_Tabs
            If t Is m_ActiveTab AndAlso Not PanelsHidden Then
                Using b As New SolidBrush(ct.TabActiveBack)
                    g.FillRectangle(b, t.TabBounds)
                End Using
                g.DrawRectangle(New Pen(ct.PanelDarkBorder), t.TabBounds)
            End If
            DrawText(g, t.Text, t.TabBounds, If(t Is m_ActiveTab, ct.TabActiveText, ct.TabText), True)
            If AltKeyTipsAreOn AndAlso Not String.IsNullOrEmpty(t.AltKey) Then
                Dim tip As New Rectangle(t.TabBounds.X + t.TabBounds.Width \ 2 - 7, t.TabBounds.Bottom - 12, 14, 12)
                g.FillRectangle(Brushes.LightYellow, tip)
                DrawText(g, t.AltKey, tip, Color.Black, True)
            End If
        Next
        If PanelsHidden OrElse m_ActiveTab Is Nothing Then Return

        ' The active tab's panels and items.
        For Each p As RibbonPanel In m_ActiveTab.Panels
            Using b As New SolidBrush(ct.PanelBackground)
                g.FillRectangle(b, p.Bounds)
            End Using
            g.DrawRectangle(New Pen(ct.PanelDarkBorder), p.Bounds)
            Dim caption As New Rectangle(p.Bounds.X, p.Bounds.Bottom - PanelCaptionHeight, p.Bounds.Width - If(p.ButtonMoreVisible, 14, 0), PanelCaptionHeight)
            DrawText(g, p.Text, caption, If(p.Enabled, ct.PanelText, ct.DisabledText), True)
            If p.ButtonMoreVisible Then
                g.DrawRectangle(New Pen(ct.PanelDarkBorder), p.ButtonMoreBounds)
                DrawArrow(g, p.ButtonMoreBounds, ct.PanelText)
            End If
            For Each it As RibbonItem In p.Items
                If it.Visible Then DrawItem(g, ct, it, p.Enabled)
            Next
        Next
    End Sub

    Private Sub DrawItem(ByVal g As Graphics, ByVal ct As RibbonProfesionalRendererColorTable, ByVal it As RibbonItem, ByVal panelEnabled As Boolean)
        Dim enabled As Boolean = panelEnabled AndAlso it.Enabled
        Dim r = it.Bounds
        If TypeOf it Is RibbonSeparator Then
            g.DrawLine(New Pen(ct.PanelDarkBorder), r.X + 3, r.Y + 2, r.X + 3, r.Bottom - 2)
        ElseIf TypeOf it Is RibbonItemGroup Then
            For Each c As RibbonItem In DirectCast(it, RibbonItemGroup).Items
                If c.Visible Then DrawSmallButton(g, ct, c, Not enabled, True)
            Next
        ElseIf TypeOf it Is RibbonComboBox Then
            Dim cbo = DirectCast(it, RibbonComboBox)
            Dim lw = TextWidth(g, it.Text)
            DrawText(g, it.Text, New Rectangle(r.X, r.Y, lw + 2, r.Height), If(enabled, ct.PanelText, ct.DisabledText), False)
            Dim box As New Rectangle(r.X + lw + 2, r.Y + 2, cbo.TextBoxWidth + 12, r.Height - 4)
            g.FillRectangle(If(enabled, Brushes.White, SystemBrushes.Control), box)
            g.DrawRectangle(New Pen(ct.PanelDarkBorder), box)
            DrawText(g, cbo.TextBoxText, New Rectangle(box.X + 2, box.Y, box.Width - 14, box.Height), If(enabled, Color.Black, ct.DisabledText), False)
            DrawArrow(g, New Rectangle(box.Right - 12, box.Y, 12, box.Height), ct.PanelText)
        ElseIf IsLarge(it) Then
            If it.Checked Then
                Using b As New SolidBrush(ct.ButtonCheckedBack)
                    g.FillRectangle(b, r)
                End Using
            ElseIf it Is m_HoverItem AndAlso enabled Then
                Using b As New SolidBrush(ct.ButtonHoverBack)
                    g.FillRectangle(b, r)
                End Using
            End If
            DrawButtonFrame(g, ct, r)
            If it.Image IsNot Nothing Then DrawImage(g, it.Image, New Rectangle(r.X + (r.Width - 32) \ 2, r.Y + 2, 32, 32), enabled)
            Dim textR As New Rectangle(r.X, r.Y + 36, r.Width, r.Height - 36 - If(HasDropDown(it), 8, 0))
            DrawText(g, it.Text, textR, If(enabled, ct.PanelText, ct.DisabledText), True)
            If HasDropDown(it) Then DrawArrow(g, New Rectangle(r.X, r.Bottom - 9, r.Width, 8), ct.PanelText)
        Else
            DrawSmallButton(g, ct, it, Not enabled, True)
        End If
    End Sub

    Private Sub DrawSmallButton(ByVal g As Graphics, ByVal ct As RibbonProfesionalRendererColorTable, ByVal it As RibbonItem, ByVal forceDisabled As Boolean, ByVal withText As Boolean)
        Dim enabled As Boolean = it.Enabled AndAlso Not forceDisabled
        Dim r = it.Bounds
        If it.Checked Then
            Using b As New SolidBrush(ct.ButtonCheckedBack)
                g.FillRectangle(b, r)
            End Using
        ElseIf it Is m_HoverItem AndAlso enabled Then
            Using b As New SolidBrush(ct.ButtonHoverBack)
                g.FillRectangle(b, r)
            End Using
        End If
        DrawButtonFrame(g, ct, r)
        Dim img = If(it.SmallImage, it.Image)
        If img IsNot Nothing Then DrawImage(g, img, New Rectangle(r.X + 3, r.Y + 3, 16, 16), enabled)
        If withText AndAlso Not String.IsNullOrEmpty(it.Text) Then
            DrawText(g, it.Text, New Rectangle(r.X + 20, r.Y, r.Width - 20 - If(HasDropDown(it), 10, 0), r.Height), If(enabled, ct.PanelText, ct.DisabledText), False)
        End If
        If HasDropDown(it) Then DrawArrow(g, New Rectangle(r.Right - 10, r.Y, 10, r.Height), ct.PanelText)
    End Sub

    ''' <summary>A light outline, so that a button shows even when its image is blank.</summary>
    Private Shared Sub DrawButtonFrame(ByVal g As Graphics, ByVal ct As RibbonProfesionalRendererColorTable, ByVal r As Rectangle)
        Using p As New Pen(Color.FromArgb(90, ct.PanelDarkBorder))
            g.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1)
        End Using
    End Sub

    Private Shared Sub DrawImage(ByVal g As Graphics, ByVal img As Image, ByVal r As Rectangle, ByVal enabled As Boolean)
        If enabled Then
            g.DrawImage(img, r)
        Else
            ControlPaint.DrawImageDisabled(g, New Bitmap(img, r.Size), r.X, r.Y, Color.Transparent)
        End If
    End Sub

    Private Sub DrawText(ByVal g As Graphics, ByVal s As String, ByVal r As Rectangle, ByVal c As Color, ByVal centred As Boolean)
        If String.IsNullOrEmpty(s) OrElse r.Width <= 0 OrElse r.Height <= 0 Then Return
        Using sf As New StringFormat()
            sf.Alignment = If(centred, StringAlignment.Center, StringAlignment.Near)
            sf.LineAlignment = StringAlignment.Center
            sf.Trimming = StringTrimming.EllipsisCharacter
            Using b As New SolidBrush(c)
                g.DrawString(s, Font, b, r, sf)
            End Using
        End Using
    End Sub

    Private Shared Sub DrawArrow(ByVal g As Graphics, ByVal r As Rectangle, ByVal c As Color)
        Dim cx = r.X + r.Width \ 2, cy = r.Y + r.Height \ 2
        Using b As New SolidBrush(c)
            g.FillPolygon(b, New Point() {New Point(cx - 3, cy - 1), New Point(cx + 4, cy - 1), New Point(cx, cy + 3)})
        End Using
    End Sub

    ' ---------------------------------------------------------------- mouse

    ''' <summary>The item at a point: quick-access buttons, then the active tab's items (group members first).</summary>
    Private Function ItemAt(ByVal pt As Point) As RibbonItem
        For Each it As RibbonItem In m_QuickAccessToolbar.Items
            If it.Visible AndAlso it.Bounds.Contains(pt) Then Return it
        Next
        If PanelsHidden OrElse m_ActiveTab Is Nothing Then Return Nothing
        For Each p As RibbonPanel In m_ActiveTab.Panels
            If Not p.Bounds.Contains(pt) Then Continue For
            For Each it As RibbonItem In p.Items
                If Not it.Visible OrElse Not it.Bounds.Contains(pt) Then Continue For
                If TypeOf it Is RibbonItemGroup Then
                    For Each c As RibbonItem In DirectCast(it, RibbonItemGroup).Items
                        If c.Visible AndAlso c.Bounds.Contains(pt) Then Return c
                    Next
                    Return Nothing
                End If
                If TypeOf it Is RibbonSeparator Then Return Nothing
                Return it
            Next
        Next
        Return Nothing
    End Function

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        Dim it = ItemAt(e.Location)
        If it IsNot m_HoverItem Then
            m_HoverItem = it
            Invalidate()
            CloseToolTipPopUp()
            If it IsNot Nothing AndAlso m_HookActive AndAlso Not String.IsNullOrEmpty(it.ToolTip) Then
                m_ToolTip.ToolTipTitle = If(it.ToolTipTitle, "")
                If UseTimmer Then
                    m_ToolTip.SetToolTip(Me, it.ToolTip)
                Else
                    m_ToolTip.Show(it.ToolTip, Me, it.Bounds.X, it.Bounds.Bottom + 4, 5000)
                End If
                TooltipPopUpShowed = True
            End If
        End If
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        If m_HoverItem IsNot Nothing Then
            m_HoverItem = Nothing
            Invalidate()
        End If
        CloseToolTipPopUp()
    End Sub

    ''' <summary>After Click has been raised: tabs switch, the orb and the quick-access arrow open their menus,
    ''' buttons raise ButtonClicked and drop-downs and combo boxes open their lists.</summary>
    Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
        MyBase.OnMouseClick(e)
        If Not m_HookActive OrElse Not Enabled OrElse e.Button <> MouseButtons.Left Then Return
        Using g = CreateGraphics()
            LayoutRibbon(g)
        End Using
        If m_OrbBounds.Contains(e.Location) Then
            ShowOrbMenu()
            Return
        End If
        If m_QuickAccessDropDownBounds.Contains(e.Location) Then
            ShowDropDown(m_QuickAccessToolbar.DropDownButton, m_QuickAccessToolbar.DropDownButton.DropDownItems, New Point(m_QuickAccessDropDownBounds.X, m_QuickAccessDropDownBounds.Bottom))
            Return
        End If
        If m_HelpBounds.Contains(e.Location) Then
            RaiseEvent HelpF1(Me, "Help", 0)
            Return
        End If
        For Each t As RibbonTab In m_Tabs
            If t.TabBounds.Contains(e.Location) Then
                HidePopUps()
                SetPoppedOut(Not (m_PoppedOut AndAlso t Is m_ActiveTab))
                ActiveTab = t
                Return
            End If
        Next
        Dim it = ItemAt(e.Location)
        If it Is Nothing OrElse Not it.Enabled Then Return
        If it.OwnerPanel IsNot Nothing AndAlso Not it.OwnerPanel.Enabled Then Return
        If it.OwnerItem IsNot Nothing AndAlso Not it.OwnerItem.Enabled Then Return
        Dim below As New Point(it.Bounds.X, it.Bounds.Bottom)
        If TypeOf it Is RibbonComboBox Then
            ShowDropDown(it, DirectCast(it, RibbonComboBox).DropDownItems, below)
        ElseIf TypeOf it Is RibbonButton Then
            Dim b = DirectCast(it, RibbonButton)
            Dim onArrow As Boolean = If(IsLarge(b), e.Y >= b.Bounds.Bottom - 10, e.X >= b.Bounds.Right - 10)
            If b.Style = RibbonButtonStyle.DropDown OrElse (b.Style = RibbonButtonStyle.SplitDropDown AndAlso onArrow) Then
                ShowDropDown(b, b.DropDownItems, below)
            Else
                RaiseButtonClicked(b)
            End If
        End If
    End Sub

    Private Sub RaiseButtonClicked(ByVal item As RibbonItem)
        If item.OwnerTab IsNot Nothing Then SetPoppedOut(False)
        RaiseEvent ButtonClicked(item, New MouseEventArgs(MouseButtons.Left, 1, item.Bounds.X, item.Bounds.Y, 0))
        Invalidate()
    End Sub

    ' ---------------------------------------------------------------- pop-up menus

    ''' <summary>Raises OrbClicked (so the menu can be brought up to date) and opens the orb menu:
    ''' commands, then recent files, then the option buttons.</summary>
    Private Sub ShowOrbMenu()
        RaiseEvent OrbClicked(Me, EventArgs.Empty)
        Dim items As New List(Of RibbonItem)(m_OrbDropDown.MenuItems)
        If m_OrbDropDown.RecentItems.Count > 0 Then
            items.Add(New RibbonSeparator())
            items.AddRange(m_OrbDropDown.RecentItems)
        End If
        If m_OrbDropDown.OptionItems.Count > 0 Then
            items.Add(New RibbonSeparator())
            items.AddRange(m_OrbDropDown.OptionItems)
        End If
        ShowDropDown(m_OrbDropDown, items, New Point(m_OrbBounds.X, m_OrbBounds.Bottom))
    End Sub

    Private Sub ShowDropDown(ByVal owner As Object, ByVal items As IEnumerable(Of RibbonItem), ByVal at As Point)
        HidePopUps()
        If TypeOf owner Is RibbonItem Then RaiseEvent ButtonDropDownOpen(owner, EventArgs.Empty)
        Dim menu As New ContextMenuStrip()
        AddMenuItems(menu.Items, items)
        AddHandler menu.Closed, Sub(s, a)
                                    If m_OpenMenu Is menu Then m_OpenMenu = Nothing
                                    RaiseEvent DropDown_Closed(owner)
                                End Sub
        m_OpenMenu = menu
        Dim scr = PointToScreen(at)
        menu.Show(New Point(CInt(scr.X * m_PhysicalPerLogicalX), CInt(scr.Y * m_PhysicalPerLogicalY)))
    End Sub

    Private Sub AddMenuItems(ByVal target As ToolStripItemCollection, ByVal items As IEnumerable(Of RibbonItem))
        For Each it As RibbonItem In items
            If Not it.Visible Then Continue For
            If TypeOf it Is RibbonSeparator Then
                target.Add(New ToolStripSeparator())
                If Not String.IsNullOrEmpty(it.Text) Then target.Add(New ToolStripLabel(it.Text) With {.Font = New Font(Font, FontStyle.Bold)})
            ElseIf TypeOf it Is RibbonButtonList Then
                AddMenuItems(target, DirectCast(it, RibbonButtonList).Buttons)
            ElseIf TypeOf it Is RibbonItemGroup Then
                AddMenuItems(target, DirectCast(it, RibbonItemGroup).Items)
            Else
                Dim text As String = If(String.IsNullOrEmpty(it.Text), it.Name, it.Text)
                If TypeOf it Is RibbonDescriptionMenuItem AndAlso Not String.IsNullOrEmpty(it.Description) Then text &= vbCrLf & it.Description
                Dim mi As New ToolStripMenuItem(text, If(it.SmallImage, it.Image)) With {.Tag = it}
                mi.Enabled = it.Enabled
                mi.Checked = it.Checked
                mi.ToolTipText = it.ToolTip
                If Not String.IsNullOrEmpty(it.ShortCutKey) AndAlso it.ShortCutKey.Trim() <> "" Then mi.ShortcutKeyDisplayString = it.ShortCutKey
                Dim b = TryCast(it, RibbonButton)
                If b IsNot Nothing AndAlso b.DropDownItems.Count > 0 Then
                    AddMenuItems(mi.DropDownItems, b.DropDownItems)
                    If b.Style = RibbonButtonStyle.SplitDropDown Then AddHandler mi.Click, Sub(s, a) MenuItemClicked(it)
                Else
                    AddHandler mi.Click, Sub(s, a) MenuItemClicked(it)
                End If
                target.Add(mi)
            End If
        Next
    End Sub

    Private Sub MenuItemClicked(ByVal item As RibbonItem)
        HidePopUps()
        RaiseButtonClicked(item)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            HidePopUps()
            m_ToolTip.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
