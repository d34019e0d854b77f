' Keeps an ordered list of curve data; AddCurve appends a curve and returns its zero-based index
' (0 for the first), and Dispose empties the list.
Imports ZENLELIXForm

Imports DorveVo.frmDraftingPlane
Imports DorveVo.frmCurve
Imports DorveVo.frmBridge
Imports DorveVo.frmGirderData

Public Class DraftingCurves
    Private m_curves As New List(Of xCurveData)
    Public Property Curves() As List(Of xCurveData)
        Get
            Return m_curves
        End Get
        Set(ByVal value As List(Of xCurveData))
            m_curves = value
        End Set
    End Property
    Public Function AddCurve(ByVal InCurve As xCurveData) As Integer
        m_curves.Add(InCurve)
        Return m_curves.Count - 1
    End Function
    Public Sub Dispose()
        Finalize()
        m_curves.Clear()
    End Sub
End Class
