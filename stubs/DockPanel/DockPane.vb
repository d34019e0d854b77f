' Stands in for the dock panel library (namespace ZENLELIXForm): DockPane, a group of contents
' shown as tabs (one visible at a time), with its tab strip (DockPaneStripBase /
' VS2005DockPaneStrip) and the factory that makes panes.
Imports System.Collections.ObjectModel
Imports System.Drawing
Imports System.Windows.Forms

Public Class DockPane
    Inherits Control

    Private ReadOnly m_DockPanel As DockPanel
    Private ReadOnly m_Contents As New List(Of IDockContent)
    Private ReadOnly m_ContentsView As ReadOnlyCollection(Of IDockContent)
    Private ReadOnly m_Strip As VS2005DockPaneStrip
    Private ReadOnly m_ContentArea As Panel
    Private m_ActiveContent As IDockContent
    Private m_DockState As DockState

    Friend Sub New(ByVal dockPanel As DockPanel, ByVal dockState As DockState)
        m_DockPanel = dockPanel
        m_DockState = dockState
        m_ContentsView = New ReadOnlyCollection(Of IDockContent)(m_Contents)
        m_ContentArea = New Panel() With {.Dock = DockStyle.Fill}
        m_Strip = New VS2005DockPaneStrip(Me) With {.Dock = DockStyle.Top}
        Controls.Add(m_ContentArea)
        Controls.Add(m_Strip)
    End Sub

    Public ReadOnly Property DockPanel() As DockPanel
        Get
            Return m_DockPanel
        End Get
    End Property

    Public ReadOnly Property Contents() As ReadOnlyCollection(Of IDockContent)
        Get
            Return m_ContentsView
        End Get
    End Property

    Public ReadOnly Property TabStripControl() As DockPaneStripBase
        Get
            Return m_Strip
        End Get
    End Property

    Public ReadOnly Property NestedPanesContainer() As INestedPanesContainer
        Get
            Return m_DockPanel
        End Get
    End Property

    Public Property DockState() As DockState
        Get
            Return m_DockState
        End Get
        Set(ByVal value As DockState)
            m_DockState = value
            m_DockPanel.PerformLayout()
        End Set
    End Property

    ' True when this is the dock panel's active pane.
    Public ReadOnly Property IsActivated() As Boolean
        Get
            Return m_DockPanel.ActivePane Is Me
        End Get
    End Property

    ' The content whose tab is in front.
    Public Property ActiveContent() As IDockContent
        Get
            Return m_ActiveContent
        End Get
        Set(ByVal value As IDockContent)
            m_ActiveContent = value
            For Each c As IDockContent In m_Contents
                c.DockHandler.Visible = (c Is value)
            Next
            If value IsNot Nothing Then value.DockHandler.BringToFront()
            m_Strip.Invalidate()
            m_DockPanel.RefreshActiveDocument()
        End Set
    End Property

    ' Makes this the dock panel's active pane.
    Public Sub Activate()
        m_DockPanel.SetActivePane(Me)
    End Sub

    ' Puts the pane into the dock panel's layout beside previousPane, taking proportion of
    ' previousPane's room on the side alignment names.
    Public Sub DockTo(ByVal container As INestedPanesContainer, ByVal previousPane As DockPane, ByVal alignment As DockAlignment, ByVal proportion As Double)
        container.DockPanel.DockPaneBeside(Me, previousPane, alignment, proportion)
    End Sub

    ' Adds a content as a tab before beforeContent (at the end when Nothing); a content shown in
    ' another pane of the panel moves here.
    Friend Sub AddContent(ByVal content As IDockContent, ByVal beforeContent As IDockContent)
        Dim f As DockContent = content.DockHandler
        If f.Pane IsNot Nothing AndAlso f.Pane IsNot Me Then f.Pane.RemoveContent(content)
        If f.Pane Is Me Then m_Contents.Remove(content)
        Dim i As Integer = If(beforeContent Is Nothing, -1, m_Contents.IndexOf(beforeContent))
        If i < 0 Then m_Contents.Add(content) Else m_Contents.Insert(i, content)
        If f.Pane IsNot Me Then
            f.SetPane(Me)
            f.TopLevel = False
            f.FormBorderStyle = FormBorderStyle.None
            f.Dock = DockStyle.Fill
            m_ContentArea.Controls.Add(f)
        End If
        m_DockPanel.RegisterContent(content)
        ActiveContent = content
    End Sub

    ' Takes a content out of the pane; an empty pane leaves the dock panel.
    Friend Sub RemoveContent(ByVal content As IDockContent)
        Dim i As Integer = m_Contents.IndexOf(content)
        If i < 0 Then Return
        m_Contents.RemoveAt(i)
        Dim f As DockContent = content.DockHandler
        f.SetPane(Nothing)
        m_ContentArea.Controls.Remove(f)
        If m_Contents.Count = 0 Then
            m_ActiveContent = Nothing
            m_DockPanel.RemovePane(Me)
        ElseIf m_ActiveContent Is content Then
            ActiveContent = m_Contents(Math.Min(i, m_Contents.Count - 1))
        Else
            m_Strip.Invalidate()
        End If
    End Sub

End Class

