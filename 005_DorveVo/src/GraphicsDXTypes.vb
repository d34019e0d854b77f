Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D

''' <summary>
''' Small types the DirectX view uses: the structure extents, scene frames, the legend, screen
''' triangles, handle areas, the shadow square vertex and the view codes.
''' </summary>
Public Structure StrStructureSize
    Public xMax, xMin, yMax, yMin, zMax, zMin As Double
    Public Function GetDiagonal() As Double
        Return Math.Sqrt((xMax - xMin) ^ 2 + (yMax - yMin) ^ 2 + (zMax - zMin) ^ 2)
    End Function
End Structure

''' <summary>
''' Models StartModelNumber to EndModelNumber (0-based, inclusive) of the graphics collection form
''' one animation frame.
''' </summary>
Public Structure udtSceneFrame
    Public StartModelNumber As Integer
    Public EndModelNumber As Integer
End Structure

Public Structure DXLegendBox
    Public X() As Double
    Public Y() As Double
    Public Color As Integer
    Public TFactor As Integer
    Public Text As String
    Public TextX As Double
    Public TextY As Double
    Public TextColor As Integer
    Public TextAlpha As Integer
End Structure

''' <summary>
''' Legend of colour boxes in screen pixels. Boxes run from 1 to NumberBoxes; slot NumberBoxes + 1
''' may hold an extra text (the exponent).
''' </summary>
Public Structure DXStrLegend
    Public NumberBoxes As Integer
    Public Boxes() As DXLegendBox

    Public Sub initialize(ByVal NumColors As Integer)
        NumberBoxes = 0
        ReDim Boxes(NumColors + 1)
        For i As Integer = 0 To NumColors + 1
            Boxes(i).Text = ""
        Next
    End Sub

    Public Sub AddOneBox(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByVal x4 As Double, ByVal y4 As Double, ByVal Color As Integer, ByVal TFactor As Integer)
        NumberBoxes += 1
        If NumberBoxes + 1 > UBound(Boxes) Then ReDim Preserve Boxes(NumberBoxes + 1)
        With Boxes(NumberBoxes)
            .X = New Double() {0, x1, x2, x3, x4}
            .Y = New Double() {0, y1, y2, y3, y4}
            .Color = Color
            .TFactor = TFactor
        End With
    End Sub

    Public Sub AddOneText(ByVal Index As Integer, ByVal Text As String, ByVal x As Double, ByVal y As Double, ByVal TextColor As Integer, ByVal Alpha As Integer)
        If Index > UBound(Boxes) Then ReDim Preserve Boxes(Index)
        Boxes(Index).Text = Text
        Boxes(Index).TextX = x
        Boxes(Index).TextY = y
        Boxes(Index).TextColor = TextColor
        Boxes(Index).TextAlpha = Alpha
    End Sub
End Structure

Public Structure DXSCTriangle
    Public x1, y1, z1, x2, y2, z2, x3, y3, z3 As Single
    Public clr As Integer
    Public isScreen As Boolean
End Structure

''' <summary>
''' One handle area: a polygon kept with its colour, transparency and coordinate kind, drawn as a
''' fan of triangles from its first point.
''' </summary>
Public Structure DXTriangleCollection
    Public Color As Integer
    Public Alpha As Integer
    Public NumberPoints As Integer
    Public IsScreen As Boolean
    Public X() As Single
    Public Y() As Single
    Public Z() As Single

    Public Function AddOnePoly(ByVal inclr As Integer, ByVal inalpha As Integer, ByVal tot As Integer, ByVal InIsScreen As Boolean, ByVal inx() As Single, ByVal iny() As Single, ByVal inz() As Single) As Boolean
        Color = inclr
        Alpha = inalpha
        NumberPoints = tot
        IsScreen = InIsScreen
        X = CType(inx.Clone, Single())
        Y = CType(iny.Clone, Single())
        Z = CType(inz.Clone, Single())
        Return True
    End Function
End Structure

Public Structure ShadowVertex
    Public X, Y, Z, Rhw As Single
    Public Color As Integer
    Public Const Format As VertexFormats = VertexFormats.Transformed Or VertexFormats.Diffuse
End Structure

Public Enum enuCircularCaps
    CapsNone = 0
End Enum

''' <summary>
''' DirectX window view codes (the window's Orthoview): 0 the 3-D view, 3 plan, 4 developed
''' elevation.
''' </summary>
Public Enum View
    Isometric = 0
    PlateModel = 3
    ShellModel = 4
End Enum

Public Enum eView
    vSOPlan = 0
    vSOTrimetric = 3
    vS3d = 4
End Enum
