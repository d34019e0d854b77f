Option Explicit On
Public Class xTransform

    ''' <summary>
    ''' Subtracts the origin, then takes each local component as the dot product of the offset with
    ''' one column of T. T's columns must therefore hold the local axes in global terms, as
    ''' FindTMatrix2 builds them. Indexes run 1 to 3, and row and column 0 are never read.
    ''' </summary>
    Public Shared Sub TransformPointGlobaltoLocal(ByVal Ux As Double, ByVal Uy As Double, ByVal UZ As Double, ByVal T(,) As Double, ByVal gx As Double, ByVal gy As Double, ByVal gz As Double, ByRef x As Double, ByRef Y As Double, ByRef z As Double)

        ' Purpose: Takes coordinates from the Global system,
        '          transforms, returns coordinates within the local system.
        '
        ' Inputs:  Ux - X Coordinate of User Coordinate System origin in Global Coord System
        '          Uy - Y Coordinate of User Coordinate System origin in Global Coord System
        '          Uz - Z Coordinate of User Coordinate System origin in Global Coord System
        '          T  - Matrix of Direction Cosines of User Coordinates in global coordinate
        '               System (obtained from INSERTT)
        '          gx - x (global) Coordinate to be transformed to User Coordinates
        '          gy - Y Coordinate to be transformed to User CS
        '          gz - Z Coordinate to be transformed to User CS
        '                       T(4,4)
        '                        ^
        '         Calling Sequence Note: the call -
        '            Call TransformPointGlobaltoUser (T, x, y, z, x1, y1, z1)
        '              would cause the memory location for T to be looked at
        '              as though it were declared as (4,4),
        '              even though it was declared as (3,3).
        '
        ' Output:  x - x Coordinate W.R.T. User System
        '          y - Y Coordinate W.R.T. User System
        '          z - Z Coordinate W.R.T. User System
        Dim xx As Double
        Dim yy As Double
        Dim zz As Double
        ' Example: origin (1,0,0), T identity and point (3,2,0) give local (2,2,0).
        xx = gx - Ux
        yy = gy - Uy
        zz = gz - UZ

        'Transform Coordinates
        x = T(1, 1) * xx + T(2, 1) * yy + T(3, 1) * zz
        Y = T(1, 2) * xx + T(2, 2) * yy + T(3, 2) * zz
        z = T(1, 3) * xx + T(2, 3) * yy + T(3, 3) * zz
    End Sub
    ''' <summary>
    ''' Computes the origin plus T times the local point. It undoes TransformPointGlobaltoLocal only
    ''' when T is orthonormal.
    ''' </summary>
    Public Shared Sub TransformPointLocaltoGlobal(ByRef Ux As Double, ByRef Uy As Double, ByRef UZ As Double, ByRef T As Double(,), ByRef x As Double, ByRef y As Double, ByRef Z As Double, ByRef gx As Double, ByRef gy As Double, ByRef gz As Double)
        ' Purpose: Takes coordinates from the user system,
        '          transforms, returns coordinates within the global system.
        '
        ' Inputs:  Ux - X Coordinate of User Coordinate System origin in Global Coord System
        '          Uy - Y Coordinate of User Coordinate System origin in Global Coord System
        '          Uz - Z Coordinate of User Coordinate System origin in Global Coord System
        '          T  - Matrix of Direction Cosines of User Coordinates in global coordinate
        '               System (obtained from INSERTT)
        '          x - x Coordinate W.R.T. User System
        '          y - Y Coordinate W.R.T. User System
        '          z - Z Coordinate W.R.T. User System
        '
        ' Output:  gx - x (global) Coordinate of point in structure
        '          gy - Y (global) Coordinate of point in structure
        '          gz - Z (global) Coordinate of point in structure
        '                       T(4,4)
        '                        ^
        '         Calling Sequence Note: the call -
        '            Call TransformPointUsertoGLobal (T, x, y, z, x1, y1, z1)
        '              would cause the memory location for T to be looked at
        '              as though it were declared as (4,4),
        '              even though it was declared as (3,3).
        '
        Dim a As Double
        Dim b As Double
        Dim c As Double

        ' Transform coordinates
        a = Ux + T(1, 1) * x + T(1, 2) * y + T(1, 3) * Z
        b = Uy + T(2, 1) * x + T(2, 2) * y + T(2, 3) * Z
        c = UZ + T(3, 1) * x + T(3, 2) * y + T(3, 3) * Z

        gx = a
        gy = b
        gz = c

    End Sub

    ''' <summary>
    ''' Returns False and leaves T untouched when the vector call fails or the length is below
    ''' LengthTol. T is filled through the array reference, so the caller sees the result.
    ''' </summary>
    Public Shared Function FindTMatrix2(ByVal xi As Double, ByVal yi As Double, ByVal zi As Double, ByVal xj As Double, ByVal yj As Double, ByVal zj As Double, ByVal Angle As Double, ByVal T(,) As Double, ByVal LengthTol As Double) As Boolean
        ' Purpose:  Given two coordinates (xi,yi,zi) and (xj,yj,zj),
        '           returns the directing cosine array of the line
        '
        ' Output:  T(i,j)    - 3x3 Array of Direction Cosines of
        '               direction vectors
        '       (transforms p local to User coordinatess)
        Dim i As Integer
        Dim Success As Boolean
        Dim DistLength As Double
        Dim XX(3) As Double
        Dim YY(3) As Double
        Dim ZZ(3) As Double
        Dim VectorCoords() As Double

        Success = False
        FindTMatrix2 = Success

        ReDim VectorCoords(3)
        Success = xMath.Vector(VectorCoords, DistLength, xi, yi, zi, xj, yj, zj)
        If Success = False Then Exit Function
        If (DistLength < LengthTol) Then Exit Function

        ' Unit vector from end i to end j. For (0,0,0) to (3,4,0) with DistLength 5 this is (0.6,
        ' 0.8, 0).
        XX(1) = (xj - xi) / DistLength
        XX(2) = (yj - yi) / DistLength
        XX(3) = (zj - zi) / DistLength
        ' A member along a global axis gets fixed Y and Z axes, each set right-handed so that Z
        ' equals X cross Y. The two vertical cases need this, because crossing XX with global Z
        ' would give a zero vector.
        If Math.Abs(XX(1) - 1) < 0.00000001 Then

            YY(1) = 0
            YY(2) = 1
            YY(3) = 0
            ZZ(1) = 0
            ZZ(2) = 0
            ZZ(3) = 1

        ElseIf Math.Abs(XX(1) + 1) < 0.00000001 Then
            YY(1) = 0
            YY(2) = -1
            YY(3) = 0
            ZZ(1) = 0
            ZZ(2) = 0
            ZZ(3) = 1

        ElseIf Math.Abs(XX(2) - 1) < 0.00000001 Then
            YY(1) = -1
            YY(2) = 0
            YY(3) = 0
            ZZ(1) = 0
            ZZ(2) = 0
            ZZ(3) = 1

        ElseIf Math.Abs(XX(2) + 1) < 0.00000001 Then
            YY(1) = 1
            YY(2) = 0
            YY(3) = 0
            ZZ(1) = 0
            ZZ(2) = 0
            ZZ(3) = 1

        ElseIf Math.Abs(XX(3) - 1) < 0.00000001 Then
            YY(1) = 1
            YY(2) = 0
            YY(3) = 0
            ZZ(1) = 0
            ZZ(2) = 1
            ZZ(3) = 0
        ElseIf Math.Abs(XX(3) + 1) < 0.00000001 Then
            YY(1) = 1
            YY(2) = 0
            YY(3) = 0
            ZZ(1) = 0
            ZZ(2) = -1
            ZZ(3) = 0

        Else
            ' VectorCoords is reused as the global Z reference once its vector result is no longer
            ' needed.
            VectorCoords(1) = 0
            VectorCoords(2) = 0
            VectorCoords(3) = 1

            Success = xMath.CrossProduct(VectorCoords, XX, YY, 0.000001)
            Success = xMath.CrossProduct(XX, YY, ZZ, 0.000001)
        End If

        'Insert unit vectors into T matrix
        For i = 1 To 3
            T(i, 1) = XX(i)
            T(i, 2) = YY(i)
            T(i, 3) = ZZ(i)
        Next

        FindTMatrix2 = True
    End Function

    ''' <summary>
    ''' Replaces T with the product of the present coordinate system's transposed matrix and T.
    ''' Ttemp2 holds the product so that T is not overwritten while it is still being read.
    ''' </summary>
    Public Shared Sub TransformT(ByVal T(,) As Double)
        Dim Ttemp(3, 3) As Double
        Dim Ttemp2(3, 3) As Double
        Dim nrows As Integer
        Dim ncols As Integer
        Dim CoordS As SAP2000Form.COORDSYSTEMARRAY

        'T = Transpose(G)*T*Transpose(G)
        CoordS = cSapDataStructures.CoordSystem(cSapDataStructures.PresentCoordSystem)
        Dim mat2 As Object
        mat2 = CoordS.T
        ' CType throws InvalidCastException if the stored matrix is not a Double(,).
        Dim GT(,) As Double = CType(mat2, Double(,))

        nrows = 3
        ncols = 3
        Call xMath.MatTrans(Ttemp, GT, nrows, ncols)
        nrows = 3
        ncols = 3
        Dim Midsize As Integer = 3
        Call xMath.MatMul(Ttemp, T, Ttemp2, nrows, ncols, Midsize)
        'Use ncols, as number of rows is being held to 3 here regardless of joint/Frame
        Midsize = 3
        ncols = 3
        Call xMath.MatCopy(T, Ttemp2, Midsize, ncols)

    End Sub

End Class
