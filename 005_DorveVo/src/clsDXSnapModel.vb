''' <summary>
''' Keeps 1-based lists of snap points, edges and styles, and finds which one a screen click falls
''' on. Index 0 of each array is a spare slot, and every loop runs from 1 to the count.
''' </summary>
Public Class clsDXSnapModel
    Public Structure snpPoint
        Dim x As Double
        Dim y As Double
        Dim z As Double
        ''' <summary>
        ''' PerformSnap tests only entries with alive set. AddSnapPoints always sets it True.
        ''' </summary>
        Dim alive As Boolean ' true if point is defined in the model
        Dim Style As Integer ' ID of the style to draw the point (XWind Point Style)
    End Structure

    Public Structure snpEdge
        ''' <summary>
        ''' NodeI and NodeJ are 1-based indexes into the snap point list. They are not checked when
        ''' edges are added.
        ''' </summary>
        Dim NodeI As Integer ' id of point at start node
        Dim NodeJ As Integer ' id of point at end node
        Dim alive As Boolean ' true if edge is defined
        Dim Style As Integer ' ID of the style to draw the path
    End Structure

    ''' <summary>
    ''' x and y hold the style's vertices, and NodeI and NodeJ index into them, all from 1. Each
    ''' array is sized one larger than its count, so index 0 stays unused.
    ''' </summary>
    Public Structure snpStyle
        Dim NumberPoints As Integer
        Dim NumberLines As Integer
        Dim x() As Integer
        Dim y() As Integer
        Dim NodeI() As Integer
        Dim NodeJ() As Integer
        Dim clr As Integer
    End Structure

    Private m_NumberPoints As Integer ' number of points in snap list
    Private m_NumberEdges As Integer ' number of edges in snap list
    Private m_NumberStyles As Integer ' number of styles in snap list

    Private m_SnapPoints() As snpPoint ' arrays of 1 to number of points
    Private m_SnapEdges() As snpEdge ' arrays of 1 to number of edges
    Private m_SnapStyles() As snpStyle ' arrays of 1 to number of styles
    Public ReadOnly Property NumberPoints() As Integer
        Get
            Return m_NumberPoints
        End Get
    End Property
    Public ReadOnly Property NumberEdges() As Integer
        Get
            Return m_NumberEdges
        End Get
    End Property
    Public ReadOnly Property NumberStyles() As Integer
        Get
            Return m_NumberStyles
        End Get
    End Property
    Default Public ReadOnly Property SnapPoint(ByVal i As Integer) As snpPoint
        Get
            Return m_SnapPoints(i)
        End Get
    End Property
    Public ReadOnly Property SnapEdge(ByVal i As Integer) As snpEdge
        Get
            Return m_SnapEdges(i)
        End Get
    End Property
    Public ReadOnly Property SnapStyle(ByVal i As Integer) As snpStyle
        Get
            Return m_SnapStyles(i)
        End Get
    End Property
    Public Sub New()
        m_NumberPoints = 0
        m_NumberEdges = 0
        m_NumberStyles = 0
        ' ReDim (0) leaves one element at index 0 rather than an empty array, so later ReDim
        ' Preserve calls can grow it.
        ReDim m_SnapPoints(0) ' Redim to (0) to zero out array
        ReDim m_SnapEdges(0) ' Redim to (0) to zero out array
        ReDim m_SnapStyles(0)

        ' Add all my Stanards Styles
        Dim i As Integer
        i = 0
        m_SnapStyles(i).NumberPoints = 4
        m_SnapStyles(i).NumberLines = 4
        ReDim m_SnapStyles(i).x(m_SnapStyles(i).NumberPoints)
        ReDim m_SnapStyles(i).y(m_SnapStyles(i).NumberPoints)
        ReDim m_SnapStyles(i).NodeI(m_SnapStyles(i).NumberLines)
        ReDim m_SnapStyles(i).NodeJ(m_SnapStyles(i).NumberLines)
        m_SnapStyles(i).x(1) = -5
        m_SnapStyles(i).y(1) = -5
        m_SnapStyles(i).x(2) = 5
        m_SnapStyles(i).y(2) = -5
        m_SnapStyles(i).x(3) = 5
        m_SnapStyles(i).y(3) = 5
        m_SnapStyles(i).x(4) = -5
        m_SnapStyles(i).y(4) = 5
        m_SnapStyles(i).NodeI(1) = 1
        m_SnapStyles(i).NodeJ(1) = 2
        m_SnapStyles(i).NodeI(2) = 2
        m_SnapStyles(i).NodeJ(2) = 3
        m_SnapStyles(i).NodeI(3) = 3
        m_SnapStyles(i).NodeJ(3) = 4
        m_SnapStyles(i).NodeI(4) = 4
        m_SnapStyles(i).NodeJ(4) = 1
        m_SnapStyles(i).clr = 255
    End Sub
    ''' <summary>
    ''' Returns False only if the reset throws.
    ''' </summary>
    Public Function ClearSnapPoints() As Boolean
        Try
            m_NumberPoints = 0 ' reset number of points
            ReDim m_SnapPoints(0) ' Redim to (0) to zero out array
            Return True
        Catch ex As Exception

        End Try
    End Function
    Public Function ClearSnapEdges() As Boolean
        Try
            m_NumberEdges = 0 ' reset number of edgees
            ReDim m_SnapEdges(0) ' Redim to (0) to zero out array
            Return True
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' This also drops the built-in style 0. Index 0 then holds an empty style whose arrays are
    ''' Nothing.
    ''' </summary>
    Public Function ClearSnapStyles() As Boolean
        Try
            m_NumberStyles = 0
            ReDim m_SnapStyles(0)
            Return True
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' X, Y, Z and Style are read from index 1 to NumberPoints, so each needs at least NumberPoints
    ''' + 1 elements. New points take the ids after the existing ones.
    ''' </summary>
    Public Function AddSnapPoints(ByVal NumberPoints As Integer, ByVal X As Double(), ByVal Y As Double(), ByVal Z As Double(), ByVal Style As Integer()) As Boolean
        Try
            Dim StartID As Integer
            Dim i As Integer
            StartID = m_NumberPoints
            ' The upper bound is the old count plus the new count. For example, 3 existing and 2
            ' new gives bound 5, and the new points land at 4 and 5.
            ReDim Preserve m_SnapPoints(m_NumberPoints + NumberPoints)
            For i = 1 To NumberPoints
                m_SnapPoints(StartID + i).x = X(i)
                m_SnapPoints(StartID + i).y = Y(i)
                m_SnapPoints(StartID + i).z = Z(i)
                m_SnapPoints(StartID + i).alive = True
                m_SnapPoints(StartID + i).Style = Style(i)
            Next
            ' Until this line runs, the new slots exist but lie beyond m_NumberPoints and are not
            ' searched.
            m_NumberPoints = m_NumberPoints + NumberPoints
        Catch ex As Exception
            Return False

        End Try
        Return True
    End Function
    ''' <summary>
    ''' Inputs are read from index 1 to NumberEdges. NodeI and NodeJ must name points that exist
    ''' when PerformSnap runs. GetEdgeMinDistance reads them outside its Try, so an out-of-range id
    ''' throws out of PerformSnap.
    ''' </summary>
    Public Function AddSnapEdges(ByVal NumberEdges As Integer, ByVal NodeI As Integer(), ByVal NodeJ As Integer(), ByVal Style As Integer()) As Boolean
        Try
            Dim StartID As Integer
            Dim i As Integer
            StartID = m_NumberEdges
            ReDim Preserve m_SnapEdges(m_NumberEdges + NumberEdges)
            For i = 1 To NumberEdges
                m_SnapEdges(StartID + i).NodeI = NodeI(i)
                m_SnapEdges(StartID + i).NodeJ = NodeJ(i)
                m_SnapEdges(StartID + i).alive = True
                m_SnapEdges(StartID + i).Style = Style(i)
            Next
            m_NumberEdges = m_NumberEdges + NumberEdges
        Catch ex As Exception
            Return False

        End Try
        Return True
    End Function
    Public Function AddOneSnapStyle(ByVal NumberPoints As Integer, ByVal NumberLines As Integer, ByVal X As Integer(), ByVal Y As Integer(), ByVal NodeI As Integer(), ByVal NodeJ As Integer(), ByVal clr As Integer) As Boolean
        Dim i As Integer
        Dim oldCount As Integer = m_NumberStyles
        Try
            ' The count is raised first and used as the new id, so added styles are numbered 1, 2,
            ' 3 in order.
            m_NumberStyles = m_NumberStyles + 1
            ReDim Preserve m_SnapStyles(m_NumberStyles)
            Dim id As Integer
            id = m_NumberStyles
            m_SnapStyles(id).NumberPoints = NumberPoints
            m_SnapStyles(id).NumberLines = NumberLines
            ' Arrays get bounds NumberPoints and NumberLines. X and Y are read over
            ' 1..NumberPoints, and NodeI and NodeJ over 1..NumberLines.
            ReDim m_SnapStyles(id).x(m_SnapStyles(id).NumberPoints)
            ReDim m_SnapStyles(id).y(m_SnapStyles(id).NumberPoints)
            ReDim m_SnapStyles(id).NodeI(m_SnapStyles(id).NumberLines)
            ReDim m_SnapStyles(id).NodeJ(m_SnapStyles(id).NumberLines)
            For i = 1 To NumberPoints
                m_SnapStyles(id).x(i) = X(i)
                m_SnapStyles(id).y(i) = Y(i)
            Next
            For i = 1 To NumberLines
                m_SnapStyles(id).NodeI(i) = NodeI(i)
                m_SnapStyles(id).NodeJ(i) = NodeJ(i)
            Next
            m_SnapStyles(id).clr = clr
        Catch ex As Exception
            m_NumberStyles = oldCount
            Return False

        End Try
        Return True
    End Function

    ''' <summary>
    ''' InX, InY is the click in screen pixels, and inDM is the snap tolerance in the same units.
    ''' Returns True when at least one alive point or edge lies within tolerance, and then exactly
    ''' one of OutPointNumber and OutEdgeNumber is nonzero. outEdgeRd is the 0-to-1 position along
    ''' the chosen edge from NodeI, and 0 for a point.
    ''' </summary>
    Public Function PerformSnap(ByVal inDX As GraphicsDX, ByVal InX As Integer, ByVal InY As Integer, ByVal inDM As Integer, ByRef OutMinDistance As Integer, ByRef OutPointNumber As Integer, ByRef OutEdgeNumber As Integer, ByRef OutStyleNumber As Integer, ByRef outEdgeRd As Double) As Boolean
        Dim ptID As Integer ' Best (min) pt
        Dim edID As Integer ' best (min) edge
        Dim pDist As Double
        Dim edDist As Double
        Dim i As Integer
        Dim edgeRd As Double
        Dim ptDist As Double
        Dim lnDist As Double
        Dim lnRd As Double
        pDist = 0
        ptID = 0
        edDist = 0
        edID = 0
        edgeRd = 0
        For i = 1 To m_NumberPoints
            If m_SnapPoints(i).alive Then
                If GetPointMinDistance(inDX, inDM, InX, InY, i, ptDist) Then
                    ' We found a max that qualifies
                    If ptID = 0 Then ' 1st candidate
                        pDist = ptDist
                        ptID = i
                    Else ' better candidate
                        If pDist > ptDist Then
                            pDist = ptDist
                            ptID = i
                        End If
                    End If
                End If
            End If
        Next i

        For i = 1 To m_NumberEdges
            If m_SnapEdges(i).alive Then
                If GetEdgeMinDistance(inDX, inDM, InX, InY, i, lnDist, lnRd) Then
                    ' We found a max that qualifies
                    If edID = 0 Then ' 1st candidate
                        edDist = lnDist
                        edID = i
                        edgeRd = lnRd
                    Else ' better candidate
                        If edDist > lnDist Then
                            edDist = lnDist
                            edID = i
                            edgeRd = lnRd
                        End If
                    End If
                End If
            End If
        Next i
        'Bias points if distance between point and edge is essentially the same length
        If edID > 0 And ptID > 0 Then
            ' A qualifying point always has pDist below inDM, and edDist is never negative, so
            ' this test always holds. When both a point and an edge are in range, the point wins.
            If pDist <= edDist + inDM Then
                OutPointNumber = ptID
                OutEdgeNumber = 0
                ' OutMinDistance is an Integer, so the Double distance is rounded on assignment;
                ' for example, 3.6 becomes 4.
                OutMinDistance = pDist
                OutStyleNumber = m_SnapPoints(ptID).Style
                outEdgeRd = 0
                Return True
            Else
                OutPointNumber = 0
                OutEdgeNumber = edID
                OutMinDistance = edDist
                OutStyleNumber = m_SnapEdges(edID).Style
                outEdgeRd = edgeRd
                Return True
            End If
        ElseIf edID > 0 Then
            OutPointNumber = 0
            OutEdgeNumber = edID
            OutMinDistance = edDist
            OutStyleNumber = m_SnapEdges(edID).Style
            outEdgeRd = edgeRd
            Return True
        ElseIf ptID > 0 Then
            OutPointNumber = ptID
            OutEdgeNumber = 0
            OutMinDistance = pDist
            OutStyleNumber = m_SnapPoints(ptID).Style
            outEdgeRd = 0
            Return True
        Else
            ' When False, OutMinDistance and outEdgeRd keep the values the caller passed in.
            OutPointNumber = 0
            OutEdgeNumber = 0
            OutPointNumber = 0
            OutStyleNumber = 0
            Return False
        End If
    End Function
    ''' <summary>
    ''' Distance is measured in the screen plane only, and the projected depth NZ is ignored. The
    ''' test is strict: a point projected to (103,104) with a click at (100,100) is 5 away, so it
    ''' qualifies with inDm 6 but not with 5. A failed transform returns False and leaves
    ''' outDistance unchanged.
    ''' </summary>
    Private Function GetPointMinDistance(ByVal inDX As GraphicsDX, ByVal inDm As Integer, ByVal x As Integer, ByVal y As Integer, ByVal ptNumber As Integer, ByRef outDistance As Double) As Boolean
        Dim NX As Double ' Screen coord x
        Dim NY As Double ' Screen coord y
        Dim NZ As Double ' Screen coord z
        Dim mySnapPointDist As Double
        Dim PtX As Double 'Real x coordinate of point
        Dim PtY As Double 'Real y coordinate of point
        Dim PtZ As Double 'Real z coordinate of point
        With m_SnapPoints(ptNumber)
            PtX = .x
            PtY = .y
            PtZ = .z
        End With
        Try


            ' Now convert to Screen coordinates (phew!
            inDX.TransformRealToScreen(PtX, PtY, PtZ, NX, NY, NZ)
            mySnapPointDist = Math.Sqrt((NX - x) ^ 2 + (NY - y) ^ 2)
            ' is it in my snap distance
            If mySnapPointDist < inDm Then
                ' phew, this node is selected
                outDistance = mySnapPointDist
                Return True
            End If
        Catch ex As Exception

        End Try
        Return False
    End Function
    Private Function GetEdgeMinDistance(ByVal inDX As GraphicsDX, ByVal inDm As Integer, ByVal x As Integer, ByVal y As Integer, ByVal EdgeNumber As Integer, ByRef outDistance As Double, ByRef RelativeDistance As Double) As Boolean
        Dim NIX As Double ' Screen coord x (special use in calls)
        Dim NIY As Double ' Screen coord y (special use in calls)
        Dim NJX As Double ' Screen coord x (special use in calls)
        Dim NJY As Double ' Screen coord y (special use in calls)
        Dim NIZ As Double
        Dim NJZ As Double
        Dim LineDist As Double ' For the calls that do the work
        Dim LineRD As Double ' For the calls that do the work
        Dim PIX As Double ' Real coord x (special use in calls)
        Dim PIY As Double ' Real coord y (special use in calls)
        Dim PJX As Double ' Real coord x (special use in calls)
        Dim PJY As Double ' Real coord y (special use in calls)
        Dim PIZ As Double
        Dim PJZ As Double

        Dim PtID As Integer ' Point NUmber Holder
        ' These reads sit outside the Try, so a NodeI or NodeJ beyond the point array raises to
        ' the caller.
        PtID = m_SnapEdges(EdgeNumber).NodeI
        PIX = m_SnapPoints(PtID).x
        PIY = m_SnapPoints(PtID).y
        PIZ = m_SnapPoints(PtID).z
        PtID = m_SnapEdges(EdgeNumber).NodeJ
        PJX = m_SnapPoints(PtID).x
        PJY = m_SnapPoints(PtID).y
        PJZ = m_SnapPoints(PtID).z
        Try

            ' Convert Node I to screen
            inDX.TransformRealToScreen(PIX, PIY, PIZ, NIX, NIY, NIZ)
            ' Convert Node J to screen
            inDX.TransformRealToScreen(PJX, PJY, PJZ, NJX, NJY, NJZ)

            ' inDm is passed as DB, the same pixel tolerance used for points.
            If FindLineSnapClick(x, y, NIX, NIY, NJX, NJY, LineDist, LineRD, inDm) Then
                outDistance = LineDist
                RelativeDistance = LineRD
                Return True
            End If
        Catch ex As Exception

        End Try
        Return False
    End Function
    Private Function FindLineSnapClick(ByVal xp As Double, ByVal yp As Double, ByVal XI As Double, ByVal YI As Double, ByVal xj As Double, ByVal yj As Double, ByRef Distance As Double, ByRef RD As Double, ByRef DB As Double) As Boolean
        ' This function was taken from H. F. Abdulwadood, C. W. Dawson
        ' "Computer-Aided Design with Visual Basic" CRC Press, 2000
        ' Plus some modifications
        ' FOR:
        ' At Input:
        ' (xp, yp) is the coordinates of the reference point
        ' (xi, yi) the global x-ycoordinates of node i
        ' (xj, yj) the global x-y coordinates of node j
        ' DB is the snap distance

        ' At Output:
        ' RD is the relative distance of influence i, is given as 
        '  RD=(A*C + B*D)/(L^2) where:
        '  A= xj - xi, B=xp -xi, C= yj - yi, D = yp - yi, and L=dist between two ends
        ' See the reference for how it couldbe used

        ' Distance is the minimum distance from reference point to the line. This distance is normalized with
        ' respect to the unit length of the line and could be used as an error check to
        ' decide whether to accept the reference point as being sufficiently close to the ling.
        Dim A As Double, B As Double, C As Double, D As Double, E As Double, F As Double
        Dim flag As Boolean
        Dim xr As Double, xLow As Double, xHigh As Double, yLow As Double, yHigh As Double
        flag = False
        Distance = 0
        RD = 0
        ' First check if reference point is in the rectangle.If not in the rectangle
        ' Check the end points for closeness instead. The rectangle is a region around
        ' the line within distance of DB farfrom its end points.
        ' The following code segment would do this task
        ' Find xlow and xhigh points
        If XI < xj Then
            xLow = XI - DB
            xHigh = xj + DB
        Else
            xLow = xj - DB
            xHigh = XI + DB
        End If
        ' Check whether reference point is in the x-range
        If xp < xLow Or xp > xHigh Then GoTo forget
        ' Find ylow and yhigh points
        If YI < yj Then
            yLow = YI - DB
            yHigh = yj + DB
        Else
            yLow = yj - DB
            yHigh = YI + DB
        End If
        ' Check whether reference point is in the y-range
        If yp < yLow Or yp > yHigh Then GoTo forget
        A = xj - XI
        C = yj - YI
        E = Math.Sqrt(A * A + C * C)
        B = xp - XI
        D = yp - YI
        F = Math.Sqrt(B * B + D * D)
        ' E = 0 means both ends project to the same spot, so the distance to that single point is
        ' used instead.
        If E = 0 Then
            Distance = F
        Else
            Distance = Math.Abs((A * D - B * C) / E)
        End If
        ' Unlike the point test, a distance exactly equal to DB is accepted.
        If Distance > DB Then GoTo forget
        flag = True
        ' A zero-length edge still counts as a hit but leaves RD at 0.
        If E = 0 Then GoTo forget
        RD = (A * B + C * D) / (E * E)
        ' Clamping to 0..1 makes a hit beyond either end report that end.
        If RD < 0 Then
            RD = 0
        ElseIf RD > 1 Then
            RD = 1
        End If
forget:
        Return flag
    End Function

End Class
