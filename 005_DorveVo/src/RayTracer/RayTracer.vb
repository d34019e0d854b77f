' Recursive ray tracer that holds the scene objects and light points and returns a clamped RGB
' colour for each ray passed to trace_ray. Each call finds the nearest element hit, either by
' testing every element or, when built as optimized, by marching through a uniform grid over the
' x-z plane that Initialize fills beforehand. The element's own shading is blended with
' recursively traced reflected and refracted rays, with depth limited by the shared level counter.
' The top-level call also darkens the result when the first light is blocked. Callers add objects
' and lights, may rotate them, and must call Initialize before tracing in optimized mode.
Option Explicit On


Imports Microsoft.VisualBasic
Imports System
Imports System.Math
Imports System.Drawing
Imports System.Collections

'
'MOTOR GRAFICO DE RAYTRACING
'
'  ALGEBRA -> Clase de algebra vectorial
'  RAYTRACING_OBJECTS -> Clase que define los objetos en 3D (Sphere)
'  RAYTRACER -> Clase RayTracer que trabaja con esferas y luces. Calcula el color de cada punto de la imagen.
'
Namespace RayTracer
Public Class RayTracer
    ''' <summary>
    ''' Maximum recursion depth. level counts the depth of the trace_ray call now running and is
    ''' shared by all nested calls, so every increment must be matched by a decrement on each return
    ''' path.
    ''' </summary>
    Public levels As Integer = 3
    Private level As Integer = 0
    Private objectList, lightsArrayList As ArrayList
    ''' <summary>
    ''' Spatial grid built by Initialize; get_first_intersectionEx reads it directly, so optimized
    ''' tracing requires Initialize to have run first.
    ''' </summary>
    Private oGrid As Grid = Nothing
    Private m_bOptimized As Boolean

    Public Function GeObjectList() As ArrayList
        Return objectList
    End Function
    Public Sub New(ByVal levels As Integer, ByVal bOptimized As Boolean)
        Me.levels = levels
        objectList = New ArrayList
        lightsArrayList = New ArrayList
        Me.m_bOptimized = bOptimized
    End Sub
    ''' <summary>
    ''' Builds the grid and registers each element in the cells its footprint on the x-z plane
    ''' passes through. Only element outlines are entered, so a cell lying wholly inside a sphere's
    ''' circle or inside a triangle's edges gets nothing from that element.
    ''' </summary>
    Public Sub Initialize(ByVal iGridSize As Integer, ByVal fEdge As Double)
        oGrid = New Grid(objectList, iGridSize)
        'Nos traemos los triangulos
        Dim fStepsSize As Double = 0.0
        Dim fMagic As Double = 1
        For Each o As [Object] In objectList
            ' Element types are told apart by their runtime type name, so element kinds other than
            ' Sphere and Triangle are placed in no cell.
            For Each e As ElementBase In o.elementArray
                If e.GetType().Name = "Sphere" Then
                    Dim s As Sphere = CType(e, Sphere)
                    ' The sphere is entered by its outline about its centre in x and z, the plane
                    ' the cells are looked up in.
                    For B As Double = 0 To (2 * Math.PI) Step 0.01
                        Dim x As Double = s.cx + s.radius * Math.Cos(B)
                        Dim z As Double = s.cz + s.radius * Math.Sin(B)
                        Dim c As Cell = Me.oGrid.GetCell(x, z)
                        If Not c Is Nothing Then c.AddObject(e)
                    Next
                ElseIf e.GetType().Name = "Triangle" Then
                    Dim t As Triangle = CType(e, Triangle)
                    Dim vertex As rtPoint() = t.Vertex()
                    Dim v1, v2, v3, v, v4, v5 As rtPoint
                    Dim dLen1, dLen2, dLen3 As Double

                    v1 = New rtPoint(vertex(0).x, vertex(0).y, vertex(0).z)
                    v2 = New rtPoint(vertex(1).x, vertex(1).y, vertex(1).z)
                    v3 = New rtPoint(vertex(2).x, vertex(2).y, vertex(2).z)

                    'Vector V1V2
                    v = Algebra.Vector(v1.x, v1.y, v1.z, v2.x, v2.y, v2.z)

                    'Length
                    dLen1 = Algebra.Length(v.x, v.y, v.z)
                    'Normalize
                    Algebra.Normalize(v.x, v.y, v.z)
                    'Steps
                    If dLen1 < Me.oGrid.m_fCellEdgeSize Then
                        fStepsSize = dLen1 / fMagic
                    Else
                        fStepsSize = Me.oGrid.m_fCellEdgeSize / fMagic
                    End If
                    ' Each edge is walked from its first vertex in steps of one cell edge, or of
                    ' the edge length if that is shorter. For an edge of length 25 and a cell edge
                    ' of 10, the cells under 0, 10 and 20 are entered and the loop stops at 30;
                    ' the end vertex is covered as the start of the next edge.
                    Dim B As New rtPoint(v.x * fStepsSize, v.y * fStepsSize, v.z * fStepsSize)

                    Dim p As New rtPoint(v1.x, v1.y, v1.z)
                    Dim dActy As Double = 0.0
                    While (dActy <= dLen1)
                        Dim c1 As Cell = Me.oGrid.GetCell(p.x, p.z)
                        If Not c1 Is Nothing Then c1.AddObject(t)
                        p.x += B.x
                        p.y += B.y
                        p.z += B.z
                        dActy = Algebra.Distance(v1.x, v1.y, v1.z, p.x, p.y, p.z)
                    End While

                    'Vector V2V3
                    v4 = Algebra.Vector(v2.x, v2.y, v2.z, v3.x, v3.y, v3.z)
                    'Length
                    dLen2 = Algebra.Length(v4.x, v4.y, v4.z)
                    'Normalize
                    Algebra.Normalize(v4.x, v4.y, v4.z)
                    'Steps
                    If (dLen2 < Me.oGrid.m_fCellEdgeSize) Then
                        fStepsSize = dLen2 / fMagic
                    Else
                        fStepsSize = Me.oGrid.m_fCellEdgeSize / fMagic
                    End If
                    ' The second and third edges repeat the same walk, from v2 to v3 and from v3
                    ' back to v1.
                    Dim B2 As New rtPoint(v4.x * fStepsSize, v4.y * fStepsSize, v4.z * fStepsSize)
                    p = New rtPoint(v2.x, v2.y, v2.z)
                    dActy = 0.0
                    While (dActy <= dLen2)
                        Dim c2 As Cell = Me.oGrid.GetCell(p.x, p.z)
                        If Not (c2 Is Nothing) Then c2.AddObject(t)
                        p.x += B2.x
                        p.y += B2.y
                        p.z += B2.z
                        dActy = Algebra.Distance(v2.x, v2.y, v2.z, p.x, p.y, p.z)
                    End While


                    'Vector V3V1
                    v5 = Algebra.Vector(v3.x, v3.y, v3.z, v1.x, v1.y, v1.z)
                    'Length
                    dLen3 = Algebra.Length(v5.x, v5.y, v5.z)
                    'Normalize
                    Algebra.Normalize(v5.x, v5.y, v5.z)
                    'Steps
                    If (dLen3 < Me.oGrid.m_fCellEdgeSize) Then
                        fStepsSize = dLen3 / fMagic
                    Else
                        fStepsSize = Me.oGrid.m_fCellEdgeSize / fMagic
                    End If
                    Dim B3 As New rtPoint(v5.x * fStepsSize, v5.y * fStepsSize, v5.z * fStepsSize)
                    p = New rtPoint(v3.x, v3.y, v3.z)
                    dActy = 0.0
                    While (dActy <= dLen3)
                        Dim c3 As Cell = Me.oGrid.GetCell(p.x, p.z)
                        If Not (c3 Is Nothing) Then c3.AddObject(t)
                        p.x += B3.x
                        p.y += B3.y
                        p.z += B3.z
                        dActy = Algebra.Distance(v3.x, v3.y, v3.z, p.x, p.y, p.z)
                    End While
                End If
            Next
        Next

    End Sub
    Public Sub AddLight(ByRef light As rtPoint)
        lightsArrayList.Add(light)
    End Sub
    ''' <summary>
    ''' Grid-accelerated nearest-hit search. It rejects rays that miss every bounding sphere, then
    ''' steps a point along the ray and tests the elements of each cell it crosses, keeping the
    ''' smallest positive ray parameter over the whole march.
    ''' </summary>
    Private Function get_first_intersectionEx(ByVal shot As Ray) As ElementBase
        Dim fEpsilon As Double = 0.00001
        Dim fMaxDist As Double
        Dim hit As ElementBase = Nothing
        Dim fValDest, fDist, fDistRB, fDistLT, fDistRT, fValAdv As Double
        Dim vDest, vDir, actPoint, vadv As rtPoint
        Dim bHasToExplore As Boolean
        Dim oCellComp As Cell = Nothing
        Dim fMinHitScalar As Double
        Dim oNearest As ElementBase = Nothing
        bHasToExplore = False

        vDir = Algebra.Vector(shot.origin.x, shot.origin.y, shot.origin.z, shot.target.x, shot.target.y, shot.target.z)

        ' Upper bound on how far the marching point may get from the grid's LB corner; with a cell
        ' edge of 10 and m_iCellCount of 20 it is about 282.8.
        fMaxDist = Math.Sqrt(2.0) * Me.oGrid.m_fCellEdgeSize * Me.oGrid.m_iCellCount
        Algebra.Normalize(vDir.x, vDir.y, vDir.z)

        fValAdv = 0

        actPoint = New rtPoint(shot.origin.x, shot.origin.y, shot.origin.z)

        ' Only objects with a bounding sphere can allow the march. If the ray misses all of them,
        ' or no object has one, the ray reports no hit without looking at any cell.
        For iO As Integer = 0 To (objectList.Count - 1)
            Dim o As ObjectBase = CType(objectList.Item(iO), ObjectBase)
            If Not (o.boundingSphere Is Nothing) Then
                Dim fHitScalar As Double = o.boundingSphere.GetIntersect(shot.origin.x, shot.origin.y, shot.origin.z, shot.target.x, shot.target.y, shot.target.z)
                If fHitScalar < 0 Then Continue For
                bHasToExplore = True
            End If
        Next

        If Not bHasToExplore Then Return Nothing

        'MANIOBA: PARA AVANZAR PROYECCION GRID
        fDist = Algebra.Distance(shot.origin.x, shot.origin.y, shot.origin.z, Me.oGrid.ProjectionGridLB.x, Me.oGrid.ProjectionGridLB.y, Me.oGrid.ProjectionGridLB.z)
        fDistLT = Algebra.Distance(shot.origin.x, shot.origin.y, shot.origin.z, Me.oGrid.ProjectionGridLT.x, Me.oGrid.ProjectionGridLT.y, Me.oGrid.ProjectionGridLT.z)
        fDistRB = Algebra.Distance(shot.origin.x, shot.origin.y, shot.origin.z, Me.oGrid.ProjectionGridRB.x, Me.oGrid.ProjectionGridRB.y, Me.oGrid.ProjectionGridRB.z)
        fDistRT = Algebra.Distance(shot.origin.x, shot.origin.y, shot.origin.z, Me.oGrid.ProjectionGridRT.x, Me.oGrid.ProjectionGridRT.y, Me.oGrid.ProjectionGridRT.z)

        ' The march begins along the ray at the distance to the nearest projection-grid corner,
        ' skipping space in front of the grid. A ray starting inside the grid begins at its origin.
        Dim dMagicAdv As Double = Math.Min(fDist, fDistLT)
        dMagicAdv = Math.Min(dMagicAdv, fDistRB)
        dMagicAdv = Math.Min(dMagicAdv, fDistRT)
        If Not (Me.oGrid.GetCell(shot.origin.x, shot.origin.z) Is Nothing) Then dMagicAdv = 0
        vDest = New rtPoint(vDir.x * dMagicAdv, vDir.y * dMagicAdv, vDir.z * dMagicAdv)
        actPoint.x += vDest.x
        actPoint.y += vDest.y
        actPoint.z += vDest.z

        ' The marching step is one eighth of a cell edge, so moves between cells are seen in small
        ' increments; an edge of 8 gives a step of 1.
        fValDest = Me.oGrid.m_fCellEdgeSize / 8
        fMinHitScalar = 10000000000.0

        While fValAdv <= fMaxDist
            Dim oElementArray As List(Of Cell)
            Dim oCellIntermedio As Cell = Nothing
            hit = Nothing
            ' fValAdv is the straight distance from the current point to the LB corner, not the
            ' length travelled, and the loop ends once it exceeds fMaxDist.
            fValAdv = Algebra.Distance(actPoint.x, actPoint.y, actPoint.z, Me.oGrid.ProjectionGridLB.x, Me.oGrid.ProjectionGridLB.y, Me.oGrid.ProjectionGridLB.z)
            vadv = New rtPoint(vDir.x * fValDest, vDir.y * fValDest, vDir.z * fValDest)
            Dim c As Cell = Me.oGrid.GetCell(actPoint.x, actPoint.z)
            ' Points outside the grid just advance one step, which lets a ray that starts before
            ' the grid walk into it.
            If c Is Nothing Then
                actPoint.x += vadv.x
                actPoint.y += vadv.y
                actPoint.z += vadv.z
                Continue While
            End If

            '---------------------------------------------------------------------------------------------------------
            oElementArray = New List(Of Cell)
            oElementArray.Add(c)
            ' Besides the current cell, the march also searches the two cells looked up from the
            ' previous cell's m_i with the current m_j, and the reverse.
            If (Not (oCellComp Is Nothing)) Then
                oCellIntermedio = Me.oGrid.GetCell(oCellComp.m_i, c.m_j) 'CON ESTO VOY BIEN, PERO ME PIERDO ALGUNOS PUNTOS.
                oElementArray.Add(oCellIntermedio) 'COJER CELDAS POR DONDE PASA.
                oCellIntermedio = Me.oGrid.GetCell(c.m_i, oCellComp.m_j)
                oElementArray.Add(oCellIntermedio)
            End If
            oCellComp = c
            '---------------------------------------------------------------------------------------------------------
            For Each oCell As Cell In oElementArray
                For iEACount As Integer = 0 To (oCell.m_Array.Count - 1)
                    Dim o As ElementBase = CType(oCell.m_Array.Item(iEACount), ElementBase)
                    ' Every test uses the whole ray from origin to target, not just the part
                    ' inside the cell, so a hit found from any visited cell competes for the
                    ' minimum. Results within 1e-5 of zero are ignored so a ray does not hit the
                    ' surface it starts on.
                    Dim hitscalar1 As Double = o.GetIntersect(shot.origin.x, shot.origin.y, shot.origin.z, shot.target.x, shot.target.y, shot.target.z)
                    If Math.Abs(hitscalar1) <= fEpsilon Then Continue For
                    If hitscalar1 > 0 Then
                        ' fMinHitScalar starts at 1e10 and keeps the smallest positive t over the
                        ' whole march, so the nearest hit is the result.
                        If hitscalar1 < fMinHitScalar Then
                            fMinHitScalar = hitscalar1
                            hit = o
                            oNearest = o
                        End If
                    End If
                Next
            Next
            oElementArray.Clear()
            actPoint.x += vadv.x
            actPoint.y += vadv.y
            actPoint.z += vadv.z
        End While
        Return oNearest
    End Function

    ''' <summary>
    ''' Brute-force nearest-hit search over every element of every object. Negative parameters count
    ''' as misses and values within 1e-10 of zero are skipped; the element with the smallest
    ''' remaining positive parameter is returned, or Nothing if there is none.
    ''' </summary>
    Private Function get_first_intersection(ByVal shot As Ray) As ElementBase
        Dim o As ObjectBase
        Dim hit As ElementBase = Nothing
        Dim hitscalar, fEpsilon, fMinHitScalar As Double

        fEpsilon = 1.0E-10
        fMinHitScalar = 10000000000.0
        For i As Integer = 0 To (objectList.Count - 1)
            o = CType(objectList.Item(i), ObjectBase)
            For k As Integer = 0 To (o.elementArray.Count - 1)
                Dim h As ElementBase = CType(o.elementArray.Item(k), ElementBase)
                hitscalar = h.GetIntersect(shot.origin.x, shot.origin.y, shot.origin.z, shot.target.x, shot.target.y, shot.target.z)
                If Math.Abs(hitscalar) <= fEpsilon Then Continue For
                If hitscalar > 0 Then
                    If hitscalar < fMinHitScalar Then
                        fMinHitScalar = hitscalar
                        hit = h
                    End If
                End If
            Next
        Next

        Return hit
    End Function
    ''' <summary>
    ''' Returns the colour for one ray, with each channel clamped to 0..255; black means no hit or a
    ''' ray that went too deep.
    ''' </summary>
    Public Function trace_ray(ByVal shot As Ray) As rtPoint
        Dim color As New rtPoint(0.0, 0.0, 0.0)
        Dim reflected_color, refracted_color, sum_color As New rtPoint(0, 0, 0)
        Dim cR, cA As Double

        Me.level += 1

        ' With levels = 3, the primary ray runs at level 1 and two nested bounces run at 2 and 3;
        ' a fourth nested call lands here and returns black after undoing its increment.
        If Me.level > Me.levels Then
            Me.level -= 1
            color.x = 0
            color.y = 0
            color.z = 0
            normalizeColor(color)
            Return color
        End If

        Dim h As ElementBase = Nothing
        If Me.m_bOptimized Then
            h = get_first_intersectionEx(shot)
        Else
            h = get_first_intersection(shot)
        End If

        If Not h Is Nothing Then
            Dim t As Type = h.GetType
            If t.Name.CompareTo("Sphere") = 0 Then
                Dim debug As Integer = 0
                debug += 1
            End If

            ' The element's own shading comes from the lights along the ray direction.
            ' reflected_color and refracted_color stay black unless the material enables them, so
            ' a skipped branch adds nothing.
            color = h.get_rtPoint_color(lightsArrayList, shot.getRay())

            Dim shot_reflected As Ray = Nothing, shot_refracted As Ray = Nothing

            If h.material.reflectance > 0 Then
                shot_reflected = h.get_reflected_ray(shot)
                reflected_color = trace_ray(shot_reflected)
            End If
            If h.material.alpha > 0 Then
                shot_refracted = h.get_refracted_ray(shot)
                refracted_color = trace_ray(shot_refracted)
            End If

            cR = h.material.reflectance
            cA = h.material.alpha
            ' The direct colour is weighted by 1 - reflectance, and the reflected and refracted
            ' colours by reflectance and alpha; colour (200,100,0) with reflectance 0.25,
            ' reflected (40,40,40) and alpha 0 gives (160,85,10). Alpha is not taken off the
            ' direct weight, so sums above 255 are left for normalizeColor to clamp.
            Dim cD As Double = 1.0 - (cR)

            sum_color.x = color.x * cD + (reflected_color.x * cR) + (refracted_color.x * cA)
            sum_color.y = color.y * cD + (reflected_color.y * cR) + (refracted_color.y * cA)
            sum_color.z = color.z * cD + (reflected_color.z * cR) + (refracted_color.z * cA)

            ' level is decremented before the shadow test, so level = 0 there means this was the
            ' top-level call; nested bounces get no shadow test.
            Me.level -= 1

            ' SOMBRAS.
            If h Is Nothing = False AndAlso level = 0 Then
                ' A ray is cast from the first light, so at least one light must have been added,
                ' towards the element's stored hit point. hirtPoint and hitscalar are fields that
                ' GetIntersect writes, as Sphere shows, so they hold the element's most recent
                ' test.
                Dim shot2 As New Ray(Nothing, 1.0)
                shot2.origin = Me.lightsArrayList.Item(0)
                shot2.target = h.hirtPoint
                Dim h2 As ElementBase = Nothing
                If Me.m_bOptimized Then
                    h2 = get_first_intersectionEx(shot2)
                Else
                    h2 = get_first_intersection(shot2)
                End If
                ' Another element with a positive parameter on the light ray counts as blocking
                ' and takes 10% off each channel.
                If Not (h2 Is Nothing) AndAlso Not (h2.Equals(h)) Then
                    If h2.hitscalar > 0 Then
                        sum_color.x *= 0.9
                        sum_color.y *= 0.9
                        sum_color.z *= 0.9
                    End If
                End If
            End If

            normalizeColor(sum_color)
            Return sum_color
        End If
        Me.level -= 1
        normalizeColor(color)
        Return color
    End Function
    ''' <summary>
    ''' Clamps each channel into 0..255 in place, so 300 becomes 255 and -5 becomes 0, ready for a
    ''' byte colour.
    ''' </summary>
    Public Sub normalizeColor(ByRef color As rtPoint)
        'normalize color
        color.x = System.Math.Min(color.x, 255)
        color.y = System.Math.Min(color.y, 255)
        color.z = System.Math.Min(color.z, 255)

        color.x = System.Math.Max(color.x, 0)
        color.y = System.Math.Max(color.y, 0)
        color.z = System.Math.Max(color.z, 0)
    End Sub
    Public Sub AddObject(ByVal oObject As [Object])
        Me.objectList.Add(oObject)
    End Sub
    ''' <summary>
    ''' Each object is rotated through RotateAllVertices and then each of its elements through
    ''' RotateXYZ, in that order; for a Sphere this turns its centre about X, then Y, then Z.
    ''' </summary>
    Public Sub RotateAllObjects(ByVal ax As Double, ByVal ay As Double, ByVal az As Double)
        For iO As Integer = 0 To Me.objectList.Count - 1
            Dim o As ObjectBase = CType(Me.objectList.Item(iO), ObjectBase)
            o.RotateAllVertices(ax, ay, az)

            ' -> Como ya en la funcion anterior los vertices se multiplican por la matriz de rotacion,
            '    se va a rotar dos veces.
            ' -> Para evitarlo, me he planteado hacerlo en la funcion RotateAllVertices(), pero resulta que
            '    no todos los objetos de la lista de objetos son clases Object (por ejemplo, las Spheres),
            '    no soportan ésta función, habría que adaptarlas. Lo he dejado así.
            For iE As Integer = 0 To (o.elementArray.Count - 1)
                Dim e As ElementBase = CType(o.elementArray.Item(iE), ElementBase)
                e.RotateXYZ(ax, ay, az)
            Next
        Next
    End Sub
End Class
End Namespace
