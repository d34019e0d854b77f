Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D

''' <summary>
''' Position-normal-colored vertices keyed by consecutive integers, three per triangle. RefreshBuffer
''' builds vbTriangles with all of them and vbTrianglesForSelection with the selected triangles,
''' both from slot 1 on (slot 0 stays empty, drawing starts at vertex 1).
''' </summary>
Public Class GraphicsPositionNormalColoredVertexCollection

    Private m_D3DDev As Device
    ''' <summary>
    ''' Values come out in ascending key order, so triangle grouping follows key order. After
    ''' RemoveVertex, the later vertices shift back one slot and regroup into different triples.
    ''' </summary>
    Private m_Vertices As New SortedDictionary(Of Integer, CustomVertex.PositionNormalColored)
    Private m_NextKey As Integer
    Private m_vbTriangles As VertexBuffer
    Private m_vbTrianglesForSelection As VertexBuffer

    ''' <summary>
    ''' Every buffer that RefreshBuffer creates is made on this device.
    ''' </summary>
    Public Sub New(ByVal CurrentD3DDev As Device)
        m_D3DDev = CurrentD3DDev
    End Sub

    Public ReadOnly Property Vertices() As SortedDictionary(Of Integer, CustomVertex.PositionNormalColored)
        Get
            Return m_Vertices
        End Get
    End Property

    Public ReadOnly Property vbTriangles() As VertexBuffer
        Get
            Return m_vbTriangles
        End Get
    End Property

    Public ReadOnly Property vbTrianglesForSelection() As VertexBuffer
        Get
            Return m_vbTrianglesForSelection
        End Get
    End Property

    Public Function AddOneVertex(ByVal x As Single, ByVal y As Single, ByVal z As Single, ByVal nx As Single, ByVal ny As Single, ByVal nz As Single, ByVal color As Integer) As Integer
        m_Vertices.Add(m_NextKey, New CustomVertex.PositionNormalColored(x, y, z, nx, ny, nz, color))
        m_NextKey += 1
        Return m_NextKey - 1
    End Function

    Public Function RemoveVertex(ByVal Index As Integer) As Boolean
        Return m_Vertices.Remove(Index)
    End Function

    Public Function GetTotalVertices() As Integer
        Return m_Vertices.Count
    End Function

    ''' <summary>
    ''' SelectedTriangles is the number of True entries of Selected (one entry per triangle, in
    ''' triangle order). The texture arguments are kept for the caller's signature; these vertices
    ''' carry no texture coordinates.
    ''' </summary>
    Public Function RefreshBuffer(ByVal SelectedTriangles As Integer, ByVal Selected() As Boolean, ByVal UseTexture As Boolean, ByVal Texture As Texture, ByVal LengthFactor As Double) As Boolean
        Dim all() As CustomVertex.PositionNormalColored
        Dim sel() As CustomVertex.PositionNormalColored
        Dim index As Integer = 0
        Dim sIndex As Integer = 0
        If Not m_vbTriangles Is Nothing Then m_vbTriangles.Dispose()
        ' Both old buffers are released before new ones replace them, so a refresh never leaves
        ' the earlier buffers alive.
        If Not m_vbTrianglesForSelection Is Nothing Then m_vbTrianglesForSelection.Dispose()
        m_vbTriangles = New VertexBuffer(GetType(CustomVertex.PositionNormalColored), m_Vertices.Count + 1, m_D3DDev, 0, CustomVertex.PositionNormalColored.Format, Pool.Managed)
        ' The selection buffer is sized from the caller's count, not from Selected. For example,
        ' SelectedTriangles = 2 gives 7 slots, and the selected vertices go to slots 1 to 6.
        m_vbTrianglesForSelection = New VertexBuffer(GetType(CustomVertex.PositionNormalColored), 3 * SelectedTriangles + 1, m_D3DDev, 0, CustomVertex.PositionNormalColored.Format, Pool.Managed)
        all = CType(m_vbTriangles.Lock(0, 0), CustomVertex.PositionNormalColored())
        sel = CType(m_vbTrianglesForSelection.Lock(0, 0), CustomVertex.PositionNormalColored())
        For Each v As CustomVertex.PositionNormalColored In m_Vertices.Values
            index += 1
            all(index) = v
            ' Maps the 1-based slot to a 0-based triangle number: slots 1 to 3 give 0, and slots 4
            ' to 6 give 1. The number comes from the slot, not from the dictionary key.
            Dim tri As Integer = (index - 1) \ 3
            ' If Selected is Nothing, no vertex is copied, and triangles past UBound(Selected)
            ' count as unselected. The cap stops extra True entries from writing past the buffer.
            ' If there are fewer True entries than SelectedTriangles, the trailing slots keep
            ' their default vertices.
            If Not Selected Is Nothing AndAlso tri <= UBound(Selected) AndAlso Selected(tri) AndAlso sIndex < 3 * SelectedTriangles Then
                sIndex += 1
                sel(sIndex) = v
            End If
        Next
        m_vbTriangles.Unlock()
        m_vbTrianglesForSelection.Unlock()
        Return True
    End Function

    Public Sub Dispose()
        If Not m_vbTriangles Is Nothing Then m_vbTriangles.Dispose()
        If Not m_vbTrianglesForSelection Is Nothing Then m_vbTrianglesForSelection.Dispose()
        m_vbTriangles = Nothing
        m_vbTrianglesForSelection = Nothing
        ' m_NextKey keeps its value, so keys added after Dispose carry on from the old numbering.
        m_Vertices.Clear()
    End Sub

End Class
