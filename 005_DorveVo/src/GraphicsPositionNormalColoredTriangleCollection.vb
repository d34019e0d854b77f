' Keeps a set of colored, lit triangles for a Direct3D device and stores every corner in a shared
' vertex collection. For each triangle number it records the key of the first corner, and the code
' reads the other two corners at that key plus 1 and plus 2. Triangles are added one at a time or
' from 1-based arrays; each gets the next number and an unselected flag, and removing a triangle
' drops its three corners, its number and its flag. RefreshBuffer pushes the selection flags and
' texture settings into the vertex collection, whose buffers VBTriangles and
' VBTrianglesForSelection expose. The hit tests and PrepareSortedList walk triangles in ascending
' number order, and FindMaxMin must run before Max and Min are read.
Option Strict On
Option Explicit On
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D

Public Class GraphicsPositionNormalColoredTriangleCollection


    Private m_D3DDev As Device
    ''' <summary>
    ''' Maps each triangle number to the vertex key of its first corner; the sorted keys give the
    ''' triangle order used by every loop over triangles.
    ''' </summary>
    Private m_StartingPointIndex As New SortedDictionary(Of Integer, Integer)
    ''' <summary>
    ''' One selection flag per live triangle, kept in the same ascending order as the keys of
    ''' m_StartingPointIndex, so a flag's position is the count of smaller triangle numbers still
    ''' present.
    ''' </summary>
    Private m_Selected As New List(Of Boolean)
    ''' <summary>
    ''' Next triangle number to hand out; it only grows, so the numbers of removed triangles are
    ''' never handed out again.
    ''' </summary>
    Private m_CurrentIndex As Integer
    ''' <summary>
    ''' Count of set flags, recomputed only by RefreshBuffer.
    ''' </summary>
    Private m_SelectedTriangles As Integer
    Private m_GraphicsPositionNormalColoredVertices As GraphicsPositionNormalColoredVertexCollection
    Private m_texture As Texture
    Private m_UseTexture As Boolean
    Private m_UseTextureMetallicEffect As Boolean
    ''' <summary>
    ''' Passed to the vertex collection on each RefreshBuffer; changed only by LoadTexture, together
    ''' with a new texture.
    ''' </summary>
    Private m_LengthFactor As Double = 1
    ''' <summary>
    ''' Max, Min and centroid use slots 1 to 3 for X, Y and Z; slot 0 stays unused.
    ''' </summary>
    Private m_Max() As Double
    Private m_Min() As Double
    Private m_Centroid() As Double
    ''' <summary>
    ''' Filled by PrepareSortedList with triangle numbers ordered by distance, nearest first.
    ''' </summary>
    Public SortedList() As Integer

    ''' <summary>
    ''' Computed on the first read only; after later changes to the vertices the values stay as they
    ''' were until FindMaxMin runs again.
    ''' </summary>
    Default Public ReadOnly Property Centriod(ByVal Index As Integer) As Double
        Get
            If m_Centroid Is Nothing Then
                FindMaxMin()
            End If
            Return m_Centroid(Index)
        End Get
    End Property
    ''' <summary>
    ''' Reads the array filled by FindMaxMin, which must have run first, since this property does
    ''' not fill it.
    ''' </summary>
    Public ReadOnly Property Max(ByVal Index As Integer) As Double
        Get
            Return m_Max(Index)
        End Get
    End Property
    Public ReadOnly Property Min(ByVal Index As Integer) As Double
        Get
            Return m_Min(Index)
        End Get
    End Property

    Private Property LengthFactor() As Double
        Get
            Return m_LengthFactor
        End Get
        Set(ByVal value As Double)
            m_LengthFactor = value
        End Set
    End Property


    Public Property Texture() As Texture
        Get
            Return m_texture
        End Get
        Set(ByVal value As Texture)
            m_texture = value
        End Set
    End Property

    ''' <summary>
    ''' Passed to the vertex collection by RefreshBuffer, together with the texture and the length
    ''' factor.
    ''' </summary>
    Public Property UseTexture() As Boolean
        Get
            Return m_UseTexture
        End Get
        Set(ByVal value As Boolean)
            m_UseTexture = value
        End Set
    End Property

    Public Property UseTextureMetalicEfect() As Boolean
        Get
            Return m_UseTextureMetallicEffect
        End Get
        Set(ByVal value As Boolean)
            m_UseTextureMetallicEffect = value
        End Set
    End Property

    ''' <summary>
    ''' The buffers are built by the vertex collection and reflect the current triangles and flags
    ''' only after RefreshBuffer.
    ''' </summary>
    Public ReadOnly Property VBTriangles() As VertexBuffer
        Get
            Return m_GraphicsPositionNormalColoredVertices.vbTriangles
        End Get
    End Property
    Public ReadOnly Property VBTrianglesForSelection() As VertexBuffer
        Get
            Return m_GraphicsPositionNormalColoredVertices.vbTrianglesForSelection
        End Get
    End Property

    Public ReadOnly Property Vertices() As SortedDictionary(Of Integer, CustomVertex.PositionNormalColored)
        Get
            Return m_GraphicsPositionNormalColoredVertices.Vertices
        End Get
    End Property


    Public ReadOnly Property SelectedTriangles() As Integer
        Get
            Return m_SelectedTriangles
        End Get
    End Property

    Public Sub New(ByVal CurrentD3DDev As Device)
        ' The vertex collection shares the device, which the hit tests also use for projection.
        m_GraphicsPositionNormalColoredVertices = New GraphicsPositionNormalColoredVertexCollection(CurrentD3DDev)
        m_D3DDev = CurrentD3DDev
    End Sub
    ''' <summary>
    ''' Adds the three corners in order and gives the triangle the next number, mapped to the first
    ''' corner's key. Example: on an empty collection the first call returns 0 and the second
    ''' returns 1.
    ''' </summary>
    Public Function AddOneTriangle(ByVal x1 As Single, ByVal y1 As Single, ByVal z1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal z2 As Single, ByVal x3 As Single, ByVal y3 As Single, ByVal z3 As Single, _
                     ByVal nx1 As Single, ByVal ny1 As Single, ByVal nz1 As Single, ByVal nx2 As Single, ByVal ny2 As Single, ByVal nz2 As Single, ByVal nx3 As Single, ByVal ny3 As Single, ByVal nz3 As Single, _
                     ByVal color1 As Integer, ByVal color2 As Integer, ByVal color3 As Integer) As Integer

        'color1, color2 and color3 are RGB coded colors = integers

        Dim index1 As Integer
        Dim index2 As Integer
        Dim index3 As Integer

        index1 = m_GraphicsPositionNormalColoredVertices.AddOneVertex(x1, y1, z1, nx1, ny1, nz1, color1)
        index2 = m_GraphicsPositionNormalColoredVertices.AddOneVertex(x2, y2, z2, nx2, ny2, nz2, color2)
        index3 = m_GraphicsPositionNormalColoredVertices.AddOneVertex(x3, y3, z3, nx3, ny3, nz3, color3)
        ' Incremented before use, so the returned number is the value m_CurrentIndex had on entry.
        m_CurrentIndex = m_CurrentIndex + 1
        m_StartingPointIndex.Add(m_CurrentIndex - 1, index1)
        m_Selected.Add(False)
        Return m_CurrentIndex - 1
    End Function
    ''' <summary>
    ''' Reads corners from 1-based arrays, three consecutive entries per triangle: triangle 1 uses
    ''' entries 1 to 3 and triangle 2 uses 4 to 6. The returned array is also 1-based. Example:
    ''' TotalPoints 6 on a collection that has handed out 0 to 4 returns {0, 5, 6}, slot 0 holding
    ''' the default.
    ''' </summary>
    Public Function AddTriangles(ByVal TotalPoints As Integer, _
                                              ByVal x() As Single, ByVal y() As Single, ByVal z() As Single, _
                                              ByVal nx() As Single, ByVal ny() As Single, ByVal nz() As Single, _
                                              ByVal Color() As Integer) As Integer()

        'color() are RGB coded colors = integers



        Dim i As Integer
        Dim index1 As Integer
        Dim index2 As Integer
        Dim index3 As Integer
        ' CType rounds the quotient to the nearest integer, so TotalPoints should be a multiple of
        ' 3 for the loop to match the arrays.
        Dim AddedTriangles(CType(TotalPoints / 3, Integer)) As Integer
        Dim K As Integer = 0

        For i = 1 To CType(TotalPoints / 3, Integer)
            K = K + 1
            index1 = m_GraphicsPositionNormalColoredVertices.AddOneVertex(x(K), y(K), z(K), nx(K), ny(K), nz(K), Color(K))
            K = K + 1
            index2 = m_GraphicsPositionNormalColoredVertices.AddOneVertex(x(K), y(K), z(K), nx(K), ny(K), nz(K), Color(K))
            K = K + 1
            index3 = m_GraphicsPositionNormalColoredVertices.AddOneVertex(x(K), y(K), z(K), nx(K), ny(K), nz(K), Color(K))
            m_CurrentIndex = m_CurrentIndex + 1
            m_StartingPointIndex.Add(m_CurrentIndex - 1, index1)
            m_Selected.Add(False)
            AddedTriangles(i) = m_CurrentIndex - 1
        Next
        Return AddedTriangles
    End Function
    ''' <summary>
    ''' Looks up by vertex key, not by triangle number.
    ''' </summary>
    Public Function GetPositionNormalColoredVertex(ByVal i As Integer) As CustomVertex.PositionNormalColored
        Return m_GraphicsPositionNormalColoredVertices.Vertices(i)
    End Function
    Public Function GetTotalVertices() As Integer
        Return m_GraphicsPositionNormalColoredVertices.GetTotalVertices()
    End Function


    ''' <summary>
    ''' Counts the set flags, then hands the count, the flags in triangle order, the texture switch,
    ''' the texture and the length factor to the vertex collection to rebuild its buffers. Example:
    ''' flags False, True, True give K = 2, so SelectedTriangles becomes 2.
    ''' </summary>
    Public Function RefreshBuffer() As Boolean

        Dim i As Integer
        Dim Selectedvertices() As Boolean
        Dim K As Integer = 0


        SelectedVertices = m_Selected.ToArray
        K = 0
        m_SelectedTriangles = 0
        For i = 0 To UBound(SelectedVertices)
            If SelectedVertices(i) Then K = K + 1
        Next i
        m_SelectedTriangles = K

        m_GraphicsPositionNormalColoredVertices.RefreshBuffer(K, SelectedVertices, m_UseTexture, Texture, LengthFactor)

        Return True
    End Function
    ''' <summary>
    ''' Works like the other overload, but with one 1-based array per corner coordinate, normal and
    ''' color; entry i of every array belongs to triangle i. The returned numbers sit in slots 1 to
    ''' TotalTriangles.
    ''' </summary>
    Public Function AddTriangles(ByVal TotalTriangles As Integer, _
                                ByVal x1() As Single, ByVal y1() As Single, ByVal z1() As Single, _
                                ByVal x2() As Single, ByVal y2() As Single, ByVal z2() As Single, _
                                ByVal x3() As Single, ByVal y3() As Single, ByVal z3() As Single, _
                                ByVal nx1() As Single, ByVal ny1() As Single, ByVal nz1() As Single, _
                                ByVal nx2() As Single, ByVal ny2() As Single, ByVal nz2() As Single, _
                                ByVal nx3() As Single, ByVal ny3() As Single, ByVal nz3() As Single, _
                                ByVal color1() As Integer, ByVal Color2() As Integer, ByVal color3() As Integer) As Integer()
        'color1, color2, color3 are RGB color defined vertices and are passed in integer format

        Dim i As Integer
        Dim index1 As Integer
        Dim index2 As Integer
        Dim index3 As Integer
        Dim AddedTriangles(TotalTriangles) As Integer

        For i = 1 To TotalTriangles
            index1 = m_GraphicsPositionNormalColoredVertices.AddOneVertex(x1(i), y1(i), z1(i), nx1(i), ny1(i), nz1(i), color1(i))
            index2 = m_GraphicsPositionNormalColoredVertices.AddOneVertex(x2(i), y2(i), z2(i), nx2(i), ny2(i), nz2(i), Color2(i))
            index3 = m_GraphicsPositionNormalColoredVertices.AddOneVertex(x3(i), y3(i), z3(i), nx3(i), ny3(i), nz3(i), color3(i))
            m_CurrentIndex = m_CurrentIndex + 1
            m_StartingPointIndex.Add(m_CurrentIndex - 1, index1)
            m_Selected.Add(False)
            AddedTriangles(i) = m_CurrentIndex - 1
        Next
        Return AddedTriangles
    End Function
    ''' <summary>
    ''' Removes the triangle with the given number: its three corner keys, its mapping and its flag.
    ''' For a number not present, the SortedDictionary lookup throws KeyNotFoundException before
    ''' anything is removed.
    ''' </summary>
    Public Function RemoveTriangle(ByVal Index As Integer) As Boolean
        Dim startingIndex As Integer

        startingIndex = m_StartingPointIndex.Item(Index)
        m_GraphicsPositionNormalColoredVertices.RemoveVertex(startingIndex)
        m_GraphicsPositionNormalColoredVertices.RemoveVertex(startingIndex + 1)
        m_GraphicsPositionNormalColoredVertices.RemoveVertex(startingIndex + 2)
        m_StartingPointIndex.Remove(Index)
        ' Runs after the key is gone, so the count of smaller remaining numbers is the position
        ' the removed flag held. Example: with numbers 0, 1 and 2, removing 1 leaves one smaller
        ' key, so the flag at position 1 goes.
        m_Selected.RemoveAt(m_StartingPointIndex.Keys.Where(Function(k) k < Index).Count())
        Return True
    End Function
    ''' <summary>
    ''' Removes the triangles numbered Index(1) to Index(TotalLines) one after another, in the same
    ''' way as RemoveTriangle. A number listed twice throws on its second lookup, after the earlier
    ''' removals have already been made.
    ''' </summary>
    Public Function RemoveTriangles(ByVal TotalLines As Integer, ByVal Index() As Integer) As Boolean
        Dim i As Integer
        Dim startingIndex As Integer
        For i = 1 To TotalLines
            startingIndex = m_StartingPointIndex.Item(Index(i))
            m_GraphicsPositionNormalColoredVertices.RemoveVertex(startingIndex)
            m_GraphicsPositionNormalColoredVertices.RemoveVertex(startingIndex + 1)
            m_GraphicsPositionNormalColoredVertices.RemoveVertex(startingIndex + 2)
            m_StartingPointIndex.Remove(Index(i))
            m_Selected.RemoveAt(m_StartingPointIndex.Keys.Where(Function(k) k < Index(i)).Count())
        Next
        Return True
    End Function
    ''' <summary>
    ''' Indexes the flag list by position, which equals the triangle number as long as no triangle
    ''' has been removed.
    ''' </summary>
    Public Property TriangleSelected(ByVal index As Integer) As Boolean
        Get
            Return m_Selected(index)
        End Get
        Set(ByVal value As Boolean)
            m_Selected(index) = value
        End Set
    End Property
    ''' <summary>
    ''' Builds a texture from the bitmap with generated mipmaps in the managed pool and stores the
    ''' length factor that RefreshBuffer passes on.
    ''' </summary>
    Public Function LoadTexture(ByVal Image As System.Drawing.Bitmap, ByVal LengthFactor As Double) As Boolean
        Try
            ' If the texture cannot be created the function returns False, and both the old
            ' texture and the old length factor are kept, since m_LengthFactor is assigned
            ' afterwards.
            Dim newTexture As Texture = New Texture(m_D3DDev, Image, Usage.AutoGenerateMipMap, Pool.Managed)
            If m_texture IsNot Nothing Then m_texture.Dispose()
            m_texture = newTexture
            m_LengthFactor = LengthFactor
            Return True
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Ranks triangles by the distance from the point (Inx, inY, InZ) to each triangle's centroid,
    ''' the mean of its three corners. Example: distances 5 and 2 for triangles 0 and 1 give
    ''' SortedList {1, 0}.
    ''' </summary>
    Public Function PrepareSortedList(ByVal Inx As Double, ByVal inY As Double, ByVal InZ As Double) As Boolean
        Dim i As Integer
        Dim value As Integer
        Dim x1 As CustomVertex.PositionNormalColored
        Dim x2 As CustomVertex.PositionNormalColored
        Dim x3 As CustomVertex.PositionNormalColored
        Dim N As Integer
        ' Counts vertices, so after removals this stays three times the number of live triangles.
        N = m_GraphicsPositionNormalColoredVertices.Vertices.Count
        ' Both arrays get one slot per triangle, from slot 0. CType rounds, so N is expected to be
        ' a multiple of 3.
        Dim difference() As Double = New Double(CType(N / 3, Integer) - 1) {}
        ReDim SortedList(CType(N / 3, Integer) - 1)

        ' Runs after the ReDim, so with no vertices SortedList is left empty.
        If N = 0 Then Exit Function

        value = -1
        ' Walks each triangle from its starting key, its corners being that key and the next two;
        ' value numbers the triangles from 0, in the order TriangleSelected uses.
        For Each i In m_StartingPointIndex.Values
            x1 = m_GraphicsPositionNormalColoredVertices.Vertices(i)
            x2 = m_GraphicsPositionNormalColoredVertices.Vertices(i + 1)
            x3 = m_GraphicsPositionNormalColoredVertices.Vertices(i + 2)
            value = value + 1

            ' Euclidean distance from the given point to the mean of the three corner positions.
            difference(value) = System.Math.Sqrt(((Inx - ((x1.X + x2.X + x3.X) / 3)) ^ 2) + ((inY - ((x1.Y + x2.Y + x3.Y) / 3)) ^ 2) + ((InZ - ((x1.Z + x2.Z + x3.Z) / 3)) ^ 2))
            SortedList(value) = value
        Next
        ' Sorts both arrays by distance, so SortedList holds the triangle numbers nearest first.
        Array.Sort(difference, SortedList)
    End Function
    ''' <summary>
    ''' Scans every vertex once, seeding max and min from the first one, and sums the positions for
    ''' the centroid. With no vertices the three arrays stay at zero.
    ''' </summary>
    Public Function FindMaxMin() As Boolean
        Dim i As Integer
        Dim x1 As CustomVertex.PositionNormalColored
        ReDim m_Max(3)
        ReDim m_Min(3)
        ReDim m_Centroid(3)
        Dim TotalX As Double
        Dim TotalY As Double
        Dim TotalZ As Double
        ' Vertices are taken in key order by position, as removed triangles leave gaps in the keys.
        Dim AllVertices() As CustomVertex.PositionNormalColored = m_GraphicsPositionNormalColoredVertices.Vertices.Values.ToArray()

        For i = 0 To m_GraphicsPositionNormalColoredVertices.Vertices.Count - 1
            x1 = AllVertices(i)
            If i = 0 Then

                m_Max(1) = x1.X
                m_Max(2) = x1.Y
                m_Max(3) = x1.Z

                m_Min(1) = x1.X
                m_Min(2) = x1.Y
                m_Min(3) = x1.Z

            End If
            If m_Max(1) < x1.X Then m_Max(1) = x1.X
            If m_Max(2) < x1.Y Then m_Max(2) = x1.Y
            If m_Max(3) < x1.Z Then m_Max(3) = x1.Z

            If m_Min(1) > x1.X Then m_Min(1) = x1.X
            If m_Min(2) > x1.Y Then m_Min(2) = x1.Y
            If m_Min(3) > x1.Z Then m_Min(3) = x1.Z
            TotalX = TotalX + x1.X
            TotalY = TotalY + x1.Y
            TotalZ = TotalZ + x1.Z

        Next

        ' Guards the division when there are no vertices.
        If m_GraphicsPositionNormalColoredVertices.Vertices.Count > 0 Then
            m_Centroid(1) = TotalX / m_GraphicsPositionNormalColoredVertices.Vertices.Count
            m_Centroid(2) = TotalY / m_GraphicsPositionNormalColoredVertices.Vertices.Count
            m_Centroid(3) = TotalZ / m_GraphicsPositionNormalColoredVertices.Vertices.Count
        End If

    End Function

    ' Type of Hit test - minDistance for each line instead of the whole thing...
    Public Function PerformHitTest(ByVal x As Integer, ByVal y As Integer, ByRef minDistance As Double) As Boolean
        'NOTE: To perform a hit test along the cursor you only have to pass the mouse
        'coordinates x, y. minDistance is used if more than one triangle is detected
        'and this parameter receives the depth of the nearest detected triangle.
        Dim hit As Boolean = False
        ' Projects each triangle's corners to screen space with the device's current viewport,
        ' projection, view and world transforms, then tests the cursor with PointInTriangle. The
        ' result therefore depends on the transforms that are set when this is called.
        Dim i As Integer
        ' Same walk from each triangle's starting key as PrepareSortedList.
        For Each i In m_StartingPointIndex.Values
            Dim vertex1 As CustomVertex.PositionNormalColored = m_GraphicsPositionNormalColoredVertices.Vertices(i)
            Dim vertex2 As CustomVertex.PositionNormalColored = m_GraphicsPositionNormalColoredVertices.Vertices(i + 1)
            Dim vertex3 As CustomVertex.PositionNormalColored = m_GraphicsPositionNormalColoredVertices.Vertices(i + 2)
            Dim triHit As Boolean = False
            Dim v1 As New Vector3(vertex1.X, vertex1.Y, vertex1.Z)
            v1.Project(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)
            Dim x1 As Single = v1.X
            Dim y1 As Single = v1.Y
            Dim z1 As Single = v1.Z
            'Second Point
            Dim v2 As New Vector3(vertex2.X, vertex2.Y, vertex2.Z)
            v2.Project(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)
            Dim x2 As Single = v2.X
            Dim y2 As Single = v2.Y
            Dim z2 As Single = v2.Z
            'Third Point
            Dim v3 As New Vector3(vertex3.X, vertex3.Y, vertex3.Z)
            v3.Project(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)
            Dim x3 As Single = v3.X
            Dim y3 As Single = v3.Y
            Dim z3 As Single = v3.Z

            ' Only the projected x and y take part in the test; z is the projected depth, kept for
            ' minDistance.
            triHit = PointInTriangle(x1, y1, x2, y2, x3, y3, x, y)
            ' The first hit seeds minDistance from its own corners, ignoring the caller's value,
            ' and later hits can only lower it; with no hit minDistance is left unchanged.
            ' Example: hits with depths 0.4, 0.6, 0.5 and then 0.3, 0.7, 0.8 give 0.3.
            If triHit Then
                'Get the nearest distance - set minDistance if needed
                If hit = False Then
                    minDistance = System.Math.Min(z1, z2)
                    minDistance = System.Math.Min(minDistance, z3)
                Else
                    minDistance = System.Math.Min(minDistance, z1)
                    minDistance = System.Math.Min(minDistance, z2)
                    minDistance = System.Math.Min(minDistance, z3)
                End If

                hit = True
            End If
        Next
        Return hit
    End Function

    ' Type of Hit test - for rectangles
    Public Function PerformHitTest(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Boolean
        '**************************************************
        'Purpose: Find if vertices within the rectangle
        'Inputs:  Coordinates of each corner
        'Outputs: Boolean - if contains any
        '**************************************************
        Dim hit As Boolean = False
        Dim i As Integer
        Dim Rectangle1 As New System.Drawing.Rectangle
        ' InsideTest is set when the first corner is greater than or equal to the second in both x
        ' and y. In that case every triangle must lie wholly inside the rectangle; otherwise any
        ' triangle that touches the rectangle counts.
        Dim InsideTest As Boolean = True
        If x1 < x2 Or y1 < y2 Then InsideTest = False
        Dim MinX As Integer
        Dim MaxX As Integer
        Dim MinY As Integer
        Dim MaxY As Integer
        MinX = CInt(System.Math.Min(x1, x2))
        MaxX = CInt(System.Math.Max(x1, x2))
        MinY = CInt(System.Math.Min(y1, y2))
        MaxY = CInt(System.Math.Max(y1, y2))
        ' Normalized so the rectangle starts at its smaller corner whatever the drag direction.
        Rectangle1 = New System.Drawing.Rectangle(MinX, MinY, MaxX - MinX, MaxY - MinY)
        For Each i In m_StartingPointIndex.Values
            Dim vertex1 As CustomVertex.PositionNormalColored = m_GraphicsPositionNormalColoredVertices.Vertices(i)
            Dim vertex2 As CustomVertex.PositionNormalColored = m_GraphicsPositionNormalColoredVertices.Vertices(i + 1)
            Dim vertex3 As CustomVertex.PositionNormalColored = m_GraphicsPositionNormalColoredVertices.Vertices(i + 2)
            Dim triHit As Boolean = False
            Dim v1 As New Vector3(vertex1.X, vertex1.Y, vertex1.Z)
            v1.Project(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)
            Dim xt1 As Single = v1.X
            Dim yt1 As Single = v1.Y
            Dim zt1 As Single = v1.Z
            'Second Point
            Dim v2 As New Vector3(vertex2.X, vertex2.Y, vertex2.Z)
            v2.Project(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)
            Dim xt2 As Single = v2.X
            Dim yt2 As Single = v2.Y
            Dim zt2 As Single = v2.Z
            'Third Point
            Dim v3 As New Vector3(vertex3.X, vertex3.Y, vertex3.Z)
            v3.Project(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)
            Dim xt3 As Single = v3.X
            Dim yt3 As Single = v3.Y
            Dim zt3 As Single = v3.Z

            ' Returns False at the first triangle with a corner outside. It returns True only if
            ' every triangle passes, and False when there are no triangles.
            If InsideTest Then
                ' Projected coordinates are rounded to whole pixels by CInt before the containment
                ' test.
                If Rectangle1.Contains(CInt(xt1), CInt(yt1)) = False Then
                    Return False
                End If
                If Rectangle1.Contains(CInt(xt2), CInt(yt2)) = False Then
                    Return False
                End If
                If Rectangle1.Contains(CInt(xt3), CInt(yt3)) = False Then
                    Return False
                End If
                hit = True
            Else
                ' Returns True at the first triangle that has a corner inside the rectangle or an
                ' edge whose box meets it; if none does, hit stays False.
                If Rectangle1.Contains(CInt(xt1), CInt(yt1)) = True Then Return True
                If Rectangle1.Contains(CInt(xt2), CInt(yt2)) = True Then Return True
                If Rectangle1.Contains(CInt(xt3), CInt(yt3)) = True Then Return True 'to include cases when one point may be within and the other two outside.
                Dim Rectangle2 As System.Drawing.Rectangle
                ' Each edge is tested through the axis-aligned box it spans, so an edge that
                ' passes beside the rectangle still counts when its box overlaps the rectangle.
                Rectangle2 = New System.Drawing.Rectangle(CInt(System.Math.Min(xt1, xt2)), CInt(System.Math.Min(yt1, yt2)), CInt(System.Math.Abs(xt1 - xt2)), CInt(System.Math.Abs(yt1 - yt2)))
                'See if rectangle 1 interects rectangle 2
                If Rectangle1.IntersectsWith(Rectangle2) Then Return True
                Rectangle2 = New System.Drawing.Rectangle(CInt(System.Math.Min(xt2, xt3)), CInt(System.Math.Min(yt2, yt3)), CInt(System.Math.Abs(xt2 - xt3)), CInt(System.Math.Abs(yt2 - yt3)))
                'See if rectangle 1 interects rectangle 2
                If Rectangle1.IntersectsWith(Rectangle2) Then Return True
                Rectangle2 = New System.Drawing.Rectangle(CInt(System.Math.Min(xt3, xt1)), CInt(System.Math.Min(yt3, yt1)), CInt(System.Math.Abs(xt3 - xt1)), CInt(System.Math.Abs(yt3 - yt1)))
                'See if rectangle 1 interects rectangle 2
                If Rectangle1.IntersectsWith(Rectangle2) Then Return True

            End If

        Next
        Return hit
    End Function
    Private Function FindLineSnapClick(ByRef xp As Double, ByRef yp As Double, ByRef XI As Double, ByRef YI As Double, ByRef xj As Double, ByRef yj As Double, ByRef Distance As Double, ByRef RD As Double, ByRef db As Double, Optional ByVal LimitForInSegment As Boolean = True) As Boolean
        'Finds the minimum distance to lines
        'xp, yp mouse point that need to be tested
        'xI, yi, xj, yj = line points
        'distance = distance to line
        'RD = relative distance along the line of the point to be tested
        'db = tolerance value
        'LimitForInSegment if True = only look at interior portion of segment
        'Returns True if a line is closer then db to the cursor posititon

        ' This function looks only at each line - I found that the vertices function works better
        'since it considers that lines are formed from triangles.
        Dim XU As Double
        Dim XL As Double
        Dim YU As Double
        Dim YL As Double
        Dim X1 As Double
        Dim X2 As Double
        Dim y1 As Double
        Dim Y2 As Double
        Dim Dx As Double
        Dim Dy As Double
        Dim L As Double
        Dim X3 As Double
        Dim Y3 As Double
        Dim xpt As Double
        Dim ypt As Double
        Dim P As Double
        ' Distance and RD are reset first, so on an early exit they hold 0.
        FindLineSnapClick = False
        Distance = 0
        RD = 0
        ' Widens the segment's bounding box by db on each side; with LimitForInSegment set, a
        ' point outside it makes the function return False at once.
        If XI < xj Then
            XL = XI - db
            XU = xj + db
        Else
            XL = xj - db
            XU = XI + db
        End If
        If LimitForInSegment Then
            If xp < XL Or xp > XU Then Exit Function
        End If

        If YI < yj Then
            YL = YI - db
            YU = yj + db
        Else
            YL = yj - db
            YU = YI + db
        End If
        If LimitForInSegment Then
            If yp < YL Or yp > YU Then Exit Function
        End If
        ' Distance is the perpendicular distance to the infinite line through the two points: the
        ' cross product of the segment and point vectors divided by the segment length. RD is the
        ' point's projection as a fraction of the segment length, clamped to 0 to 1 when
        ' LimitForInSegment is set. Example: segment (0,0) to (10,0), point (4,3), db 5 give
        ' Distance 30 / 10 = 3, RD 40 / 100 = 0.4, and the result True.
        X1 = xj - XI
        Y1 = yj - YI
        L = System.Math.Sqrt(X1 * X1 + Y1 * Y1)
        X2 = xp - XI
        Y2 = yp - YI
        P = System.Math.Sqrt(X2 * X2 + Y2 * Y2)
        ' For a zero-length segment the distance to its single point is used, and RD stays 0.
        If L = 0 Then 'point A=B so this is the distance from P to A
            Distance = P
        Else
            Distance = System.Math.Abs(((X1 * Y2) - (X2 * Y1)) / L)
        End If
        If Distance > db Then Exit Function
        FindLineSnapClick = True
        If L = 0 Then Exit Function
        RD = (X1 * X2 + Y1 * Y2) / (L * L)
        If RD < 0 Then
            If LimitForInSegment Then
                RD = 0
            End If
        ElseIf RD > 1 Then
            If LimitForInSegment Then
                RD = 1
            End If
        End If
    End Function

    'This was taken from the Managed DirectX - Triangle/Vertex Hit Testing
    Private Function PointInTriangle(ByVal xa As Single, ByVal ya As Single, ByVal xb As Single, ByVal yb As Single, ByVal xc As Single, ByVal yc As Single, ByVal xp As Single, ByVal yp As Single) As Boolean
        Dim dot00, dot01, dot02, dot11, dot12 As Single
        Dim u, v As Single

        ' Barycentric test: with v0 from a to c and v1 from a to b, the point is a + u*v0 + v*v1
        ' and lies inside when u and v are positive and their sum is below 1. Example: a (0,0), b
        ' (4,0), c (0,4), p (1,1) give u = v = 0.25, so True.
        Dim v0 As New Vector3(xc - xa, yc - ya, 0.0F)
        Dim v1 As New Vector3(xb - xa, yb - ya, 0.0F)
        Dim v2 As New Vector3(xp - xa, yp - ya, 0.0F)

        dot00 = Vector3.Dot(v0, v0)
        dot01 = Vector3.Dot(v0, v1)
        dot02 = Vector3.Dot(v0, v2)
        dot11 = Vector3.Dot(v1, v1)
        dot12 = Vector3.Dot(v1, v2)

        ' A denominator that is not positive means the three points are collinear or coincide, so
        ' the triangle has no area and nothing can hit it.
        If (dot00 * dot11 - dot01 * dot01) > 0 Then
            Dim invDenom As Single = 1.0F / (dot00 * dot11 - dot01 * dot01)
            u = (dot11 * dot02 - dot01 * dot12) * invDenom
            v = (dot00 * dot12 - dot01 * dot02) * invDenom
        Else
            Return False
        End If

        ' The comparisons are strict, so points on an edge or a corner do not count as hits.
        Return ((u > 0) And (v > 0) And ((u + v) < 1))

    End Function



    ''' <summary>
    ''' Releases the vertex collection and the texture; the device passed to New is not disposed
    ''' here.
    ''' </summary>
    Public Sub Dispose()
        Me.Finalize()
        m_GraphicsPositionNormalColoredVertices.Dispose()
        If m_texture IsNot Nothing Then m_texture.Dispose()
    End Sub


End Class
