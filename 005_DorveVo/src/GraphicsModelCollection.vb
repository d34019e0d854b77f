' Keeps an ordered list of graphics models and builds shared Direct3D vertex buffers and
' screen-space picking results over all of them. RefreshBufferInOne sums the line and triangle
' vertex counts of every model and then rebuilds one line buffer and one triangle buffer. The
' buffers and the two totals match the models only after that call. Picking methods walk the list
' and run each model's own hit test, reporting hits by one-based position in the list and leaving
' slot 0 of their result arrays unused. PrepareSortedList separately fills SortedList with
' zero-based model indices ordered by distance from a point.
Imports Microsoft.DirectX.Direct3D
Imports Microsoft.DirectX
Public Class GraphicsModelCollection
    Private m_Models As New List(Of GraphicsModel)
    ''' <summary>
    ''' Zero-based indices into Models, nearest centroid first, as left by the last
    ''' PrepareSortedList call.
    ''' </summary>
    Public SortedList() As Integer
    ''' <summary>
    ''' The buffers are set to Nothing after disposal, so a repeated Dispose skips them and a later
    ''' RefreshBufferInOne creates new ones.
    ''' </summary>
    Public Sub Dispose()
        finalize()
        If m_vbTriangles IsNot Nothing Then m_vbTriangles.Dispose()
        m_vbTriangles = Nothing
        If m_vbLines IsNot Nothing Then m_vbLines.Dispose()
        m_vbLines = Nothing
        Me.m_Models.Clear()
    End Sub

    Public Property Models() As List(Of GraphicsModel)
        Get
            Return m_Models
        End Get
        Set(value As List(Of GraphicsModel))
            ' Replacing the list leaves the vertex buffers and totals describing the old models
            ' until RefreshBufferInOne runs again.
            m_Models = value
        End Set
    End Property

    ''' <summary>
    ''' Each distance is the straight-line distance from the given point to a model's centroid, read
    ''' as Centroid(1) to Centroid(3) for X, Y, Z. Array.Sort reorders the indices together with the
    ''' distances. For example, centroids at distances 5, 2 and 9 give SortedList = {1, 0, 2}.
    ''' </summary>
    Function PrepareSortedList(Inx As Double, inY As Double, InZ As Double) As Boolean
        Dim distArray() As Double
        Dim totalModels As Integer

        totalModels = Me.m_Models.Count

        ' With no models, SortedList still gets one element holding 0, which names no model, so
        ' callers must check Models.Count before using it.
        If totalModels = 0 Then
            ReDim Me.SortedList(0)
            Exit Function
        End If

        ReDim distArray(totalModels - 1)
        ReDim SortedList(totalModels - 1)

        If totalModels <> 0 Then
            For i = 0 To totalModels - 1
                distArray(i) = Math.Sqrt((Inx - Me.m_Models.Item(i).Centroid(1)) ^ 2 + (inY - Me.m_Models.Item(i).Centroid(2)) ^ 2 + (InZ - Me.m_Models.Item(i).Centroid(3)) ^ 2)
                SortedList(i) = i
            Next

            Array.Sort(distArray, SortedList)
        End If
    End Function

    Private m_DoRefreshBefferAll As Boolean
    Property DoRefreshBufferAll() As Boolean
        Get
            Return m_DoRefreshBefferAll
        End Get
        Set(value As Boolean)
            m_DoRefreshBefferAll = value
        End Set
    End Property
    ''' <summary>
    ''' Both buffers are built by RefreshBufferInOne and hold one extra vertex at slot 0 that is
    ''' never written, so model vertices start at slot 1.
    ''' </summary>
    Private m_vbTriangles As VertexBuffer
    Private m_vbLines As VertexBuffer

    ReadOnly Property vbTriangles() As Microsoft.DirectX.Direct3D.VertexBuffer
        Get
            Return m_vbTriangles
        End Get
    End Property
    ReadOnly Property vbLines() As Microsoft.DirectX.Direct3D.VertexBuffer
        Get
            Return m_vbLines
        End Get
    End Property

    ''' <summary>
    ''' Counts only the written vertices; the line buffer holds this many plus one.
    ''' </summary>
    Private m_totalLinesVertices As Integer
    ReadOnly Property TotalLinesVertices() As Integer
        Get
            Return m_totalLinesVertices
        End Get
    End Property

    Private m_totalTrianglesVertices As Integer
    ReadOnly Property TotalTrianglesVertices() As Integer
        Get
            Return m_totalTrianglesVertices
        End Get
    End Property

    ''' <summary>
    ''' The totals must be summed before the buffers are rebuilt, because each buffer is sized from
    ''' them. For example, models with 3 and 2 line vertices give TotalLinesVertices 5 and a
    ''' 6-vertex buffer. The first model fills slots 1 to 3 and the second fills 4 to 5.
    ''' </summary>
    Function RefreshBufferInOne(ByRef m_D3DDev As Microsoft.DirectX.Direct3D.Device) As Boolean
        Dim model As GraphicsModel

        m_totalLinesVertices = 0
        m_totalTrianglesVertices = 0

        For Each model In Me.m_Models
            m_totalLinesVertices = m_totalLinesVertices + (model.Lines.GetTotalVertices)
            m_totalTrianglesVertices = m_totalTrianglesVertices + (model.Triangles.GetTotalVertices)
        Next

        RefreshLinesBuffer(m_totalLinesVertices, m_D3DDev)
        RefreshTrianglesBuffer(m_totalTrianglesVertices, m_D3DDev)

    End Function

    Private Function RefreshLinesBuffer(totalLinesVertices As Integer, ByRef m_D3DDev As Microsoft.DirectX.Direct3D.Device) As Boolean
        Dim model As GraphicsModel
        Dim VertexArray() As CustomVertex.PositionColored
        Dim index As Integer

        If m_vbLines IsNot Nothing Then m_vbLines.Dispose()
        ' The +1 reserves the unused slot 0 and keeps the size at least one when no model has
        ' lines. Any previous buffer is disposed first, so only one line buffer is held at a time.
        m_vbLines = New VertexBuffer(GetType(CustomVertex.PositionColored), totalLinesVertices + 1, m_D3DDev, 0, CustomVertex.PositionColored.Format, Pool.Managed)
        VertexArray = m_vbLines.Lock(0, 0)
        index = 0
        For Each model In Me.m_Models
            ' Model vertices are read zero-based through vertex - 1 and written one-based through
            ' index. Index keeps counting across models, so their vertices are packed back to back
            ' in list order.
            For vertex = 1 To model.Lines.GetTotalVertices()
                index = index + 1
                VertexArray(index) = model.Lines.GetPositionColoredVertex(vertex - 1)
            Next
        Next
        m_vbLines.Unlock()
    End Function

    Private Function RefreshTrianglesBuffer(totalTrianglesVertices As Integer, ByRef m_D3DDev As Microsoft.DirectX.Direct3D.Device) As Boolean
        Dim model As GraphicsModel
        Dim VertexArray() As CustomVertex.PositionNormalColored
        Dim index As Integer

        If m_vbTriangles IsNot Nothing Then m_vbTriangles.Dispose()
        ' Works the same way as the line buffer, but the vertices carry normals, and the triangle
        ' totals set the size.
        m_vbTriangles = New VertexBuffer(GetType(CustomVertex.PositionNormalColored), totalTrianglesVertices + 1, m_D3DDev, 0, CustomVertex.PositionNormalColored.Format, Pool.Managed)
        VertexArray = m_vbTriangles.Lock(0, 0)
        index = 0
        For Each model In Me.m_Models
            For vertex = 1 To model.Triangles.GetTotalVertices()
                index = index + 1
                VertexArray(index) = model.Triangles.GetPositionNormalColoredVertex(vertex - 1)
            Next
        Next
        m_vbTriangles.Unlock()
    End Function

    ''' <summary>
    ''' The result arrays get Count + 1 slots because hits are stored from slot 1. After trimming,
    ''' only slots 1 to resIndex are sorted by distance, and the nearest hit's one-based position is
    ''' returned. For example, hits on model 2 at distance 7 and model 3 at distance 4 return 3; 0
    ''' means no hit. No screen-rectangle test runs first here.
    ''' </summary>
    Function PerformMouseHover(x As Integer, y As Integer) As Integer
        Dim model As GraphicsModel
        Dim modelIndex As Integer
        Dim distance As Double
        Dim resModelList(m_Models.Count) As Integer
        Dim resDistance(m_Models.Count) As Double
        Dim resIndex As Integer
        modelIndex = 0
        resIndex = 0
        For Each model In m_Models
            modelIndex = modelIndex + 1
            If model.PerformHitTest(x, y, distance) Then
                resIndex = resIndex + 1
                resModelList(resIndex) = modelIndex
                resDistance(resIndex) = distance
            End If
        Next
        ReDim Preserve resModelList(resIndex)
        ReDim Preserve resDistance(resIndex)
        If resIndex > 0 Then
            Array.Sort(resDistance, resModelList, 1, resIndex)
            Return resModelList(1)
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Tests whether the screen point falls inside the 2D bounding rectangle of the model's box.
    ''' The box is projected with the device's current viewport and its projection, view and world
    ''' transforms, so the device must hold the transforms the model is drawn with.
    ''' </summary>
    Function FindInMaxMinRectangle(x As Integer, y As Integer, m As GraphicsModel, m_D3DDev As Microsoft.DirectX.Direct3D.Device) As Boolean
        Dim dx, dy, dx_max, dy_max As Single
        Dim extend As Integer
        Dim v1, v2, v3, v4, v5, v6, v7, v8 As New Microsoft.DirectX.Vector3
        ' These are the eight corners of the axis-aligned box spanned by Min and Max, indexed 1 to
        ' 3 as X, Y, Z. Corners v1 to v4 take Max Z and v5 to v8 take Min Z.
        v1.X = m.Min(1)
        v1.Y = m.Min(2)
        v1.Z = m.Max(3)
        v2.X = m.Max(1)
        v2.Y = m.Min(2)
        v2.Z = m.Max(3)
        v3.X = m.Max(1)
        v3.Y = m.Max(2)
        v3.Z = m.Max(3)
        v4.X = m.Min(1)
        v4.Y = m.Max(2)
        v4.Z = m.Max(3)
        v5.X = m.Min(1)
        v5.Y = m.Min(2)
        v5.Z = m.Min(3)
        v6.X = m.Max(1)
        v6.Y = m.Min(2)
        v6.Z = m.Min(3)
        v7.X = m.Max(1)
        v7.Y = m.Max(2)
        v7.Z = m.Min(3)
        v8.X = m.Min(1)
        v8.Y = m.Max(2)
        v8.Z = m.Min(3)

        extend = 5
        v1.Project(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)
        v2.Project(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)
        v3.Project(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)
        v4.Project(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)
        v5.Project(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)
        v6.Project(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)
        v7.Project(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)
        v8.Project(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)

        ' The smallest and largest projected X and Y over all eight corners bound the screen
        ' rectangle.
        dx = Math.Min(v1.X, v2.X)
        dx = Math.Min(dx, v3.X)
        dx = Math.Min(dx, v4.X)
        dx = Math.Min(dx, v5.X)
        dx = Math.Min(dx, v6.X)
        dx = Math.Min(dx, v7.X)
        dx = Math.Min(dx, v8.X)


        dx_max = Math.Max(v1.X, v2.X)
        dx_max = Math.Max(dx_max, v3.X)
        dx_max = Math.Max(dx_max, v4.X)
        dx_max = Math.Max(dx_max, v5.X)
        dx_max = Math.Max(dx_max, v6.X)
        dx_max = Math.Max(dx_max, v7.X)
        dx_max = Math.Max(dx_max, v8.X)



        dy = Math.Min(v1.Y, v2.Y)
        dy = Math.Min(dy, v3.Y)
        dy = Math.Min(dy, v4.Y)
        dy = Math.Min(dy, v5.Y)
        dy = Math.Min(dy, v6.Y)
        dy = Math.Min(dy, v7.Y)
        dy = Math.Min(dy, v8.Y)

        dy_max = Math.Max(v1.Y, v2.Y)
        dy_max = Math.Max(dy_max, v3.Y)
        dy_max = Math.Max(dy_max, v4.Y)
        dy_max = Math.Max(dy_max, v5.Y)
        dy_max = Math.Max(dy_max, v6.Y)
        dy_max = Math.Max(dy_max, v7.Y)
        dy_max = Math.Max(dy_max, v8.Y)

        ' The rectangle is widened by 5 pixels on each side, and points on an edge count as
        ' inside. For example, corners spanning X 100 to 140 and Y 50 to 80 give 95 to 145 and 45
        ' to 85, so (144, 60) returns True.
        dx = dx - extend
        dy = dy - extend
        dx_max = dx_max + extend
        dy_max = dy_max + extend

        If x < dx Then Return False
        If y < dy Then Return False
        If x > dx_max Then Return False
        If y > dy_max Then Return False

        Return True
    End Function
    ''' <summary>
    ''' Fills ModelList with the one-based positions of hit models and Distance with their hit
    ''' distances, from slot 1 onward, sorted nearest first; slot 0 is unused. Returns True when any
    ''' model is hit. With no hits, both arrays keep only slot 0 and the result is False.
    ''' </summary>
    Function PerformHitTest(x As Integer, y As Integer, ByRef ModelList() As Integer, ByRef Distance() As Double, m_D3DDev As Microsoft.DirectX.Direct3D.Device) As Boolean
        Dim model As GraphicsModel
        Dim modelIndex As Integer
        Dim hitDistance As Double
        Dim resIndex As Integer
        Dim dummy As Boolean

        ReDim ModelList(m_Models.Count)
        ReDim Distance(m_Models.Count)
        modelIndex = 0
        resIndex = 0
        For Each model In m_Models
            modelIndex = modelIndex + 1
            ' The cheap screen-rectangle test runs first, so the per-model hit test runs only on
            ' models near the cursor. The rectangle covers lines and triangles alone, so a model
            ' with meshes or child models skips it.
            If model.Meshes.Size > 0 OrElse model.GraphicsObjects.Models.Count > 0 OrElse FindInMaxMinRectangle(x, y, model, m_D3DDev) Then
                If model.PerformHitTest(x, y, hitDistance) Then
                    resIndex = resIndex + 1
                    ModelList(resIndex) = modelIndex
                    Distance(resIndex) = hitDistance
                End If
            End If
        Next
        ' Trimming to resIndex + 1 elements drops the unfilled tail, so the array length minus one
        ' is the hit count.
        ReDim Preserve ModelList(resIndex)
        ReDim Preserve Distance(resIndex)
        If resIndex > 0 Then
            Array.Sort(Distance, ModelList, 1, resIndex)
            Return True
        Else
            Return dummy
        End If
    End Function

    ''' <summary>
    ''' Rectangle selection fills ModelList from slot 1 with the one-based positions of models whose
    ''' own rectangle test succeeds. Results stay in list order, with no distance sort. Returns True
    ''' if any model matched; otherwise ModelList holds only slot 0 and the result is False.
    ''' </summary>
    Function PerformHitTest(x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer, ByRef ModelList() As Integer) As Boolean
        Dim model As GraphicsModel
        Dim modelIndex As Integer
        Dim resIndex As Integer
        Dim dummy As Boolean

        ReDim ModelList(m_Models.Count)
        modelIndex = 0
        resIndex = 0
        For Each model In m_Models
            modelIndex = modelIndex + 1
            If model.PerformHitTest(x1, y1, x2, y2) Then
                resIndex = resIndex + 1
                ModelList(resIndex) = modelIndex
            End If
        Next
        ReDim Preserve ModelList(resIndex)
        If resIndex > 0 Then
            Return True
        Else
            Return dummy
        End If
    End Function

End Class