' The tab strip of a pane: one tab per content.
Public MustInherit Class DockPaneStripBase
    Inherits Control

    Private ReadOnly m_Pane As DockPane

    Protected Sub New(ByVal pane As DockPane)
        m_Pane = pane
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
    End Sub

    Protected ReadOnly Property DockPane() As DockPane
        Get
            Return m_Pane
        End Get
    End Property

    Public ReadOnly Property TabsCount() As Integer
        Get
            Return m_Pane.Contents.Count
        End Get
    End Property

    Public Function GetTab(ByVal index As Integer) As Tab
        Return New Tab(m_Pane.Contents(index))
    End Function

    ' One tab of the strip.
    Public Class Tab
        Private ReadOnly m_Content As IDockContent

        Public Sub New(ByVal content As IDockContent)
            m_Content = content
        End Sub

        Public ReadOnly Property Content() As IDockContent
            Get
                Return m_Content
            End Get
        End Property
    End Class
End Class

' The document tab strip: paints the tabs with the dock panel's skin, brings a clicked tab to the
' front and closes the front content from its close button.
Public Class VS2005DockPaneStrip
    Inherits DockPaneStripBase

    Private m_ButtonForeColor As Color = SystemColors.ControlText
    Private Const TabPad As Integer = 8
    Private Const ButtonSize As Integer = 14

    Public Sub New(ByVal pane As DockPane)
        MyBase.New(pane)
        Height = 22
    End Sub

    ' The colour of the strip's buttons.
    Public Sub SetButtonForeColor(ByVal color As Color)
        m_ButtonForeColor = color
        Invalidate()
    End Sub

    Private Function Gradients() As DockPaneStripGradient
        Return DockPane.DockPanel.Skin.DockPaneStripSkin.DocumentGradient
    End Function

    Private Function TabBounds() As List(Of Rectangle)
        Dim list As New List(Of Rectangle)
        Dim x As Integer = 2
        Dim font As Font = DockPane.DockPanel.Font
        For Each c As IDockContent In DockPane.Contents
            Dim w As Integer = TextRenderer.MeasureText(c.DockHandler.Text, font).Width + 2 * TabPad
            If DockPane.DockPanel.ShowDocumentIcon AndAlso c.DockHandler.Icon IsNot Nothing Then w += 18
            list.Add(New Rectangle(x, 2, w, Height - 2))
            x += w + 1
        Next
        Return list
    End Function

    Private Function CloseButtonBounds() As Rectangle
        Return New Rectangle(Width - ButtonSize - 4, (Height - ButtonSize) \ 2, ButtonSize, ButtonSize)
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim gr As DockPaneStripGradient = Gradients()
        gr.DockStripGradient.Fill(e.Graphics, ClientRectangle)
        Dim tabs As List(Of Rectangle) = TabBounds()
        For i As Integer = 0 To tabs.Count - 1
            Dim c As IDockContent = DockPane.Contents(i)
            Dim tg As TabGradient = If(c Is DockPane.ActiveContent, gr.ActiveTabGradient, gr.InactiveTabGradient)
            Dim r As Rectangle = tabs(i)
            tg.Fill(e.Graphics, r)
            Dim textRect As Rectangle = r
            If DockPane.DockPanel.ShowDocumentIcon AndAlso c.DockHandler.Icon IsNot Nothing Then
                e.Graphics.DrawIcon(c.DockHandler.Icon, New Rectangle(r.X + 4, r.Y + (r.Height - 16) \ 2, 16, 16))
                textRect = New Rectangle(r.X + 18, r.Y, r.Width - 18, r.Height)
            End If
            ' The front tab of the active pane is written in bold.
            Dim bold As Boolean = c Is DockPane.ActiveContent AndAlso DockPane.IsActivated
            Using f As New Font(DockPane.DockPanel.Font, If(bold, FontStyle.Bold, FontStyle.Regular))
                TextRenderer.DrawText(e.Graphics, c.DockHandler.Text, f, textRect, tg.TextColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            End Using
            Using p As New Pen(tg.ImageForeColor)
                e.Graphics.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height)
            End Using
        Next
        Dim b As Rectangle = CloseButtonBounds()
        Using p As New Pen(m_ButtonForeColor, 2)
            e.Graphics.DrawLine(p, b.Left + 3, b.Top + 3, b.Right - 3, b.Bottom - 3)
            e.Graphics.DrawLine(p, b.Left + 3, b.Bottom - 3, b.Right - 3, b.Top + 3)
        End Using
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button <> MouseButtons.Left Then Return
        If CloseButtonBounds().Contains(e.Location) Then
            If DockPane.ActiveContent IsNot Nothing Then DockPane.ActiveContent.DockHandler.Close()
            Return
        End If
        Dim tabs As List(Of Rectangle) = TabBounds()
        For i As Integer = 0 To tabs.Count - 1
            If tabs(i).Contains(e.Location) Then
                DockPane.ActiveContent = DockPane.Contents(i)
                Exit For
            End If
        Next
        DockPane.Activate()
    End Sub

End Class

' Makes the panes of a dock panel.
Public Class DockPaneFactory
    Private ReadOnly m_DockPanel As DockPanel

    Friend Sub New(ByVal dockPanel As DockPanel)
        m_DockPanel = dockPanel
    End Sub

    ' A new pane holding content (moved from its present pane); when show is True the pane is put
    ' into the panel's layout at once.
    Public Overridable Function CreateDockPane(ByVal content As IDockContent, ByVal visibleState As DockState, ByVal show As Boolean) As DockPane
        Dim pane As New DockPane(m_DockPanel, visibleState)
        m_DockPanel.AddPane(pane, show)
        pane.AddContent(content, Nothing)
        Return pane
    End Function
End Class
