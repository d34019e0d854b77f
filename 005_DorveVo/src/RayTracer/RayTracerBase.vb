Option Explicit On

Imports System.Math
Imports System.Drawing
Imports System.Collections

Namespace RayTracer

''' <summary>A point, vector or colour (x, y, z = red, green, blue in 0..255).</summary>
Public Class rtPoint
    Public x, y, z As Double
    Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double)
        Me.x = x
        Me.y = y
        Me.z = z
    End Sub
End Class

''' <summary>Surface of an element: its colour and how much of a ray it reflects and lets through.</summary>
Public Class Material
    Public color As rtPoint
    Public ambient As Double = 0.2
    Public diffuse As Double = 0.8
    Public reflectance As Double
    Public alpha As Double
    Public refraction As Double = 1.0
    Public Sub New(ByVal r As Double, ByVal g As Double, ByVal b As Double, ByVal reflectance As Double, ByVal alpha As Double, ByVal refraction As Double)
        color = New rtPoint(r, g, b)
        Me.reflectance = reflectance
        Me.alpha = alpha
        Me.refraction = refraction
    End Sub
End Class

''' <summary>
''' A ray from origin through target (the parameter t = 1 is the target). refraction is the index
''' of the medium the ray travels in.
''' </summary>
Public Class Ray
    Public origin As rtPoint
    Public target As rtPoint
    Public m_iLevel As Integer
    Public refraction As Double
    Public Sub New(ByVal origin As rtPoint, ByVal refraction As Double)
        If origin Is Nothing Then origin = New rtPoint(0, 0, 0)
        Me.origin = origin
        Me.target = New rtPoint(0, 0, 0)
        Me.refraction = refraction
    End Sub
    ''' <summary>Unit direction from origin to target.</summary>
    Public Function getRay() As rtPoint
        Dim v As rtPoint = Algebra.Vector(origin.x, origin.y, origin.z, target.x, target.y, target.z)
        Algebra.Normalize(v.x, v.y, v.z)
        Return v
    End Function
End Class

''' <summary>
''' One traceable surface. GetIntersect returns the ray parameter of the hit (or -1) and leaves the
''' hit point in hirtPoint and the parameter in hitscalar.
''' </summary>
Public MustInherit Class ElementBase
    Public material As New Material(200, 200, 200, 0, 0, 1)
    Public imgBitmap As Bitmap
    Public hirtPoint As New rtPoint(0, 0, 0)
    Public hitscalar As Double

    Public MustOverride Function GetIntersect(ByVal px As Double, ByVal py As Double, ByVal pz As Double, ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double
    Public MustOverride Sub getNormal(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByRef nx As Double, ByRef ny As Double, ByRef nz As Double)
    Public MustOverride Sub RotateXYZ(ByVal rx As Double, ByVal ry As Double, ByVal rz As Double)
    Public MustOverride Sub RotateZYX(ByVal rx As Double, ByVal ry As Double, ByVal rz As Double)

    Public Overridable Function getMapColor(ByVal px As Double, ByVal py As Double, ByVal pz As Double) As rtPoint
        Return New rtPoint(material.color.x, material.color.y, material.color.z)
    End Function

    ''' <summary>
    ''' Colour at the hit point: the surface colour (texture or material) times the ambient part
    ''' plus the diffuse part of every light (a light is an rtPoint position).
    ''' </summary>
    Public Function get_rtPoint_color(ByVal lights As ArrayList, ByVal rayDir As rtPoint) As rtPoint
        Dim baseColor As rtPoint = material.color
        If Not imgBitmap Is Nothing Then baseColor = getMapColor(hirtPoint.x, hirtPoint.y, hirtPoint.z)
        Dim nx, ny, nz As Double
        getNormal(hirtPoint.x, hirtPoint.y, hirtPoint.z, nx, ny, nz)
        Algebra.Normalize(nx, ny, nz)
        ' The normal is turned to face the incoming ray.
        If Algebra.Dot3(nx, ny, nz, rayDir.x, rayDir.y, rayDir.z) > 0 Then
            nx = -nx : ny = -ny : nz = -nz
        End If
        Dim f As Double = material.ambient
        For Each l As rtPoint In lights
            Dim L0 As rtPoint = Algebra.Vector(hirtPoint.x, hirtPoint.y, hirtPoint.z, l.x, l.y, l.z)
            Algebra.Normalize(L0.x, L0.y, L0.z)
            f += material.diffuse * Max(0, Algebra.Dot3(nx, ny, nz, L0.x, L0.y, L0.z))
        Next
        Return New rtPoint(baseColor.x * f, baseColor.y * f, baseColor.z * f)
    End Function

    Public Function get_reflected_ray(ByVal shot As Ray) As Ray
        Dim d As rtPoint = shot.getRay()
        Dim nx, ny, nz, ox, oy, oz As Double
        getNormal(hirtPoint.x, hirtPoint.y, hirtPoint.z, nx, ny, nz)
        Algebra.Normalize(nx, ny, nz)
        Algebra.Reflect(d.x, d.y, d.z, nx, ny, nz, ox, oy, oz)
        Return NewRay(-ox, -oy, -oz, shot.refraction, shot)
    End Function

    Public Function get_refracted_ray(ByVal shot As Ray) As Ray
        Dim d As rtPoint = shot.getRay()
        Dim nx, ny, nz, ox, oy, oz As Double
        getNormal(hirtPoint.x, hirtPoint.y, hirtPoint.z, nx, ny, nz)
        Algebra.Normalize(nx, ny, nz)
        Dim n2 As Double = material.refraction
        If Algebra.Dot3(nx, ny, nz, d.x, d.y, d.z) > 0 Then
            ' Leaving the element: the normal is turned and the ray goes back to air.
            nx = -nx : ny = -ny : nz = -nz
            n2 = 1.0
        End If
        Algebra.Refract(shot.refraction, n2, d.x, d.y, d.z, nx, ny, nz, ox, oy, oz)
        If Double.IsNaN(ox) Then
            ox = d.x : oy = d.y : oz = d.z
        End If
        Return NewRay(ox, oy, oz, n2, shot)
    End Function

    Private Function NewRay(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double, ByVal refraction As Double, ByVal shot As Ray) As Ray
        Dim r As New Ray(New rtPoint(hirtPoint.x, hirtPoint.y, hirtPoint.z), refraction)
        r.target = New rtPoint(hirtPoint.x + dx, hirtPoint.y + dy, hirtPoint.z + dz)
        r.m_iLevel = shot.m_iLevel + 1
        Return r
    End Function
End Class

''' <summary>A triangle over three vertices (shared with its object).</summary>
Public Class Triangle
    Inherits ElementBase
    Private m_Vertex(2) As rtPoint
    Public Sub New(ByVal v1 As rtPoint, ByVal v2 As rtPoint, ByVal v3 As rtPoint, ByVal mat As Material)
        m_Vertex(0) = v1 : m_Vertex(1) = v2 : m_Vertex(2) = v3
        If Not mat Is Nothing Then material = mat
    End Sub
    Public Function Vertex() As rtPoint()
        Return m_Vertex
    End Function
    ''' <summary>Möller–Trumbore intersection; -1 when the ray misses.</summary>
    Public Overrides Function GetIntersect(ByVal px As Double, ByVal py As Double, ByVal pz As Double, ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double
        Dim dx As Double = x - px, dy As Double = y - py, dz As Double = z - pz
        Dim e1 As rtPoint = Algebra.Vector(m_Vertex(0).x, m_Vertex(0).y, m_Vertex(0).z, m_Vertex(1).x, m_Vertex(1).y, m_Vertex(1).z)
        Dim e2 As rtPoint = Algebra.Vector(m_Vertex(0).x, m_Vertex(0).y, m_Vertex(0).z, m_Vertex(2).x, m_Vertex(2).y, m_Vertex(2).z)
        Dim hx, hy, hz, qx, qy, qz As Double
        Algebra.Cross3(dx, dy, dz, e2.x, e2.y, e2.z, hx, hy, hz)
        Dim a As Double = Algebra.Dot3(e1.x, e1.y, e1.z, hx, hy, hz)
        If Abs(a) < 0.0000000001 Then Return -1
        Dim f As Double = 1 / a
        Dim sx As Double = px - m_Vertex(0).x, sy As Double = py - m_Vertex(0).y, sz As Double = pz - m_Vertex(0).z
        Dim u As Double = f * Algebra.Dot3(sx, sy, sz, hx, hy, hz)
        If u < 0 Or u > 1 Then Return -1
        Algebra.Cross3(sx, sy, sz, e1.x, e1.y, e1.z, qx, qy, qz)
        Dim v As Double = f * Algebra.Dot3(dx, dy, dz, qx, qy, qz)
        If v < 0 Or u + v > 1 Then Return -1
        Dim t As Double = f * Algebra.Dot3(e2.x, e2.y, e2.z, qx, qy, qz)
        hirtPoint.x = px + t * dx : hirtPoint.y = py + t * dy : hirtPoint.z = pz + t * dz
        hitscalar = t
        Return t
    End Function
    Public Overrides Sub getNormal(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByRef nx As Double, ByRef ny As Double, ByRef nz As Double)
        Dim e1 As rtPoint = Algebra.Vector(m_Vertex(0).x, m_Vertex(0).y, m_Vertex(0).z, m_Vertex(1).x, m_Vertex(1).y, m_Vertex(1).z)
        Dim e2 As rtPoint = Algebra.Vector(m_Vertex(0).x, m_Vertex(0).y, m_Vertex(0).z, m_Vertex(2).x, m_Vertex(2).y, m_Vertex(2).z)
        Algebra.Cross3(e1.x, e1.y, e1.z, e2.x, e2.y, e2.z, nx, ny, nz)
    End Sub
    Public Overrides Sub RotateXYZ(ByVal rx As Double, ByVal ry As Double, ByVal rz As Double)
        For Each p As rtPoint In m_Vertex
            Algebra.RotX(rx, p.y, p.z)
            Algebra.RotY(ry, p.x, p.z)
            Algebra.RotZ(rz, p.x, p.y)
        Next
    End Sub
    Public Overrides Sub RotateZYX(ByVal rx As Double, ByVal ry As Double, ByVal rz As Double)
        For Each p As rtPoint In m_Vertex
            Algebra.RotZ(rz, p.x, p.y)
            Algebra.RotY(ry, p.x, p.z)
            Algebra.RotX(rx, p.y, p.z)
        Next
    End Sub
End Class

''' <summary>
''' A traceable object: its elements, its vertices and a sphere that bounds them (used to skip
''' rays that cannot reach it).
''' </summary>
Public MustInherit Class ObjectBase
    Public elementArray As New ArrayList
    Public vertexArray As New ArrayList
    Public boundingSphere As Sphere

    Public Sub RotateAllVertices(ByVal ax As Double, ByVal ay As Double, ByVal az As Double)
        For Each p As rtPoint In vertexArray
            Algebra.RotX(ax, p.y, p.z)
            Algebra.RotY(ay, p.x, p.z)
            Algebra.RotZ(az, p.x, p.y)
        Next
        If Not boundingSphere Is Nothing Then boundingSphere.RotateXYZ(ax, ay, az)
    End Sub

    ''' <summary>Sphere about the centre of the vertices reaching the farthest one.</summary>
    Public Sub UpdateBoundingSphere()
        If vertexArray.Count = 0 Then Exit Sub
        Dim cx, cy, cz, r As Double
        For Each p As rtPoint In vertexArray
            cx += p.x : cy += p.y : cz += p.z
        Next
        cx /= vertexArray.Count : cy /= vertexArray.Count : cz /= vertexArray.Count
        For Each p As rtPoint In vertexArray
            r = Max(r, Algebra.Distance(cx, cy, cz, p.x, p.y, p.z))
        Next
        boundingSphere = New Sphere(cx, cy, cz, r, Nothing)
    End Sub
