' Static vector helpers for the ray tracer that work on loose x, y, z doubles rather than on a
' vector type, except Vector, which packs a difference into an rtPoint. Results come back either
' as return values or through ByRef outputs, and Normalize and the Rot subs overwrite their ByRef
' arguments in place. Distance is built from Vector and Length. Reflect and Refract both use Dot3
' and assume the mirror normal has unit length.
Option Explicit On

Namespace RayTracer
Public Class Algebra
    Public Shared Function Vector(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double) As rtPoint
        Dim rt As New rtPoint(x2 - x1, y2 - y1, z2 - z1)
        Return rt
    End Function
    ''' <summary>
    ''' Maps p linearly from the range i1..i2 onto w1..w2; for example i1=0, i2=200, w1=-1, w2=1 and
    ''' p=50 give 0.25*2-1 = -0.5. A range narrower than 1e-10 returns 0 instead of dividing by
    ''' nearly zero.
    ''' </summary>
    Public Shared Function GetCoord(ByVal i1 As Double, ByVal i2 As Double, ByVal w1 As Double, ByVal w2 As Double, ByVal p As Double) As Double
        Dim fEpsilon As Double = 0.0000000001
        If System.Math.Abs(i2 - i1) < fEpsilon Then
            Return 0
        Else
            Return (((p - i1) / (i2 - i1)) * (w2 - w1)) + w1
        End If
    End Function
    Public Shared Sub Cross3(ByVal ax As Double, ByVal ay As Double, ByVal az As Double, ByVal bx As Double, ByVal by As Double, ByVal bz As Double, _
            ByRef outx As Double, ByRef outy As Double, ByRef outz As Double)
        outx = (ay * bz) - (az * by)
        outy = (az * bx) - (ax * bz)
        outz = (ax * by) - (ay * bx)
    End Sub
    ''' <summary>
    ''' Bends the incoming direction through a surface with index ratio n1/n2, using a =
    ''' -(mirror·in) and b = sqrt(1 - n²(1 - a²)); when the square root argument is negative,
    ''' Math.Sqrt gives NaN and so do all three outputs.
    ''' </summary>
    Public Shared Sub Refract(ByVal n1 As Double, ByVal n2 As Double, _
            ByVal inx As Double, ByVal iny As Double, ByVal inz As Double, _
            ByVal mirrorx As Double, ByVal mirrory As Double, ByVal mirrorz As Double, _
            ByRef outx As Double, ByRef outy As Double, ByRef outz As Double)

        Dim a, b, n As Double
        a = -Dot3(mirrorx, mirrory, mirrorz, inx, iny, inz)
        n = n1 / n2
        b = System.Math.Sqrt(1 - (n * n * (1 - (a * a))))

        outx = (n * inx) + (((n * a) - b) * mirrorx)
        outy = (n * iny) + (((n * a) - b) * mirrory)
        outz = (n * inz) + (((n * a) - b) * mirrorz)
    End Sub
    ''' <summary>
    ''' Writes out = 2(mirror·in)mirror - in, which is the incoming vector mirrored about the line
    ''' along mirror; with in=(1,-1,0) and mirror=(0,1,0), a=1 and the result is (-1,-1,0).
    ''' </summary>
    Public Shared Sub Reflect(ByVal inx As Double, ByVal iny As Double, ByVal inz As Double, _
            ByVal mirrorx As Double, ByVal mirrory As Double, ByVal mirrorz As Double, _
            ByRef outx As Double, ByRef outy As Double, ByRef outz As Double)
        
        Dim a As Double
        a = -Dot3(mirrorx, mirrory, mirrorz, inx, iny, inz)
        outx = -(inx + (2 * mirrorx * a))
        outy = -(iny + (2 * mirrory * a))
        outz = -(inz + (2 * mirrorz * a))
    End Sub
    Public Shared Function Dot3(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, _
            ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double) As Double
        Return (x1 * x2) + (y1 * y2) + (z1 * z2)
    End Function
    ''' <summary>
    ''' Returns the plain dot product, which is the cosine only when both vectors are already unit
    ''' length.
    ''' </summary>
    Public Shared Function GetCosAngleV1V2(ByVal v1x As Double, ByVal v1y As Double, ByVal v1z As Double, ByVal v2x As Double, ByVal v2y As Double, ByVal v2z As Double) As Double
        Return Dot3(v1x, v1y, v1z, v2x, v2y, v2z)
    End Function
    Public Shared Function modv(ByVal vx As Double, ByVal vy As Double, ByVal vz As Double) As Double
        Return (System.Math.Sqrt((vx * vx) + (vy * vy) + (vz * vz)))
    End Function
    Public Shared Function Length(ByVal vx As Double, ByVal vy As Double, ByVal vz As Double) As Double
        Return modv(vx, vy, vz)
    End Function
    Public Shared Function Distance(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double) As Double
        Dim v As rtPoint = Algebra.Vector(x1, y1, z1, x2, y2, z2)
        Return Algebra.Length(v.x, v.y, v.z)
    End Function
    ''' <summary>
    ''' Scales the vector in place to unit length and returns False; a vector shorter than 1e-10 is
    ''' left unchanged and True is returned, so the result tells whether normalizing happened.
    ''' </summary>
    Public Shared Function Normalize(ByRef vx As Double, ByRef vy As Double, ByRef vz As Double) As Boolean
        Dim d, fEpsilon As Double
        d = modv(vx, vy, vz)
        fEpsilon = 0.0000000001
        If System.Math.Abs(d) < fEpsilon Then Return True
        vx /= d
        vy /= d
        vz /= d
        Return (False)
    End Function
    ''' <summary>
    ''' Each Rot sub turns the two given coordinates by angle radians in their plane, computing both
    ''' new values before writing so the second formula still sees the old first coordinate.
    ''' </summary>
    Public Shared Sub RotX(ByVal angle As Double, ByRef y As Double, ByRef z As Double)
        Dim r1, r2 As Double
        r1 = ((y * System.Math.Cos(angle)) - (z * System.Math.Sin(angle)))
        r2 = ((y * System.Math.Sin(angle)) + (z * System.Math.Cos(angle)))
        y = r1
        z = r2
    End Sub

    Public Shared Sub RotY(ByVal angle As Double, ByRef x As Double, ByRef z As Double)
        Dim r1, r2 As Double
        r1 = ((x * System.Math.Cos(angle)) - (z * System.Math.Sin(angle)))
        r2 = ((x * System.Math.Sin(angle)) + (z * System.Math.Cos(angle)))
        x = r1
        z = r2
    End Sub

    Public Shared Sub RotZ(ByVal angle As Double, ByRef x As Double, ByRef y As Double)
        Dim r1, r2 As Double
        r1 = ((x * System.Math.Cos(angle)) - (y * System.Math.Sin(angle)))
        r2 = ((x * System.Math.Sin(angle)) + (y * System.Math.Cos(angle)))
        x = r1
        y = r2
    End Sub
End Class
End Namespace
