' Stands in for the dock panel library (namespace ZENLELIXForm): its enumerations, event
' arguments and the interfaces the program names.

' Where a content or a pane sits. Floater is the library's name for a floating window.
Public Enum DockState
    Unknown = 0
    Float = 1
    DockTopAutoHide = 2
    DockLeftAutoHide = 3
    DockBottomAutoHide = 4
    DockRightAutoHide = 5
    Document = 6
    DockTop = 7
    DockLeft = 8
    DockBottom = 9
    DockRight = 10
    Hidden = 11
    Floater = Float
End Enum

' Which side of a pane another pane is docked to.
Public Enum DockAlignment
    Left
    Right
    Top
    Bottom
End Enum

Public Enum DocumentStyle
    DockingMdi
    DockingWindow
    DockingSdi
    SystemMdi
End Enum

Public Enum DocumentTabStripLocation
    Top
    Bottom
End Enum

' A window the dock panel can host (DockContent implements it).
Public Interface IDockContent
    ReadOnly Property DockHandler() As DockContent
End Interface

' A container that lays out panes next to each other (the document area of a DockPanel).
Public Interface INestedPanesContainer
    ReadOnly Property DockPanel() As DockPanel
End Interface

Public Class DockContentEventArgs
    Inherits EventArgs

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
