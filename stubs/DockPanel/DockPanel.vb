' Stands in for the dock panel library (namespace ZENLELIXForm): DockPanel, the control that fills
' the main form and hosts the model windows as tabbed documents in panes laid side by side. It
' keeps the contents and panes, the active pane and document, raises ContentAdded and
' ActiveDocumentChanged, and activates a pane when it is clicked (the "hook": a message filter).
Imports System.Collections.ObjectModel
Imports System.Drawing
Imports System.Windows.Forms

Public Class DockPanel
    Inherits Panel
    Implements INestedPanesContainer

    Private ReadOnly m_Contents As New List(Of IDockContent)
    Private ReadOnly m_Panes As New List(Of DockPane)
    Private ReadOnly m_ContentsView As ReadOnlyCollection(Of IDockContent)
    Private ReadOnly m_PanesView As ReadOnlyCollection(Of DockPane)
    Private ReadOnly m_Factory As DockPaneFactory
    Private ReadOnly m_Hook As ActivationHook
    Private m_Root As LayoutNode
    Private m_ActivePane As DockPane
    Private m_ActiveDocument As IDockContent
    Private Const SplitterWidth As Integer = 4

    Public Event ActiveDocumentChanged As EventHandler
    Public Event ContentAdded As EventHandler(Of DockContentEventArgs)

    Public Sub New()
        m_ContentsView = New ReadOnlyCollection(Of IDockContent)(m_Contents)
        m_PanesView = New ReadOnlyCollection(Of DockPane)(m_Panes)
        m_Factory = New DockPaneFactory(Me)
        m_Hook = New ActivationHook(Me)
        InstallHook()
    End Sub

    Public Property Skin As New DockPanelSkin()
    Public Property ShowDocumentIcon As Boolean
    Public Property DocumentStyle As DocumentStyle = DocumentStyle.DockingWindow
    Public Property DocumentTabStripLocation As DocumentTabStripLocation = DocumentTabStripLocation.Top
    Public Property DockBottomPortion As Double = 0.25
    Public Property DockLeftPortion As Double = 0.25
    Public Property DockRightPortion As Double = 0.25
    Public Property DockTopPortion As Double = 0.25
    Public Property RightToLeftLayout As Boolean
    ' No content is ever auto-hidden here.
    Public Property ActiveAutoHideContent As IDockContent
    Private m_ProgramName As String

    ' The colour of the empty document area.
    Public Property DockBackColor() As Color
        Get
            Return BackColor
        End Get
        Set(ByVal value As Color)
            BackColor = value
        End Set
    End Property

    Public ReadOnly Property Contents() As ReadOnlyCollection(Of IDockContent)
        Get
            Return m_ContentsView
        End Get
    End Property

    Public ReadOnly Property Panes() As ReadOnlyCollection(Of DockPane)
        Get
            Return m_PanesView
        End Get
    End Property

    Public ReadOnly Property DockPaneFactory() As DockPaneFactory
        Get
            Return m_Factory
        End Get
    End Property

    Friend ReadOnly Property ActivePane() As DockPane
        Get
            Return m_ActivePane
        End Get
    End Property

    ' The front content of the active pane.
    Public ReadOnly Property ActiveDocument() As IDockContent
        Get
            Return m_ActiveDocument
        End Get
    End Property

    Private ReadOnly Property INestedPanesContainer_DockPanel() As DockPanel Implements INestedPanesContainer.DockPanel
        Get
            Return Me
        End Get
    End Property

    ' Which sides may auto-hide their windows (left, right, top, bottom). No window auto-hides in
    ' this panel, so the flags are only kept.
    Private m_AutoHide As Boolean() = {True, True, True, True}

    Public Sub SetAutoHide(ByVal left As Boolean, ByVal right As Boolean, ByVal top As Boolean, ByVal bottom As Boolean)
        m_AutoHide = New Boolean() {left, right, top, bottom}
    End Sub

    ' The name of the program the panel works for.
    Public Sub SetProgramName(ByVal name As String)
        m_ProgramName = name
    End Sub

    ' Starts watching mouse clicks so that a click in a pane activates it.
    Public Sub InstallHook()
        m_Hook.Install()
    End Sub

    Public Sub UnInstallHook()
        m_Hook.Uninstall()
    End Sub

    ' While True, clicks are let through without activating panes.
    Public Sub SetStopProcessingCoreHookproc(ByVal stopProcessing As Boolean)
        m_Hook.Stopped = stopProcessing
    End Sub

    ' Shows a content: in the active document pane, else the first document pane, else a new pane.
    Friend Sub ShowContent(ByVal content As DockContent, ByVal dockState As DockState)
        If content.Pane IsNot Nothing AndAlso content.Pane.DockPanel Is Me Then
            content.Activate()
            Return
        End If
        Dim pane As DockPane = m_ActivePane
        If pane Is Nothing OrElse pane.DockState <> dockState Then pane = m_Panes.Find(Function(p) p.DockState = dockState)
        If pane Is Nothing Then
            pane = m_Factory.CreateDockPane(content, dockState, True)
        Else
            pane.AddContent(content, Nothing)
        End If
        pane.Activate()
    End Sub

    Friend Sub RegisterContent(ByVal content As IDockContent)
        If m_Contents.Contains(content) Then Return
        m_Contents.Add(content)
        RaiseEvent ContentAdded(Me, New DockContentEventArgs(content))
    End Sub

    Friend Sub RemoveContent(ByVal content As DockContent)
        If content.Pane IsNot Nothing Then content.Pane.RemoveContent(content)
        If m_Contents.Remove(content) Then RefreshActiveDocument()
    End Sub

    Friend Sub AddPane(ByVal pane As DockPane, ByVal show As Boolean)
        m_Panes.Add(pane)
        Controls.Add(pane)
        If show Then
            If m_Root Is Nothing Then
                m_Root = New LayoutNode(pane)
            Else
                m_Root = New LayoutNode(m_Root, New LayoutNode(pane), True, 1.0 / (CountLeaves(m_Root) + 1))
            End If
        End If
        PerformLayout()
    End Sub

    ' An empty pane leaves the panel and is disposed.
    Friend Sub RemovePane(ByVal pane As DockPane)
        m_Panes.Remove(pane)
        Controls.Remove(pane)
        m_Root = RemoveLeaf(m_Root, pane)
        If m_ActivePane Is pane Then m_ActivePane = If(m_Panes.Count > 0, m_Panes(0), Nothing)
        pane.Dispose()
        PerformLayout()
        Invalidate()
        RefreshActiveDocument()
    End Sub

    ' Places pane beside previousPane, taking proportion of previousPane's room on that side.
    Friend Sub DockPaneBeside(ByVal pane As DockPane, ByVal previousPane As DockPane, ByVal alignment As DockAlignment, ByVal proportion As Double)
        If pane Is previousPane Then Return
        m_Root = RemoveLeaf(m_Root, pane)
        Dim sideBySide As Boolean = (alignment = DockAlignment.Left OrElse alignment = DockAlignment.Right)
        Dim after As Boolean = (alignment = DockAlignment.Right OrElse alignment = DockAlignment.Bottom)
        Dim target As LayoutNode = FindLeaf(m_Root, previousPane)
        If target Is Nothing Then
            m_Root = If(m_Root Is Nothing, New LayoutNode(pane), New LayoutNode(m_Root, New LayoutNode(pane), sideBySide, proportion))
        Else
            Dim old As New LayoutNode(previousPane)
            Dim added As New LayoutNode(pane)
            If after Then target.MakeSplit(old, added, sideBySide, proportion) Else target.MakeSplit(added, old, sideBySide, 1 - proportion)
        End If
        PerformLayout()
    End Sub

    Friend Sub SetActivePane(ByVal pane As DockPane)
        If m_ActivePane IsNot pane Then
            Dim old As DockPane = m_ActivePane
            m_ActivePane = pane
            If old IsNot Nothing Then old.TabStripControl.Invalidate()
            If pane IsNot Nothing Then pane.TabStripControl.Invalidate()
        End If
        RefreshActiveDocument()
    End Sub

    ' Raises ActiveDocumentChanged when the active pane's front content has changed.
    Friend Sub RefreshActiveDocument()
        Dim doc As IDockContent = Nothing
        If m_ActivePane IsNot Nothing AndAlso m_Panes.Contains(m_ActivePane) Then doc = m_ActivePane.ActiveContent
        If doc IsNot m_ActiveDocument Then
            m_ActiveDocument = doc
            RaiseEvent ActiveDocumentChanged(Me, EventArgs.Empty)
        End If
    End Sub

    ' Documents live in the panel, not in the form's MDI client: the form's MdiClient (made when
    ' the form becomes an MDI container) is kept hidden unless the style is SystemMdi.
    Private m_Parent As Control

    Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
        MyBase.OnParentChanged(e)
        If m_Parent IsNot Nothing Then RemoveHandler m_Parent.ControlAdded, AddressOf Parent_ControlAdded
        m_Parent = Parent
        If m_Parent Is Nothing Then Return
        AddHandler m_Parent.ControlAdded, AddressOf Parent_ControlAdded
        For Each c As Control In m_Parent.Controls
            HideMdiClient(c)
        Next
    End Sub

    Private Sub Parent_ControlAdded(ByVal sender As Object, ByVal e As ControlEventArgs)
        HideMdiClient(e.Control)
    End Sub

    Private Sub HideMdiClient(ByVal c As Control)
        If TypeOf c Is MdiClient AndAlso DocumentStyle <> DocumentStyle.SystemMdi Then c.Visible = False
    End Sub

    Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
        MyBase.OnLayout(levent)
        For Each p As DockPane In m_Panes
            p.Visible = (FindLeaf(m_Root, p) IsNot Nothing)
        Next
        If m_Root IsNot Nothing Then LayoutNodes(m_Root, DisplayRectangle)
    End Sub

    Private Shared Sub LayoutNodes(ByVal node As LayoutNode, ByVal r As Rectangle)
        If node.Pane IsNot Nothing Then
            node.Pane.Bounds = r
            Return
        End If
        If node.SideBySide Then
            Dim w2 As Integer = CInt((r.Width - SplitterWidth) * node.SecondShare)
            Dim w1 As Integer = Math.Max(0, r.Width - SplitterWidth - w2)
            LayoutNodes(node.First, New Rectangle(r.X, r.Y, w1, r.Height))
            LayoutNodes(node.Second, New Rectangle(r.X + w1 + SplitterWidth, r.Y, Math.Max(0, w2), r.Height))
        Else
            Dim h2 As Integer = CInt((r.Height - SplitterWidth) * node.SecondShare)
            Dim h1 As Integer = Math.Max(0, r.Height - SplitterWidth - h2)
            LayoutNodes(node.First, New Rectangle(r.X, r.Y, r.Width, h1))
            LayoutNodes(node.Second, New Rectangle(r.X, r.Y + h1 + SplitterWidth, r.Width, Math.Max(0, h2)))
        End If
    End Sub

    Private Shared Function CountLeaves(ByVal node As LayoutNode) As Integer
        If node Is Nothing Then Return 0
        If node.Pane IsNot Nothing Then Return 1
        Return CountLeaves(node.First) + CountLeaves(node.Second)
    End Function

    Private Shared Function FindLeaf(ByVal node As LayoutNode, ByVal pane As DockPane) As LayoutNode
        If node Is Nothing Then Return Nothing
        If node.Pane IsNot Nothing Then Return If(node.Pane Is pane, node, Nothing)
        Dim found As LayoutNode = FindLeaf(node.First, pane)
        If found Is Nothing Then found = FindLeaf(node.Second, pane)
        Return found
    End Function

    ' The layout without pane's leaf: a split that loses one side becomes its other side.
    Private Shared Function RemoveLeaf(ByVal node As LayoutNode, ByVal pane As DockPane) As LayoutNode
        If node Is Nothing Then Return Nothing
        If node.Pane IsNot Nothing Then Return If(node.Pane Is pane, Nothing, node)
        Dim a As LayoutNode = RemoveLeaf(node.First, pane)
        Dim b As LayoutNode = RemoveLeaf(node.Second, pane)
        If a Is Nothing Then Return b
        If b Is Nothing Then Return a
        node.First = a
        node.Second = b
        Return node
    End Function

    ' A leaf holding one pane, or a split of two parts side by side (or one above the other),
    ' the second taking SecondShare of the room.
    Private NotInheritable Class LayoutNode
        Public Pane As DockPane
        Public First As LayoutNode
        Public Second As LayoutNode
        Public SideBySide As Boolean
        Public SecondShare As Double

        Public Sub New(ByVal pane As DockPane)
            Me.Pane = pane
        End Sub

        Public Sub New(ByVal first As LayoutNode, ByVal second As LayoutNode, ByVal sideBySide As Boolean, ByVal secondShare As Double)
            MakeSplit(first, second, sideBySide, secondShare)
        End Sub

        Public Sub MakeSplit(ByVal first As LayoutNode, ByVal second As LayoutNode, ByVal sideBySide As Boolean, ByVal secondShare As Double)
            Pane = Nothing
            Me.First = first
            Me.Second = second
            Me.SideBySide = sideBySide
            Me.SecondShare = Math.Min(1, Math.Max(0, secondShare))
        End Sub
    End Class

    ' Watches the application's mouse-button messages: a press on a control inside one of this
    ' panel's panes activates that pane.
    Private NotInheritable Class ActivationHook
        Implements IMessageFilter

        Private ReadOnly m_Panel As DockPanel
        Private m_Installed As Boolean
        Public Stopped As Boolean

        Public Sub New(ByVal panel As DockPanel)
            m_Panel = panel
        End Sub

        Public Sub Install()
            If m_Installed Then Return
            Application.AddMessageFilter(Me)
            m_Installed = True
        End Sub

        Public Sub Uninstall()
            If Not m_Installed Then Return
            Application.RemoveMessageFilter(Me)
            m_Installed = False
        End Sub

        Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            Const WM_LBUTTONDOWN As Integer = &H201, WM_RBUTTONDOWN As Integer = &H204, WM_MBUTTONDOWN As Integer = &H207
            If Stopped OrElse m_Panel.IsDisposed Then Return False
            If m.Msg <> WM_LBUTTONDOWN AndAlso m.Msg <> WM_RBUTTONDOWN AndAlso m.Msg <> WM_MBUTTONDOWN Then Return False
            Dim c As Control = Control.FromChildHandle(m.HWnd)
            While c IsNot Nothing
                Dim pane As DockPane = TryCast(c, DockPane)
                If pane IsNot Nothing AndAlso pane.DockPanel Is m_Panel Then
                    If Not pane.IsActivated Then pane.Activate()
                    Exit While
                End If
                c = c.Parent
            End While
            Return False
        End Function
    End Class

End Class
