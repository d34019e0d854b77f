Imports System.Drawing.Drawing2D

Partial Public Class cGdiPlus

    ''' <summary>
    ''' Fills and outlines on window pw the closed path made of the edge records 1..count: flag 0 a
    ''' straight edge from (trilX, trilY) to (trihX, trihY); flag 2 the arc points sqx/sqy from index
    ''' trilX to trilY; flag 1 an arc in the square at (trilX, trilY) of size trihX x trihY from
    ''' angle over swpangle degrees. The fill uses alpha fA and fR, fG, fB; the edge eA and eR, eG,
    ''' eB. The per-edge colour arrays and the centre xp, yp are not needed by the path.
    ''' </summary>
    Public Shared Sub PlusFillPolyAdv3(ByVal pw As Integer, ByVal eA As Integer, ByVal eR As Integer, ByVal eG As Integer, ByVal eB As Integer, _
                                       ByVal fA As Integer, ByVal fR As Integer, ByVal fG As Integer, ByVal fB As Integer, _
                                       ByVal trans() As Integer, ByVal transLine() As Integer, ByVal transFill() As Integer, ByVal Colr() As Integer, ByVal flag() As Integer, _
                                       ByVal trilX() As Integer, ByVal trilY() As Integer, ByVal sqx() As Integer, ByVal sqy() As Integer, _
                                       ByVal trihX() As Integer, ByVal trihY() As Integer, ByVal angle() As Single, ByVal swpangle() As Single, _
                                       ByVal count As Integer, ByVal xp As Integer, ByVal yp As Integer, ByVal DoNotFillpath As Boolean, ByVal DoNotShowEdge As Boolean)
        Dim grap As Graphics = GetCurrentGraphics(pw)
        If grap Is Nothing Then Exit Sub
        Using path As New GraphicsPath()
            For i As Integer = 1 To count
                Select Case flag(i)
                    Case 0
                        path.AddLine(trilX(i), trilY(i), trihX(i), trihY(i))
                    Case 1
                        If trihX(i) > 0 AndAlso trihY(i) > 0 Then path.AddArc(trilX(i), trilY(i), trihX(i), trihY(i), angle(i), swpangle(i))
                    Case 2
                        For k As Integer = trilX(i) To trilY(i) - 1
                            path.AddLine(sqx(k), sqy(k), sqx(k + 1), sqy(k + 1))
                        Next
                End Select
            Next
            path.CloseFigure()
            If Not DoNotFillpath Then
                Using br As New SolidBrush(Color.FromArgb(fA, fR, fG, fB))
                    grap.FillPath(br, path)
                End Using
            End If
            If Not DoNotShowEdge Then
                Using pn As New Pen(Color.FromArgb(eA, eR, eG, eB))
                    grap.DrawPath(pn, path)
                End Using
            End If
        End Using
    End Sub

End Class
