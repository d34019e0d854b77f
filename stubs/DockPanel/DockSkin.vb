' Stands in for the dock panel library (namespace ZENLELIXForm): the skin and gradient classes
' that give the colours of the tab strips. The tab strips (VS2005DockPaneStrip) paint with them.
Imports System.Drawing
Imports System.Drawing.Drawing2D

Public Class DockPanelGradient
    Public Property StartColor As Color = SystemColors.Control
    Public Property EndColor As Color = SystemColors.Control
    Public Property LinearGradientMode As LinearGradientMode = LinearGradientMode.Horizontal

    ' Fills a rectangle with this gradient.
    Friend Sub Fill(ByVal g As Graphics, ByVal r As Rectangle)
        If r.Width <= 0 OrElse r.Height <= 0 Then Return
        Using b As New LinearGradientBrush(r, StartColor, EndColor, LinearGradientMode)
            g.FillRectangle(b, r)
        End Using
    End Sub
End Class

Public Class TabGradient
    Inherits DockPanelGradient
    Public Property TextColor As Color = SystemColors.ControlText
    ' The colour of the glyphs drawn on the tab (the close cross).
    Public Property ImageForeColor As Color = SystemColors.ControlDark
End Class

Public Class DockPaneStripGradient
    Public Property DockStripGradient As New DockPanelGradient()
    Public Property ActiveTabGradient As New TabGradient()
    Public Property InactiveTabGradient As New TabGradient()
End Class

Public Class DockPaneStripToolWindowGradient
    Inherits DockPaneStripGradient
    Public Property ActiveCaptionGradient As New TabGradient()
    Public Property InactiveCaptionGradient As New TabGradient()
End Class

Public Class DockPaneStripSkin
    Public Property DocumentGradient As New DockPaneStripGradient()
    Public Property ToolWindowGradient As New DockPaneStripToolWindowGradient()
End Class

Public Class AutoHideStripSkin
    Public Property DockStripGradient As New DockPanelGradient()
    Public Property TabGradient As New TabGradient()
End Class

Public Class DockPanelSkin
    Public Property AutoHideStripSkin As New AutoHideStripSkin()
    Public Property DockPaneStripSkin As New DockPaneStripSkin()
End Class
