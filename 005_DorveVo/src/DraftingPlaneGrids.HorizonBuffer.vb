Imports Microsoft.DirectX.Direct3D

Partial Public Class DraftingPlaneGrids

    ''' <summary>
    ''' Stores one grid point with its colour and transparency and returns its number (from 1);
    ''' the store grows by MaxDxHorizonPoints when full.
    ''' </summary>
    Private Function DXAddOnePointForHorizon(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal clr As Integer, ByVal Alpha As Integer) As Integer
        NumberDxHorizonPoints = NumberDxHorizonPoints + 1
        If UBound(DXHorizonPoints) < NumberDxHorizonPoints Then
            ReDim Preserve DXHorizonPoints(NumberDxHorizonPoints + MaxDxHorizonPoints)
        End If
        DXHorizonPoints(NumberDxHorizonPoints).X = CSng(x)
        DXHorizonPoints(NumberDxHorizonPoints).Y = CSng(y)
        DXHorizonPoints(NumberDxHorizonPoints).Z = CSng(z)
        DXHorizonPoints(NumberDxHorizonPoints).Color = ConvertIntegerToColor(clr, Alpha).ToArgb
        Return NumberDxHorizonPoints
    End Function

    ''' <summary>
    ''' Line list of the grid: the points in line order, from slot 1 (slot 0 stays empty, drawing
    ''' starts at vertex 1).
    ''' </summary>
    Private Function CreateVertexBufferForHorizonLines(ByVal dev As Device) As VertexBuffer
        Dim vb As New VertexBuffer(GetType(CustomVertex.PositionColored), NumberDxHorizonLinePoints + 1, dev, 0, CustomVertex.PositionColored.Format, Pool.Managed)
        Dim v() As CustomVertex.PositionColored = CType(vb.Lock(0, 0), CustomVertex.PositionColored())
        For i As Integer = 1 To NumberDxHorizonLinePoints
            v(i) = DXHorizonPoints(DxHorizonLinePoints(i))
        Next
        vb.Unlock()
        Return vb
    End Function

End Class
