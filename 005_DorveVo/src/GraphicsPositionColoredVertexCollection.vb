Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D

''' <summary>
''' Position-colored vertices keyed by consecutive integers (0, 1, 2 …), as the line collection
''' expects: a line owns keys i and i + 1. RefreshBuffer copies them in key order into vbLines
''' from slot 1 on (slot 0 is left empty, drawing starts at vertex 1).
''' </summary>
Public Class GraphicsPositionColoredVertexCollection

    ''' <summary>
    ''' Kept from construction and used for every buffer that RefreshBuffer creates; the device must
    ''' stay valid for as long as this collection builds buffers.
    ''' </summary>
    Private m_D3DDev As Device
    ''' <summary>
    ''' A SortedDictionary enumerates Values in ascending key order, and RefreshBuffer relies on
    ''' that to place vertices in key order. After a removal the buffer is packed without gaps: with
    ''' keys 0, 1, 2, 3 and key 1 removed, slots 1 to 3 hold keys 0, 2 and 3.
    ''' </summary>
    Private m_Vertices As New SortedDictionary(Of Integer, CustomVertex.PositionColored)
    ''' <summary>
    ''' Only ever goes up, so keys freed by RemoveVertex are not handed out again.
    ''' </summary>
    Private m_NextKey As Integer
    Private m_vbLines As VertexBuffer
    Private m_vbLinesForSelection As VertexBuffer

    Public Sub New(ByVal CurrentD3DDev As Device)
        m_D3DDev = CurrentD3DDev
    End Sub

    Public ReadOnly Property Vertices() As SortedDictionary(Of Integer, CustomVertex.PositionColored)
        Get
            Return m_Vertices
        End Get
    End Property

    Public ReadOnly Property vbLines() As VertexBuffer
        Get
            Return m_vbLines
        End Get
    End Property

    Public ReadOnly Property vbLinesForSelection() As VertexBuffer
        Get
            Return m_vbLinesForSelection
        End Get
    End Property

    Public Function AddOneVertex(ByVal x As Single, ByVal y As Single, ByVal z As Single, ByVal color As Integer) As Integer
        Dim v As New CustomVertex.PositionColored
        v.X = x : v.Y = y : v.Z = z : v.Color = color
        m_Vertices.Add(m_NextKey, v)
        m_NextKey += 1
        Return m_NextKey - 1
    End Function

    Public Function RemoveVertex(ByVal Index As Integer) As Boolean
        Return m_Vertices.Remove(Index)
    End Function

    Public Function GetTotalVertices() As Integer
        Return m_Vertices.Count
    End Function

    Public Function RefreshBuffer() As Boolean
        Dim VertexArray() As CustomVertex.PositionColored
        Dim index As Integer = 0
        If Not m_vbLines Is Nothing Then m_vbLines.Dispose()
        ' The buffer gets Count + 1 slots because slot 0 stays unused. For example, 4 vertices
        ' give 5 slots, filled at 1 to 4. With no vertices it still gets one slot.
        m_vbLines = New VertexBuffer(GetType(CustomVertex.PositionColored), m_Vertices.Count + 1, m_D3DDev, 0, CustomVertex.PositionColored.Format, Pool.Managed)
        ' Lock(0, 0) locks the whole buffer, so writes into this array go to the buffer until
        ' Unlock is called.
        VertexArray = CType(m_vbLines.Lock(0, 0), CustomVertex.PositionColored())
        For Each v As CustomVertex.PositionColored In m_Vertices.Values
            index += 1
            VertexArray(index) = v
        Next
        m_vbLines.Unlock()
        ' This is the same buffer object as vbLines, not a second buffer, so releasing either one
        ' releases both.
        m_vbLinesForSelection = m_vbLines
        Return True
    End Function

    Public Sub Dispose()
        ' m_NextKey is not reset here, so vertices added after Dispose get keys that continue from
        ' before it.
        If Not m_vbLines Is Nothing Then m_vbLines.Dispose()
        m_vbLines = Nothing
        m_vbLinesForSelection = Nothing
        m_Vertices.Clear()
    End Sub

End Class
