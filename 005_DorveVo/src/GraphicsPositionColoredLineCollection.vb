#Region " References "

Option Explicit On

Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D

#End Region

Public Class GraphicsPositionColoredLineCollection

    Private m_D3DDev As Microsoft.DirectX.Direct3D.Device

    Private m_StartingPointIndex As New SortedDictionary(Of Integer, Integer) 'Stores the Starting Point Index for 2 points representing a line by the Index used by the User to call the Line for him, the Index is unique for each User
    Private m_Selected As New List(Of Boolean) 'Stores the Selected Index
    Private m_CurrentIndex As Integer 'keeps the current index for a line
    Private m_SelectedLines As Integer 'Stores total selected lines
    Private m_SelectedList() As Boolean 'Location in the Array is according to Index(it is not a sorted slot)

    'Colored Vertices
    Private m_GraphicsPositionColoredVertices As GraphicsPositionColoredVertexCollection

    'added for min max feature
    Private m_Max() As Double 'stores maximum whether z and x and y
    Private m_Min() As Double 'stores minimum value of whether x y or z
    Private m_Centroid() As Double 'stores centroid
    ''' <summary>
    ''' Valid only after FindMaxMin, for index 1 to 3; before that m_Centroid is Nothing.
    ''' </summary>
    Default Public ReadOnly Property Centriod(ByVal Index As Integer) As Double
        Get
            Return m_Centroid(Index)
        End Get
    End Property

    ''' <summary>
    ''' Index 1 to 3 for x, y and z, after FindMaxMin.
    ''' </summary>
    ReadOnly Property Max(ByVal Index As Integer) As Double
        Get
            Return m_Max(Index)
        End Get
    End Property
    ReadOnly Property Min(ByVal Index As Integer) As Double
        Get
            Return m_Min(Index)
        End Get
    End Property

    Public ReadOnly Property VBLines() As VertexBuffer
        Get
            Return m_GraphicsPositionColoredVertices.vbLines
        End Get
    End Property

    Public ReadOnly Property VBTrianglesForSelection() As VertexBuffer
        Get
            Return m_GraphicsPositionColoredVertices.vbLinesForSelection
        End Get
    End Property

    Public ReadOnly Property Vertices() As SortedDictionary(Of Integer, CustomVertex.PositionColored)
        Get
            Return m_GraphicsPositionColoredVertices.Vertices
        End Get
    End Property

    Public ReadOnly Property SelectedList() As Boolean()
        Get
            Return m_SelectedList
        End Get
    End Property

    Public ReadOnly Property SelectedLines() As Integer
        Get
            Return m_SelectedLines
        End Get
    End Property

    Public Sub New(ByVal CurrentD3DDev As Microsoft.DirectX.Direct3D.Device)

        'Create the GraphicsPositionColoredVertexCollection
        m_GraphicsPositionColoredVertices = New GraphicsPositionColoredVertexCollection(CurrentD3DDev)
        m_D3DDev = CurrentD3DDev

    End Sub

    Public Function AddOneLine(ByVal x1 As Single, ByVal y1 As Single, ByVal z1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal z2 As Single, ByVal color1 As Integer, ByVal color2 As Integer) As Integer

        'Add this one line
        Dim StartingPoint As Integer = m_GraphicsPositionColoredVertices.AddOneVertex(x1, y1, z1, color1)
        Dim EndingPoint As Integer = m_GraphicsPositionColoredVertices.AddOneVertex(x2, y2, z2, color2)

        'Store the Starting Point Index for 2 points representing a line by the Index used by the User to call the Line for him
        'Vertex Index supplied by an Interface to the User to Call the Line for him
        m_CurrentIndex += 1
        ' Line indexes start at 0 and only grow, so a removed line's index is never handed out
        ' again.
        m_StartingPointIndex.Add(m_CurrentIndex - 1, StartingPoint)

        'Add this new point to the list of Elements and assume Is not selected
        m_Selected.Add(False)

        'return CurrentIndex - 1 as it is incremented to prepare for next index
        Return m_CurrentIndex - 1
    End Function
    Public Function AddLines(ByVal TotalPoints As Integer, ByVal x() As Single, ByVal y() As Single, ByVal z() As Single, ByVal Color() As Integer) As Integer()

        Dim i, StartingPoint, EndingPoint As Integer
        Dim l As Integer = 0
        ' The arrays are 1-based. Input points are read from index 1, and returned line indexes
        ' fill slots 1 to n, leaving slot 0 at zero. For example, TotalPoints=6 makes lines from
        ' points 1-2, 3-4 and 5-6.
        Dim Indexes(CInt((TotalPoints / 2))) As Integer
        For i = 1 To CInt(TotalPoints / 2)

            'Add this one line
            l += 1
            StartingPoint = m_GraphicsPositionColoredVertices.AddOneVertex(x(l), y(l), z(l), Color(l))

            l += 1
            EndingPoint = m_GraphicsPositionColoredVertices.AddOneVertex(x(l), y(l), z(l), Color(l))

            'Store the Starting Point Index for 2 points representing a line by the Index used by the User to call the Line for him
            'Vertex Index supplied by an Interface to the User to Call the Line for him
            m_CurrentIndex += 1
            m_StartingPointIndex.Add(m_CurrentIndex - 1, StartingPoint)

            'Add this new point to the list of Elements and assume Is not selected
            m_Selected.Add(False)
            Indexes(i) = m_CurrentIndex - 1
        Next i

        'return the indexes of the added lines
        Return Indexes
    End Function

    Public Function GetPositionColoredVertex(ByVal i As Integer) As CustomVertex.PositionColored
        Return m_GraphicsPositionColoredVertices.Vertices(i)
    End Function

    Public Function GetTotalVertices() As Integer
        Return m_GraphicsPositionColoredVertices.GetTotalVertices()
    End Function

    Public Function RefreshBuffer() As Boolean

        m_GraphicsPositionColoredVertices.RefreshBuffer()

        'Set the selected List
        If m_Selected.Count > 0 Then
            ' This is a snapshot. Changes made through LineSelected reach SelectedList and
            ' SelectedLines only on the next RefreshBuffer.
            m_SelectedList = m_Selected.ToArray

            m_SelectedLines = 0
            Dim i As Integer = 0
            For i = 0 To UBound(m_SelectedList)
                If Me.SelectedList(i) = True Then m_SelectedLines += 1
            Next i
        Else
            ' With no lines, SelectedList becomes a one-element array holding False, so it is not
            ' Nothing after a refresh.
            ReDim m_SelectedList(0)
            m_SelectedLines = 0
        End If

        Return True
    End Function
    Public Function AddLines(ByVal TotalLines As Integer, ByVal x1() As Single, ByVal y1() As Single, ByVal z1() As Single, ByVal x2() As Single, ByVal y2() As Single, ByVal z2() As Single, ByVal color1() As Integer, ByVal color2() As Integer) As Integer()
        Dim StartingPoint, EndingPoint As Integer
        ' Slot 0 of Indexes is never filled, and x1..color2 are read from index 1 to TotalLines.
        Dim Indexes(TotalLines) As Integer
        For i As Integer = 1 To TotalLines

            'Add this one line
            StartingPoint = m_GraphicsPositionColoredVertices.AddOneVertex(x1(i), y1(i), z1(i), color1(i))
            EndingPoint = m_GraphicsPositionColoredVertices.AddOneVertex(x2(i), y2(i), z2(i), color2(i))

            'Store the Starting Point Index for 2 points representing a line by the Index used by the User to call the Line for him
            'Vertex Index supplied by an Interface to the User to Call the Line for him
            m_CurrentIndex += 1
            m_StartingPointIndex.Add(m_CurrentIndex - 1, StartingPoint)

            'Add this new point to the list of Elements and assume Is not selected
            m_Selected.Add(False)
            Indexes(i) = m_CurrentIndex - 1
        Next i

        'return the indexes of the added lines
        Return Indexes
    End Function
    Public Function RemoveLine(ByVal Index As Integer) As Boolean
        'Get the Starting Index
        Dim i As Integer = m_StartingPointIndex(Index)

        'Remove this point
        m_GraphicsPositionColoredVertices.RemoveVertex(i)

        'Remove next point
        m_GraphicsPositionColoredVertices.RemoveVertex(i + 1)

        'Remove this index
        m_StartingPointIndex.Remove(Index)
        ' m_Selected holds one entry per line, in the order of m_StartingPointIndex's keys.
        m_Selected.RemoveAt(m_StartingPointIndex.Keys.Where(Function(k) k < Index).Count())

        'return true
        Return True

    End Function
    Public Function RemoveLines(ByVal TotalLines As Integer, ByVal Index() As Integer) As Boolean
        'Get the Starting Index
        Dim StartSP As Integer
        Dim lSP As Integer = 1
        For i As Integer = lSP To TotalLines
            ' Index() is read from position 1 to TotalLines. A missing key makes the dictionary
            ' throw before anything is removed for that line.
            StartSP = m_StartingPointIndex(Index(i))
            'Remove this point
            m_GraphicsPositionColoredVertices.RemoveVertex(StartSP)

            'Remove next point
            m_GraphicsPositionColoredVertices.RemoveVertex(StartSP + 1)

            'Remove this index
            m_StartingPointIndex.Remove(Index(i))
            m_Selected.RemoveAt(m_StartingPointIndex.Keys.Where(Function(k) k < Index(i)).Count())
        Next i

        'return true
        Return True

    End Function

    Public Property LineSelected(ByVal index As Integer) As Boolean
        Get
            Return m_Selected(index)
        End Get
        Set(ByVal value As Boolean)
            ' Only the live list changes here; SelectedLines is recounted in RefreshBuffer.
            m_Selected(index) = value
        End Set
    End Property

    ''' <summary>
    ''' Dispose this class
    ''' </summary>
    Public Sub Dispose()
        'Dispose this class
        Finalize()

        m_GraphicsPositionColoredVertices.Dispose()
    End Sub

    'Determine min max and center
    Function FindMaxMin() As Boolean
        Dim i As Integer
        'Calculating Maximum and minimum for current shape
        ReDim m_Max(3)
        ReDim m_Min(3)
        ReDim m_Centroid(3) 'reinitialize so that it is not possible to perform centroid before min max
        Dim custVertex As CustomVertex.PositionColored, TotalX As Double, TotalY As Double, TotalZ As Double
        ' Vertices are taken in key order by position, as removed lines leave gaps in the keys.
        Dim AllVertices() As CustomVertex.PositionColored = m_GraphicsPositionColoredVertices.Vertices.Values.ToArray()
        For i = 0 To m_GraphicsPositionColoredVertices.Vertices.Count - 1
            custVertex = AllVertices(i)
            ' Seeding from the first vertex keeps a model lying wholly away from the origin from
            ' having 0 as a bound.
            If i = 0 Then 'first time initializing
                m_Max(1) = custVertex.X
                m_Max(2) = custVertex.Y
                m_Max(3) = custVertex.Z
                m_Min(1) = custVertex.X
                m_Min(2) = custVertex.Y
                m_Min(3) = custVertex.Z
            End If
            'testing for maximun x
            If m_Max(1) < custVertex.X Then m_Max(1) = custVertex.X 'Update
            'testing for maximun y
            If m_Max(2) < custVertex.Y Then m_Max(2) = custVertex.Y 'Update
            'testing for maximun z
            If m_Max(3) < custVertex.Z Then m_Max(3) = custVertex.Z 'Update
            'testing for minimum x
            If m_Min(1) > custVertex.X Then m_Min(1) = custVertex.X 'Update
            'testing for minimum y
            If m_Min(2) > custVertex.Y Then m_Min(2) = custVertex.Y 'Update
            'testing for minimum z
            If m_Min(3) > custVertex.Z Then m_Min(3) = custVertex.Z 'Update
            'summation of each x,y and z coordinates
            TotalX = TotalX + custVertex.X
            TotalY = TotalY + custVertex.Y
            TotalZ = TotalZ + custVertex.Z
        Next
        'centroid calculating limit checking
        If m_GraphicsPositionColoredVertices.Vertices.Count > 0 Then
            ' For example, x values 0, 2 and 4 give a centroid x of 6/3 = 2.
            m_Centroid(1) = TotalX / m_GraphicsPositionColoredVertices.Vertices.Count 'centroid for x
            m_Centroid(2) = TotalY / m_GraphicsPositionColoredVertices.Vertices.Count 'centroid for y
            m_Centroid(3) = TotalZ / m_GraphicsPositionColoredVertices.Vertices.Count 'centroid for z
        End If
    End Function

    Public Function PerformHitTest(ByVal x As Integer, ByVal y As Integer, ByRef minDistance As Double) As Boolean   'returns z coordianates where line intersects
        Dim result As Boolean = False
        ' Vertices are read in pairs by key (i, i+1) from each line's starting key, so removed
        ' lines leave no gap in the walk.
        For Each i As Integer In m_StartingPointIndex.Values
            Dim v1 As CustomVertex.PositionColored = m_GraphicsPositionColoredVertices.Vertices(i)
            Dim v2 As CustomVertex.PositionColored = m_GraphicsPositionColoredVertices.Vertices(i + 1)
            Dim isIntersected As Boolean = False
            Dim w1 As New Vector3(v1.X, v1.Y, v1.Z)
            w1.Project(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)
            Dim sx As Single = w1.X
            Dim sy As Single = w1.Y
            Dim sz As Single = w1.Z
            Dim w2 As New Vector3(v2.X, v2.Y, v2.Z)
            w2.Project(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)
            Dim ex As Single = w2.X
            Dim ey As Single = w2.Y
            Dim ez As Single = w2.Z
            Dim RD As Double, MinDis As Double
            ' The click may be up to 5 units (screen pixels after projection) off the segment and
            ' still count as a hit. The Integer and Single arguments go into ByRef Double
            ' parameters, so VB passes copies; only MinDis and RD, which are already Double, get
            ' the results back.
            isIntersected = FindLineSnapClick(x, y, sx, sy, ex, ey, MinDis, RD, 5, True)
            If isIntersected Then
                If Not result Then
                    ' The depth is interpolated at the hit fraction. For example, sz=0.2, ez=0.6
                    ' and RD=0.25 give 0.2+0.4*0.25=0.3. minDistance is written only when some
                    ' line is hit, and it keeps the smallest depth over all hits.
                    minDistance = sz + (ez - sz) * RD
                Else
                    minDistance = Math.Min(minDistance, sz + (ez - sz) * RD)
                End If
                result = True
            End If
        Next i
        Return result
    End Function
    Public Function PerformHitTest(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Boolean 'MouseDown mouseUp point
        Dim ex2, ex1, ez2, ez1 As Integer
        Dim bCheckEndPointOnly As Boolean = True
        ' Crossing mode is used unless the drag went neither right nor down. In that case
        ' bCheckEndPointOnly stays True and requires both endpoints of a line to be inside.
        If x1 < x2 Or y1 < y2 Then
            bCheckEndPointOnly = False
        End If
        ex1 = Math.Min(x1, x2)
        ex2 = Math.Max(x1, x2)
        ez1 = Math.Min(y1, y2)
        ez2 = Math.Max(y1, y2)
        Dim rect As Rectangle = New Rectangle(ex1, ez1, ex2 - ex1, ez2 - ez1)
        Dim result As Boolean = False
        For Each i As Integer In m_StartingPointIndex.Values
            Dim v1 As CustomVertex.PositionColored = m_GraphicsPositionColoredVertices.Vertices(i)
            Dim v2 As CustomVertex.PositionColored = m_GraphicsPositionColoredVertices.Vertices(i + 1)
            Dim isIntersected As Boolean = False
            Dim w1 As New Vector3(v1.X, v1.Y, v1.Z)
            w1.Project(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)
            Dim sx As Single = w1.X
            Dim sy As Single = w1.Y
            Dim sz As Single = w1.Z
            Dim w2 As New Vector3(v2.X, v2.Y, v2.Z)
            w2.Project(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)
            Dim ex As Single = w2.X
            Dim ey As Single = w2.Y
            Dim ez As Single = w2.Z
            If bCheckEndPointOnly Then
                ' In endpoint-only mode the first line with an endpoint outside the rectangle ends
                ' the test with False; when every line lies inside, the result is True.
                If Not rect.Contains(CInt(sx), CInt(sy)) Then Return False
                If Not rect.Contains(CInt(ex), CInt(ey)) Then Return False
                result = True
            Else
                ' In crossing mode the first line touching the rectangle ends the test with True:
                ' either an endpoint is inside, or the segment's own bounding box overlaps it.
                If rect.Contains(CInt(sx), CInt(sy)) Then Return True
                If rect.Contains(CInt(ex), CInt(ey)) Then Return True
                Dim rectEdge As Rectangle = New Rectangle(CInt(Math.Min(sx, ex)), CInt(Math.Min(sy, ey)), CInt(Math.Abs(sx - ex)), CInt(Math.Abs(sy - ey)))
                If rect.IntersectsWith(rectEdge) Then Return True
            End If
        Next i
        Return result
    End Function

    ''' <summary>
    ''' Hit test of a 2D point against a segment. It returns False, with Distance and RD left at 0,
    ''' when the point lies outside the segment's box grown by db on every side.
    ''' </summary>
    Private Function FindLineSnapClick(ByRef xp As Double, ByRef yp As Double, ByRef XI As Double, ByRef YI As Double, ByRef xj As Double, ByRef yj As Double, ByRef Distance As Double, ByRef RD As Double, ByRef db As Double, Optional ByVal LimitForInSegment As Boolean = True) As Boolean
        '---------------------------------------------------------------
        ' XP and YP are the coordinates of the picked point
        ' XI and YI of the Start-Point
        ' xj, yj of the end point of the line segment
        ' db is the Value in Units the cursor may be away from the line
        ' RD is the relation of the division point on the line segment
        ' return is true if it's a hit
        '---------------------------------------------------------------
        Dim dx, dy, Laenge, Dx1, Dy1, Laenge1 As Double
        Dim Treffer As Boolean = False
        Dim xmin, xmax, ymin, ymax As Double
        Distance = 0
        RD = 0
        '[-------------------------------------------------------------
        '|              A
        '|            /   \           Dx, Dy      vector of the line
        '|          /        \        Dx1, Dy1    vector of the cursor
        '|        /   2 |      \
        '|  1  /---------|--------\   3
        '|   /           |  S       \
        '|/               |            \
        '---------------------------------------------------------------
        '1...............2........................3...................])
        'S                                    distance to the line
        '-------------------------------------------------------------]
        'RD = Verhaeltnis von saemtlichen Pixels vor Punkt 2
        'in zu saemtlichen Pixels im Linienabschnitt

        ' PI  |----------
        ' Pj  |          |
        '     1----------2-----------
        ' Pi  |                     |
        '     |---------------------

        'die Koordinaten so untereinander tauschen,
        'dass 1 immer links von 2 ist (1<2)
        If XI < xj Then
            xmin = XI - db
            xmax = xj + db
        Else
            xmin = xj - db
            xmax = XI + db
        End If
        'Is x to far?
        If LimitForInSegment AndAlso (xp < xmin Or xp > xmax) Then Exit Function

        If YI < yj Then
            ymin = YI - db
            ymax = yj + db
        Else
            ymin = yj - db
            ymax = YI + db
        End If
        'Is y to far
        If LimitForInSegment AndAlso (yp < ymin Or yp > ymax) Then Exit Function

        'Ok, X,Y is for Sure near the Line (in the rectangle arround the Line)

        Dx = xj - XI
        Dy = yj - YI
        Laenge = Math.Sqrt((Dx * Dx) + (Dy * Dy))

        Dx1 = xp - XI
        Dy1 = yp - YI
        Laenge1 = Math.Sqrt((Dx1 * Dx1) + (Dy1 * Dy1))

        If Laenge = 0 Then
            ' A zero-length segment is a single point, so the distance is measured straight to it
            ' and RD stays 0.
            Distance = Laenge1
        Else
            'Dreieck I1-I2-X;   I1(XI/yI), I2(xj/yj)
            'I1I2 = Laenge = Laenge2 = Laenge3
            'Laenge3 = 2 * Flaeche / Grundseite
            'Laenge3 = 2 * 1/2 * ((xj - XI) * (yp - YI) - (xp - XI) * (yj - YI)) / Laenge
            'Laenge3 = ((xj - XI) * (yp - YI) - (xp - XI) * (yj - YI)) / Laenge
            'Laenge3 = (Dx * Dy1 - Dx1 * Dy) / Laenge
            Distance = Math.Abs(((Dx * Dy1) - (Dx1 * Dy)) / Laenge)
        End If


        If Distance <= db Then
            Treffer = True
            'Is Invers? in the disabling rectangle
            If (Laenge = 0) Then Return Treffer
            'is the calculated hit on the start or the end Point ?
            'or somewhere in the segment inbetwean ?
            RD = (Dx * Dx1 + Dy * Dy1) / (Laenge * Laenge)

            If RD < 0 Then   'it not in the Linesegment?
                ' RD is clamped to the nearest endpoint when the foot of the perpendicular falls
                ' outside the segment.
                If LimitForInSegment Then RD = 0
            ElseIf RD > 1 Then
                If LimitForInSegment Then RD = 1
            End If
        End If
        Return Treffer
    End Function


End Class
