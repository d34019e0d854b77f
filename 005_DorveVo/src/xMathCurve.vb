Imports System.Math

''' <summary>
''' Plane curve geometry for the drafting tools and curve data: circles through three points,
''' radius snapping, signed areas and B-spline meshing. Arrays are 1-based.
''' </summary>
Public Module xMathCurve

    ''' <summary>
    ''' Circle through three points. Collinear (or repeated) points give r = 0 and leave the centre
    ''' at the first point.
    ''' </summary>
    Public Function FindCircle(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByRef xc As Double, ByRef yc As Double, ByRef r As Double) As Boolean
        Dim d As Double = 2 * (x1 * (y2 - y3) + x2 * (y3 - y1) + x3 * (y1 - y2))
        If Abs(d) < 0.000000000001 Then
            xc = x1 : yc = y1 : r = 0
            Return False
        End If
        Dim s1 As Double = x1 ^ 2 + y1 ^ 2, s2 As Double = x2 ^ 2 + y2 ^ 2, s3 As Double = x3 ^ 2 + y3 ^ 2
        xc = (s1 * (y2 - y3) + s2 * (y3 - y1) + s3 * (y1 - y2)) / d
        yc = (s1 * (x3 - x2) + s2 * (x1 - x3) + s3 * (x2 - x1)) / d
        r = Sqrt((x1 - xc) ^ 2 + (y1 - yc) ^ 2)
        Return True
    End Function

    ''' <summary>
    ''' With the circle centre (xo, yo) and a point (x2, y2) on it, gives the point of the circle in
    ''' the direction of (x3, y3) from the centre.
    ''' </summary>
    Public Function Get4thPointFromCircleCenterAndTwoPoints(ByVal xo As Double, ByVal yo As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByRef x4 As Double, ByRef y4 As Double) As Boolean
        Dim r As Double = Sqrt((x2 - xo) ^ 2 + (y2 - yo) ^ 2)
        Dim d As Double = Sqrt((x3 - xo) ^ 2 + (y3 - yo) ^ 2)
        If d = 0 Then
            x4 = x3 : y4 = y3
            Return False
        End If
        x4 = xo + (x3 - xo) * r / d
        y4 = yo + (y3 - yo) * r / d
        Return True
    End Function

    ''' <summary>
    ''' Rounds the radius of the circle centred at (xc, yc) through point 1 to a multiple of
    ''' LeastCount and moves points 1 and 2 onto that circle. False when nothing can change.
    ''' </summary>
    Public Function ModifyCircleRadius(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByVal xc As Double, ByVal yc As Double, ByVal LeastCount As Double) As Boolean
        Return ModifyCircleRadius2(x1, y1, x2, y2, xc, yc, 1, LeastCount)
    End Function

    ''' <summary>As ModifyCircleRadius, with the radius counted in units of LengthFactor.</summary>
    Public Function ModifyCircleRadius2(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByVal xc As Double, ByVal yc As Double, ByVal LengthFactor As Double, ByVal LeastCount As Double) As Boolean
        Dim r As Double = Sqrt((x1 - xc) ^ 2 + (y1 - yc) ^ 2)
        If LeastCount <= 0 Or LengthFactor = 0 Or r = 0 Then Return False
        Dim rNew As Double = Round(r * LengthFactor / LeastCount) * LeastCount / LengthFactor
        If rNew = 0 Then Return False
        x1 = xc + (x1 - xc) * rNew / r
        y1 = yc + (y1 - yc) * rNew / r
        Dim r2 As Double = Sqrt((x2 - xc) ^ 2 + (y2 - yc) ^ 2)
        If r2 > 0 Then
            x2 = xc + (x2 - xc) * rNew / r2
            y2 = yc + (y2 - yc) * rNew / r2
        End If
        Return True
    End Function

    ''' <summary>Signed (shoelace) area of the polygon x(1..n), y(1..n); counter-clockwise is positive.</summary>
    Public Function CalculateAreaForChecking(ByVal x() As Double, ByVal y() As Double) As Double
        Dim n As Integer = UBound(x)
        Dim a As Double = 0
        For i As Integer = 1 To n
            Dim j As Integer = If(i = n, 1, i + 1)
            a += x(i) * y(j) - x(j) * y(i)
        Next
        Return a / 2
    End Function

    ''' <summary>
    ''' Meshes the clamped B-spline (cubic, or lower with fewer points) of the control points
    ''' X(1..n), Y(1..n) into pieces of at most MaxSize along the control polygon. Only the interior
    ''' points are returned, in Outx(1..TotalPoints), Outy(1..TotalPoints); points nearer than
    ''' LengthTol to the previous one are left out.
    ''' </summary>
    Public Function MeshBSplinePoints(ByVal n As Integer, ByVal X() As Double, ByVal Y() As Double, ByVal MaxSize As Double, ByRef TotalPoints As Integer, ByRef Outx() As Double, ByRef Outy() As Double, ByVal LengthTol As Double) As Boolean
        TotalPoints = 0
        ReDim Outx(0)
        ReDim Outy(0)
        If n < 2 Then Return False
        Dim length As Double = 0
        For i As Integer = 2 To n
            length += Sqrt((X(i) - X(i - 1)) ^ 2 + (Y(i) - Y(i - 1)) ^ 2)
        Next
        Dim m As Integer = 2
        If MaxSize > 0 Then m = Max(2, CInt(Ceiling(length / MaxSize)))
        Dim p As Integer = Min(3, n - 1)
        ' Clamped uniform knots: p + 1 zeros, interior knots, p + 1 ones.
        Dim nk As Integer = n + p + 1
        Dim knots(nk - 1) As Double
        For i As Integer = 0 To nk - 1
            If i <= p Then
                knots(i) = 0
            ElseIf i >= n Then
                knots(i) = 1
            Else
                knots(i) = (i - p) / (n - p)
            End If
        Next
        Dim lastX As Double = X(1), lastY As Double = Y(1)
        ReDim Outx(m - 1)
        ReDim Outy(m - 1)
        For k As Integer = 1 To m - 1
            Dim t As Double = k / m
            Dim s As Integer = p
            While s < n - 1 AndAlso t >= knots(s + 1)
                s += 1
            End While
            Dim dx(p) As Double, dy(p) As Double
            For j As Integer = 0 To p
                dx(j) = X(s - p + j + 1)
                dy(j) = Y(s - p + j + 1)
            Next
            For r As Integer = 1 To p
                For j As Integer = p To r Step -1
                    Dim i As Integer = s - p + j
                    Dim a As Double = (t - knots(i)) / (knots(i + p - r + 1) - knots(i))
                    dx(j) = (1 - a) * dx(j - 1) + a * dx(j)
                    dy(j) = (1 - a) * dy(j - 1) + a * dy(j)
                Next
            Next
            If Sqrt((dx(p) - lastX) ^ 2 + (dy(p) - lastY) ^ 2) >= LengthTol Then
                TotalPoints += 1
                Outx(TotalPoints) = dx(p)
                Outy(TotalPoints) = dy(p)
                lastX = dx(p) : lastY = dy(p)
            End If
        Next
        ReDim Preserve Outx(TotalPoints)
        ReDim Preserve Outy(TotalPoints)
        Return True
    End Function

End Module
