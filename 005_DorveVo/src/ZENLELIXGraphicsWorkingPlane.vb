''' <summary>
''' Models a working plane defined by three points, keeping the points, a length tolerance, the
''' plane coefficients A to D, and a local frame of three axes stored in 1-based arrays and in the
''' matrix T. The constructor first builds the frame and fills the coefficients only if that
''' succeeds. On a failed frame ConstA to ConstD stay zero, so PointInPlane returns False for every
''' point and line intersection finds nothing. The two coordinate transforms pass Point1 and T to
''' xTransform.
''' </summary>
Public Class ZENLELIXGraphicsWorkingPlane
    Public Point1X, Point1Y, Point1Z As Double
    Public Point2X, Point2Y, Point2Z As Double
    Public Point3X, Point3Y, Point3Z As Double
    ''' <summary>
    ''' The plane is A x + B y + C z + D = 0 through the three points, and (A, B, C) is its
    ''' unnormalized normal.
    ''' </summary>
    Public ConstA, ConstB, ConstC, ConstD As Double
    ''' <summary>
    ''' Arrays are sized 0 to 3 and only indices 1 to 3 are written. Axis1 is the unit vector from
    ''' Point1 to Point2, Axis3 is CrossProduct(Axis1, Axis2), and Axis2 is then replaced by
    ''' CrossProduct(Axis3, Axis1).
    ''' </summary>
    Public Axis1() As Double '0 not used
    Public Axis2() As Double '0 not used
    Public Axis3() As Double '0 not used
    Public isValidPlane As Boolean
    ''' <summary>
    ''' T holds Axis1, Axis2 and Axis3 as columns 1, 2 and 3; row and column 0 are unused.
    ''' </summary>
    Public T(,) As Double
    ''' <summary>
    ''' Largest distance from the plane at which PointInPlane still accepts a point.
    ''' </summary>
    Public LengthTol As Double


    Public Sub New(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, _
                   ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, _
                   ByVal x3 As Double, ByVal y3 As Double, ByVal z3 As Double, _
                   ByVal LenTol As Double)
        Point1X = x1
        Point2X = x2
        Point3X = x3
        Point1Y = y1
        Point2Y = y2
        Point3Y = y3
        Point1Z = z1
        Point2Z = z2
        Point3Z = z3
        Me.LengthTol = LenTol
        ReDim Axis1(3)
        ReDim Axis2(3)
        ReDim Axis3(3)

        ReDim T(3, 3)
        ' The parameterless overload must run first because it sets the axes, T and the validity
        ' flag.
        isValidPlane = FindPlaneEquation()
        If isValidPlane Then
            ' The coefficient overload always returns True, so its result is ignored.
            Call FindPlaneEquation(Point1X, Point1Y, Point1Z, Point2X, Point2Y, Point2Z, Point3X, Point3Y, Point3Z, ConstA, ConstB, ConstC, ConstD)

        End If

    End Sub


    Public Function TransformLocalToGlobalCoordinates(ByVal Xl As Double, ByVal Yl As Double, ByVal Zl As Double, _
                                                      ByRef Xg As Double, ByRef Yg As Double, ByRef Zg As Double) As Boolean
        ' Always returns True. When isValidPlane is False, T still holds the zeros from the
        ' constructor's ReDim.
        Call xTransform.TransformPointLocaltoGlobal(Point1X, Point1Y, Point1Z, T, Xl, Yl, Zl, Xg, Yg, Zg)
        Return True
    End Function

    Public Function TransformGlobalToLocalCoordinates(ByVal Xg As Double, ByVal Yg As Double, ByVal Zg As Double, _
                                                      ByRef Xl As Double, ByRef Yl As Double, ByRef Zl As Double) As Boolean
        Call xTransform.TransformPointGlobaltoLocal(Point1X, Point1Y, Point1Z, T, Xg, Yg, Zg, Xl, Yl, Zl)
        Return True
    End Function

    Private Function FindPlaneEquation(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, _
                                       ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, _
                                       ByVal x3 As Double, ByVal y3 As Double, ByVal Z3 As Double, _
                                       ByRef conA As Double, ByRef conB As Double, ByRef conC As Double, ByRef conD As Double) As Boolean
        ' This is the determinant expansion for the plane through three points. For (0,0,0),
        ' (1,0,0) and (0,1,0) it gives A = 0, B = 0, C = 1 and D = 0, the plane z = 0. Collinear
        ' or coincident points make A, B and C all zero.
        conA = y1 * (z2 - Z3) + y2 * (Z3 - z1) + y3 * (z1 - z2)
        conB = z1 * (x2 - x3) + z2 * (x3 - x1) + Z3 * (x1 - x2)
        conC = x1 * (y2 - y3) + x2 * (y3 - y1) + x3 * (y1 - y2)
        conD = -x1 * (y2 * Z3 - y3 * z2) - x2 * (y3 * z1 - y1 * Z3) - x3 * (y1 * z2 - y2 * z1)
        Return True
    End Function
    Public Function PointInPlane(ByVal inx As Double, ByVal iny As Double, ByVal inz As Double) As Boolean
        Dim Rel As Double
        Dim normalization, RelNormal As Double
        ' Dividing the signed value by the length of (A, B, C) gives the point's distance from the
        ' plane. With the z = 0 plane above and LengthTol 0.01, the point (5, 5, 0.001) is 0.001
        ' away and is accepted.
        Rel = ConstA * inx + ConstB * iny + ConstC * inz + ConstD
        normalization = Math.Sqrt((ConstA ^ 2) + (ConstB ^ 2) + (ConstC ^ 2))
        ' A zero normal, from collinear points or an invalid plane, rejects every point.
        If normalization > 0 Then
            RelNormal = Math.Abs(Rel / normalization)
            If RelNormal <= LengthTol Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function

    Private Function FindPlaneEquation() As Boolean
        Dim normal1, normal2 As Double

        FindPlaneEquation = False
        Axis1(1) = Point2X - Point1X
        Axis1(2) = Point2Y - Point1Y
        Axis1(3) = Point2Z - Point1Z
        Axis2(1) = Point3X - Point1X
        Axis2(2) = Point3Y - Point1Y
        Axis2(3) = Point3Z - Point1Z
        normal1 = Math.Sqrt((Axis1(1) ^ 2) + (Axis1(2) ^ 2) + (Axis1(3) ^ 2))
        normal2 = Math.Sqrt((Axis2(1) ^ 2) + (Axis2(2) ^ 2) + (Axis2(3) ^ 2))
        ' Both edge vectors must be non-zero before they can be normalized. A repeated point fails
        ' here and leaves T untouched.
        If (normal1 > 0 And normal2 > 0) Then

            Axis1(1) = Axis1(1) / normal1
            Axis1(2) = Axis1(2) / normal1
            Axis1(3) = Axis1(3) / normal1
            Axis2(1) = Axis2(1) / normal2
            Axis2(2) = Axis2(2) / normal2
            Axis2(3) = Axis2(3) / normal2

            ' The tolerance 0.000001 is passed to CrossProduct, whose result decides whether the
            ' points are accepted as a plane.
            FindPlaneEquation = CrossProduct(Axis1, Axis2, Axis3, 0.000001)

            If FindPlaneEquation Then
                ' Axis2 is rebuilt from Axis3 and Axis1 instead of keeping the direction toward
                ' Point3.
                FindPlaneEquation = CrossProduct(Axis3, Axis1, Axis2, 0.000001)
                If FindPlaneEquation Then
                    ReDim T(3, 3)
                    T(1, 1) = Axis1(1)
                    T(2, 1) = Axis1(2)
                    T(3, 1) = Axis1(3)
                    T(1, 2) = Axis2(1)
                    T(2, 2) = Axis2(2)
                    T(3, 2) = Axis2(3)
                    T(1, 3) = Axis3(1)
                    T(2, 3) = Axis3(2)
                    T(3, 3) = Axis3(3)

                End If
            End If
        Else
            FindPlaneEquation = False
        End If
    End Function

    Public Function FindIntersectionOfLineWithPlane(ByVal Px1 As Double, ByVal pY1 As Double, ByVal Pz1 As Double, _
                                                 ByVal Px2 As Double, ByVal Py2 As Double, ByVal Pz2 As Double, _
                                                 ByRef OutPx As Double, ByRef outPy As Double, ByRef outPz As Double) As Boolean
        Dim Denom As Double
        Dim NumCon As Double
        Dim NumFactor As Double

        ' The denominator is the normal dotted with (P1 - P2). Zero means the line runs parallel
        ' to the plane or the normal is zero, and in that case the outputs are left unchanged.
        Denom = ConstA * (Px1 - Px2) + ConstB * (pY1 - Py2) + ConstC * (Pz1 - Pz2)
        If Denom <> 0 Then
            NumCon = ConstA * Px1 + ConstB * pY1 + ConstC * Pz1 + ConstD
            ' The factor places the hit on the infinite line, not only between the two points. For
            ' the z = 0 plane and a line from (0,0,2) to (0,0,-2), Denom = 4, NumCon = 2, the
            ' factor is 0.5 and the result is (0,0,0).
            NumFactor = NumCon / Denom
            OutPx = Px1 + NumFactor * (Px2 - Px1)
            outPy = pY1 + NumFactor * (Py2 - pY1)
            outPz = Pz1 + NumFactor * (Pz2 - Pz1)
        Else
            Return False
        End If

        Return True
    End Function

    Public Function TransformFromGlobalToScreen(ByVal Inx As Double, ByVal InY As Double, ByVal InZ As Double, _
                                                ByRef Xp As Double, ByRef Yp As Double, ByRef Zp As Double, ByRef Hp As Double) As Boolean

    End Function

    Public Sub dispose()
        Finalize()
    End Sub

End Class
