' Sphere element given by a centre and radius, with an optional texture loaded from a file path.
' GetIntersect solves the ray-sphere quadratic and, on a hit, stores the hit point and ray
' parameter on the element for later shading and shadow tests. getNormal gives the outward vector
' from the centre, and getMapColor turns a surface point into texture coordinates from its two
' spherical angles. Rotations only move the centre.
Option Explicit On

Imports Microsoft.VisualBasic
Imports System
Imports System.Math
Imports System.Drawing


Namespace RayTracer
Public Class Sphere
    Inherits ElementBase
    Public cx, cy, cz, radius As Double
    Public clR, clG, clB As Double
    Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal r As Double, ByVal txmap As String)
        cx = x
        cy = y
        cz = z
        radius = r
        ' A Nothing path leaves the sphere untextured; otherwise the file is copied into a new
        ' Bitmap and the loaded image disposed so the file is not held open.
        If Not (txmap Is Nothing) Then
            Dim img As Image = New Bitmap(txmap)
            Me.imgBitmap = New Bitmap(img)
            img.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' The point is taken relative to the centre and turned by fixed angles of 3/2 rad about X and
    ''' -5/2 rad about Z before mapping. The polar angle acos(pz/r) picks the row over 0..π, and the
    ''' azimuth, folded into 0..2π, picks the column, so an azimuth of π lands on column
    ''' (Width-1)/2. A pixel outside the bitmap yields black.
    ''' </summary>
    Public Overrides Function getMapColor(ByVal px As Double, ByVal py As Double, ByVal pz As Double) As rtPoint
        Dim c As New rtPoint(0, 0, 0)

        px -= Me.cx
        py -= Me.cy
        pz -= Me.cz
        Algebra.RotX((3 / 2), py, pz)
        Algebra.RotZ(-(5 / 2), px, py)

        Dim x, y As Integer
        Dim fAcos As Double = Math.Acos(pz / Me.radius)
        Dim fSqrt As Double = Math.Sqrt(px * px + py * py)
        Dim fAsin As Double
        ' Asin alone covers only -π/2..π/2, so points with px <= 0 are mirrored to π minus that
        ' angle, and negative angles are moved up by 2π.
        If px > 0 Then
            fAsin = Math.Asin(py / fSqrt)
        Else
            fAsin = Math.PI - Math.Asin(py / fSqrt)
        End If

        If fAsin < 0 Then fAsin = (2 * Math.PI) + fAsin

        Dim fix As Double = Algebra.GetCoord(0, (2 * Math.PI), 0, Me.imgBitmap.Width - 1, fAsin)
        Dim fiy As Double = Algebra.GetCoord(0, Math.PI, 0, Me.imgBitmap.Height - 1, fAcos)

        x = CInt(fix)
        y = CInt(fiy)


        If ((x >= 0) AndAlso (y >= 0) AndAlso (x < Me.imgBitmap.Width) AndAlso (y < Me.imgBitmap.Height)) Then
            Dim color As Color = Me.imgBitmap.GetPixel(x, y)
            c.x = color.R
            c.y = color.G
            c.z = color.B
        End If
        Return c
    End Function
    Public Overrides Sub RotateXYZ(ByVal rx As Double, ByVal ry As Double, ByVal rz As Double)
        Algebra.RotX(rx, Me.cy, Me.cz)
        Algebra.RotY(ry, Me.cx, Me.cz)
        Algebra.RotZ(rz, Me.cx, Me.cy)
    End Sub
    Public Overrides Sub RotateZYX(ByVal rx As Double, ByVal ry As Double, ByVal rz As Double)
        Algebra.RotZ(rz, Me.cx, Me.cy)
        Algebra.RotY(ry, Me.cx, Me.cz)
        Algebra.RotX(rx, Me.cy, Me.cz)
    End Sub
    Private Sub Move(ByVal vx As Double, ByVal vy As Double, ByVal vz As Double)
        Me.cx += vx
        Me.cy += vy
        Me.cz += vz
    End Sub
    Private Sub MoveTo(ByVal vx As Double, ByVal vy As Double, ByVal vz As Double)
        Me.cx = vx
        Me.cy = vy
        Me.cz = vz
    End Sub
    ''' <summary>
    ''' Solves a t² + b t + c = 0 for the ray origin + t(target - origin), so t = 1 is the target.
    ''' Origin (0,0,-5), target (0,0,0), centre at the origin and radius 1 give a=25, b=-50, c=24,
    ''' roots 0.8 and 1.2, t=0.8 and hit point (0,0,-1). A miss returns -1 and leaves hirtPoint and
    ''' hitscalar unchanged.
    ''' </summary>
    Public Overrides Function GetIntersect(ByVal px As Double, ByVal py As Double, ByVal pz As Double, ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double
        Dim b2a, a, b, c, i1, i2, t, vx, vy, vz As Double
        vx = x - px
        vy = y - py
        vz = z - pz
        a = (vx * vx) + (vy * vy) + (vz * vz)
        b = 2 * ((px * vx) + (py * vy) + (pz * vz) _
        - (vx * Me.cx) - (vy * Me.cy) - (vz * Me.cz))
        c = (px * px) - (2 * px * Me.cx) + (Me.cx * Me.cx) _
        + (py * py) - (2 * py * Me.cy) + (Me.cy * Me.cy) _
        + (pz * pz) - (2 * pz * cz) + (Me.cz * Me.cz) _
        - (Me.radius * Me.radius)
        b2a = (b * b) - (4 * a * c)
        t = -1
        If (b2a >= 0) Then
            i1 = ((-b) - Math.Sqrt(b2a)) / (2 * a)
            i2 = ((-b) + Math.Sqrt(b2a)) / (2 * a)
            ' The nearer root is kept unless it lies behind the origin, in which case the farther
            ' one is used; this is how a ray starting inside the sphere still reports its exit
            ' point.
            If (i1 < i2) AndAlso (i1 > -0.000001) Then t = i1 Else t = i2
            Me.hirtPoint.x = px + (t * vx)
            Me.hirtPoint.y = py + (t * vy)
            Me.hirtPoint.z = pz + (t * vz)
            Me.hitscalar = t
        End If
        Return (t)
    End Function
    ''' <summary>
    ''' The normal is not normalized: for a point on the surface its length equals the radius.
    ''' </summary>
    Public Overrides Sub getNormal(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByRef nx As Double, ByRef ny As Double, ByRef nz As Double)
        nx = x - Me.cx
        ny = y - Me.cy
        nz = z - Me.cz
    End Sub

End Class
End Namespace
