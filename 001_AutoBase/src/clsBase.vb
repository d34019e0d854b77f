' Builds the base's rectangular outline from the width Bx and height By as one closed ZedGraph
' point list in Points.List.
Imports ZedGraph
Public Class clsBase
    Public Bx As Double
    Public By As Double
    Public tB As Double
    Public eX As Double
    Public ey As Double
    Public ColumnIsZero As Boolean
    Public Points As SPoint

    Public Sub CreateCoordinates()
        ' Replaces any earlier lists with a single new list at index 0.
        Points.List = New ZedGraph.PointPairList(0) {}
        Points.List(0) = New PointPairList
        ' The last point repeats the origin so the drawn outline closes; for example, Bx=2 and
        ' By=3 gives (0,0), (0,3), (2,3), (2,0) and (0,0).
        Points.List(0).Add(0, 0)
        Points.List(0).Add(0, By)
        Points.List(0).Add(Bx, By)
        Points.List(0).Add(Bx, 0)
        Points.List(0).Add(0, 0)
    End Sub
End Class
