' Stands in for the dock panel library (namespace ZENLELIXForm): DockContent, the form that a
' DockPanel hosts as a document tab (the program's model windows derive from it).
Imports System.Windows.Forms

Public Class DockContent
    Inherits Form
    Implements IDockContent

    Private m_Pane As DockPane

    Public ReadOnly Property DockHandler() As DockContent Implements IDockContent.DockHandler
        Get
            Return Me
        End Get
    End Property

    ' The pane that shows this content (Nothing until shown in a DockPanel).
    Public ReadOnly Property Pane() As DockPane
        Get
            Return m_Pane
        End Get
    End Property

    Public ReadOnly Property PanelPane() As DockPane
        Get
            Return m_Pane
        End Get
    End Property

    Public Property DockState() As DockState
        Get
            If m_Pane Is Nothing Then Return DockState.Unknown
            Return m_Pane.DockState
        End Get
        Set(ByVal value As DockState)
            If m_Pane IsNot Nothing Then m_Pane.DockState = value
        End Set
    End Property

    Friend Sub SetPane(ByVal pane As DockPane)
        m_Pane = pane
    End Sub

    ' Shows the content as a document of the dock panel, in its active document pane.
    Public Overloads Sub Show(ByVal dockPanel As DockPanel)
        Show(dockPanel, DockState.Document)
    End Sub

    Public Overloads Sub Show(ByVal dockPanel As DockPanel, ByVal dockState As DockState)
        dockPanel.ShowContent(Me, dockState)
    End Sub

    ' Shows the content in the given pane, before beforeContent (at the end when Nothing).
    Public Overloads Sub Show(ByVal pane As DockPane, ByVal beforeContent As IDockContent)
        pane.AddContent(Me, beforeContent)
        pane.ActiveContent = Me
        pane.Activate()
    End Sub

    ' In a pane the content is seen only while it is the pane's active tab.
    Public Overloads Sub Show()
        If m_Pane Is Nothing Then
            MyBase.Show()
        ElseIf m_Pane.ActiveContent Is Me Then
            Visible = True
        End If
    End Sub

    ' Brings the content's tab to the front and makes its pane the active one.
    Public Shadows Sub Activate()
        If m_Pane Is Nothing Then
            MyBase.Activate()
        Else
            m_Pane.ActiveContent = Me
            m_Pane.Activate()
        End If
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        MyBase.OnTextChanged(e)
        If m_Pane IsNot Nothing Then m_Pane.TabStripControl.Invalidate()
    End Sub

    ' A closed content leaves its pane and the dock panel.
    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        MyBase.OnFormClosed(e)
        If m_Pane IsNot Nothing Then m_Pane.DockPanel.RemoveContent(Me)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso m_Pane IsNot Nothing Then m_Pane.DockPanel.RemoveContent(Me)
        MyBase.Dispose(disposing)
    End Sub

End Class