End Class

''' <summary>An object built from vertices and triangles, or holding spheres.</summary>
Public Class [Object]
    Inherits ObjectBase
End Class

''' <summary>One square cell of the grid (column m_i along x, row m_j along z).</summary>
Public Class Cell
    Public m_i, m_j As Integer
    Public m_Array As New ArrayList
    Public Sub New(ByVal i As Integer, ByVal j As Integer)
        m_i = i : m_j = j
    End Sub
    Public Sub AddObject(ByVal e As ElementBase)
        If Not m_Array.Contains(e) Then m_Array.Add(e)
    End Sub
End Class

''' <summary>
''' Square grid of iGridSize x iGridSize cells over the x-z extent of all vertices of the objects;
''' the projection corners are the grid corners at y = 0.
''' </summary>
Public Class Grid
    Public m_fCellEdgeSize As Double
    Public m_iCellCount As Integer
    Public ProjectionGridLB, ProjectionGridLT, ProjectionGridRB, ProjectionGridRT As rtPoint
    Private m_Cells(,) As Cell
    Private m_xMin, m_zMin As Double

    Public Sub New(ByVal objectList As ArrayList, ByVal iGridSize As Integer)
        Dim xMin As Double = Double.MaxValue, xMax As Double = Double.MinValue
        Dim zMin As Double = Double.MaxValue, zMax As Double = Double.MinValue
        For Each o As ObjectBase In objectList
            If Not o.boundingSphere Is Nothing Then
                With o.boundingSphere
                    xMin = Min(xMin, .cx - .radius) : xMax = Max(xMax, .cx + .radius)
                    zMin = Min(zMin, .cz - .radius) : zMax = Max(zMax, .cz + .radius)
                End With
                ' Spheres are also entered by their outline about their centre (RayTracer.Initialize).
                For Each el As ElementBase In o.elementArray
                    If TypeOf el Is Sphere Then
                        Dim sp As Sphere = CType(el, Sphere)
                        xMin = Min(xMin, sp.cx - sp.radius) : xMax = Max(xMax, sp.cx + sp.radius) : zMin = Min(zMin, sp.cz - sp.radius) : zMax = Max(zMax, sp.cz + sp.radius)
                    End If
                Next
            End If
        Next
        If xMin > xMax Then xMin = -1 : xMax = 1 : zMin = -1 : zMax = 1
        m_iCellCount = Math.Max(1, iGridSize)
        m_fCellEdgeSize = Max(Max(xMax - xMin, zMax - zMin), 0.000001) / m_iCellCount
        m_xMin = xMin : m_zMin = zMin
        ReDim m_Cells(m_iCellCount - 1, m_iCellCount - 1)
        For i As Integer = 0 To m_iCellCount - 1
            For j As Integer = 0 To m_iCellCount - 1
                m_Cells(i, j) = New Cell(i, j)
            Next
        Next
        Dim e As Double = m_fCellEdgeSize * m_iCellCount
        ProjectionGridLB = New rtPoint(xMin, 0, zMin)
        ProjectionGridLT = New rtPoint(xMin, 0, zMin + e)
        ProjectionGridRB = New rtPoint(xMin + e, 0, zMin)
        ProjectionGridRT = New rtPoint(xMin + e, 0, zMin + e)
    End Sub

    Public Function GetCell(ByVal x As Double, ByVal z As Double) As Cell
        Dim i As Integer = CInt(Floor((x - m_xMin) / m_fCellEdgeSize))
        Dim j As Integer = CInt(Floor((z - m_zMin) / m_fCellEdgeSize))
        If i < 0 Or j < 0 Or i >= m_iCellCount Or j >= m_iCellCount Then Return Nothing
        Return m_Cells(i, j)
    End Function

    Public Function GetCell(ByVal i As Integer, ByVal j As Integer) As Cell
        If i < 0 Or j < 0 Or i >= m_iCellCount Or j >= m_iCellCount Then Return Nothing
        Return m_Cells(i, j)
    End Function
End Class

End Namespace
