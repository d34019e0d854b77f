' Groups a named model's points, texts, lines, triangles, meshes and nested child models, handing
' the Direct3D device to the collections that take one. FindMaxMin merges the line and triangle
' extents into a model box and centre; Centroid runs it on first use, while Max and Min need it to
' have run already. A point hit test keeps the nearest distance found in any collection or child,
' and a rectangle hit test stops at the first hit. Dispose releases every collection.
Imports Microsoft.DirectX.Direct3D
Public Class GraphicsModel
    Private m_Points As GraphicsPointCollection
    Private m_Texts As GraphicsTextCollection
    Private m_Lines As GraphicsPositionColoredLineCollection
    Private m_Triangles As GraphicsPositionNormalColoredTriangleCollection
    Private m_GraphicsObjects As GraphicsModelCollection
    Private m_Name As String
    Private m_Meshes As GraphicsMeshCollection

    ''' <summary>
    ''' Sized 0 to 3 by FindMaxMin; slots 1 to 3 hold one axis each and slot 0 is never set.
    ''' </summary>
    Private m_Max() As Double
    Private m_Min() As Double
    Private m_Centroid() As Double

    Private m_TotalVerticesForLines As Integer
    Private m_TotalVerticesForTriangles As Integer

    Private Function GetTotalLinesVertices() As Integer
        Return m_Lines.GetTotalVertices
    End Function

    Private Function GetTotalTrianglesVertices() As Integer
        Return m_Triangles.GetTotalVertices
    End Function

    ''' <summary>
    ''' Default property, so model(2) reads slot 2. The first read runs FindMaxMin; later reads
    ''' return the stored values even if geometry has changed, until FindMaxMin is called again.
    ''' </summary>
    Default Public ReadOnly Property Centroid(ByVal Index As Integer) As Double
        Get
            If m_Centroid Is Nothing Then
                FindMaxMin()
            End If
            Return m_Centroid(Index)
        End Get
    End Property

    ''' <summary>
    ''' No lazy fill here: reading before FindMaxMin or Centroid has run finds a Nothing array and
    ''' throws.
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

    ''' <summary>
    ''' Only meshes, lines and triangles receive the device; points, texts and child models are
    ''' built without it.
    ''' </summary>
    Public Sub New(ByVal inName As String, ByVal CurrentD3DDev As Device)
        m_Points = New GraphicsPointCollection()
        m_Meshes = New GraphicsMeshCollection(CurrentD3DDev)
        m_Texts = New GraphicsTextCollection()
        m_Lines = New GraphicsPositionColoredLineCollection(CurrentD3DDev)
        m_Triangles = New GraphicsPositionNormalColoredTriangleCollection(CurrentD3DDev)
        m_GraphicsObjects = New GraphicsModelCollection()
        m_Name = inName
    End Sub
    Public Sub Dispose()
        Finalize()
        m_Points.Dispose()
        m_Meshes.Dispose()
        m_Texts.Dispose()
        m_Lines.Dispose()
        m_Triangles.Dispose()
        m_GraphicsObjects.Dispose()
    End Sub
    Public ReadOnly Property Points() As GraphicsPointCollection
        Get
            Return m_Points
        End Get
    End Property

    Public ReadOnly Property Meshes() As GraphicsMeshCollection
        Get
            Return m_Meshes
        End Get
    End Property

    Public ReadOnly Property Texts() As GraphicsTextCollection
        Get
            Return m_Texts
        End Get
    End Property

    Public ReadOnly Property Lines() As GraphicsPositionColoredLineCollection
        Get
            Return m_Lines
        End Get
    End Property

    Public ReadOnly Property Triangles() As GraphicsPositionNormalColoredTriangleCollection
        Get
            Return m_Triangles
        End Get
    End Property

    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property

    Public ReadOnly Property GraphicsObjects() As GraphicsModelCollection
        Get
            Return m_GraphicsObjects
        End Get
    End Property


    ''' <summary>
    ''' Refreshes the line and triangle collections' own extents first, then takes per-axis extremes
    ''' across those two only; points, meshes and child models don't count. Lines spanning X 0 to 10
    ''' and triangles 5 to 20 give 0 to 20 and centre 10.
    ''' </summary>
    Public Function FindMaxMin() As Boolean
        ReDim m_Max(3)
        ReDim m_Min(3)
        ReDim m_Centroid(3)
        m_Lines.FindMaxMin()
        m_Triangles.FindMaxMin()
        m_Max(1) = System.Math.Max(m_Lines.Max(1), m_Triangles.Max(1))
        m_Max(2) = System.Math.Max(m_Lines.Max(2), m_Triangles.Max(2))
        m_Max(3) = System.Math.Max(m_Lines.Max(3), m_Triangles.Max(3))

        m_Min(1) = System.Math.Min(m_Lines.Min(1), m_Triangles.Min(1))
        m_Min(2) = System.Math.Min(m_Lines.Min(2), m_Triangles.Min(2))
        m_Min(3) = System.Math.Min(m_Lines.Min(3), m_Triangles.Min(3))

        m_Centroid(1) = (m_Max(1) + m_Min(1)) / 2.0#
        m_Centroid(2) = (m_Max(2) + m_Min(2)) / 2.0#
        m_Centroid(3) = (m_Max(3) + m_Min(3)) / 2.0#

    End Function

    ''' <summary>
    ''' Each collection reports into its own distance variable, and the branches below combine only
    ''' those that hit, covering all seven hit combinations. Example: a line hit at 4, a mesh hit at
    ''' 2 and no triangle hit give 2. With no hit anywhere, minDistance is left as passed and the
    ''' result is False.
    ''' </summary>
    Public Function PerformHitTest(ByVal x As Integer, ByVal y As Integer, ByRef minDistance As Double) As Boolean
        Dim ResultLine As Boolean
        Dim PerformHitTestResultLine As Boolean
        Dim PerformHitTestResultTriangle As Boolean
        Dim PerformHitTestResultMech As Boolean
        Dim MinDistanceLine As Double
        Dim MinDistanceTriangle As Double
        Dim MinDistanceMesh As Double
        PerformHitTestResultLine = m_Lines.PerformHitTest(x, y, MinDistanceLine)
        PerformHitTestResultTriangle = m_Triangles.PerformHitTest(x, y, MinDistanceTriangle)
        PerformHitTestResultMech = m_Meshes.PerformHitTest(x, y, MinDistanceMesh)
        If PerformHitTestResultLine And PerformHitTestResultTriangle And PerformHitTestResultMech Then
            minDistance = System.math.Min(MinDistanceLine, MinDistanceTriangle)
            minDistance = System.math.Min(minDistance, MinDistanceMesh)
            ResultLine = True
        ElseIf PerformHitTestResultLine And PerformHitTestResultTriangle Then
            minDistance = System.math.Min(MinDistanceLine, MinDistanceTriangle)
            ResultLine = True
        ElseIf PerformHitTestResultTriangle And PerformHitTestResultMech Then
            minDistance = System.math.Min(MinDistanceTriangle, MinDistanceMesh)
            ResultLine = True
        ElseIf PerformHitTestResultMech And PerformHitTestResultLine Then
            minDistance = System.math.Min(MinDistanceMesh, MinDistanceLine)
            ResultLine = True
        ElseIf PerformHitTestResultLine Then
            minDistance = MinDistanceLine
            ResultLine = True
        ElseIf PerformHitTestResultTriangle Then
            minDistance = MinDistanceTriangle
            ResultLine = True
        ElseIf PerformHitTestResultMech Then
            minDistance = MinDistanceMesh
            ResultLine = True
        End If

        ' Children are tested recursively, so hits at any depth count; MinDistanceMesh is reused
        ' here and read only after a child reports a hit.
        Dim Em As GraphicsModel
        For Each Em In Me.m_GraphicsObjects.Models
            PerformHitTestResultMech = Em.PerformHitTest(x, y, MinDistanceMesh)
            If PerformHitTestResultMech Then
                If ResultLine Then
                    minDistance = System.math.Min(minDistance, MinDistanceMesh)
                Else
                    ResultLine = True
                    minDistance = MinDistanceMesh
                End If
            End If

        Next

        PerformHitTest = ResultLine
    End Function

    ''' <summary>
    ''' Checks lines, then triangles, meshes and children, and returns True at the first hit, so
    ''' later collections are not tested.
    ''' </summary>
    Public Function PerformHitTest(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Boolean

        Dim vbResultLine As Boolean
        Dim vbResultTriangle As Boolean
        Dim vbResultMesh As Boolean
        Dim vbResultGraphicsExtraLines As Boolean

        vbResultLine = Me.Lines.PerformHitTest(x1, y1, x2, y2)
        If vbResultLine Then Return True

        vbResultTriangle = Me.Triangles.PerformHitTest(x1, y1, x2, y2)
        If vbResultTriangle Then Return True

        vbResultMesh = Me.Meshes.PerformHitTest(x1, y1, x2, y2)
        If vbResultMesh Then Return True

        Dim Em As GraphicsModel
        For Each Em In Me.m_GraphicsObjects.Models
            vbResultGraphicsExtraLines = Em.PerformHitTest(x1, y1, x2, y2)
            If vbResultGraphicsExtraLines Then Return True
        Next

        Return False

    End Function

End Class
