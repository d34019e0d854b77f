' Draws the 2D overlays of a Direct3D scene: selection highlights, blinker lines and crosses,
' point triangles, legend texts and temporary texts. It also holds simple properties for render
' state, camera, projection values and a window box. World points reach the screen either through
' TransformRealToScreen or through TransformGlobal2Local2D, which chains the stored world, view
' and projection matrices with a viewport mapping. Selected lines become screen-space dotted
' vertices in the shared vbCubeSelection buffer, which is rebuilt for each model just before that
' model is drawn. Text helpers swap TSprite's transform to rotate about the text anchor and then
' put it back, and the overlay arrays are read from index 1 by fixed column numbers.
#Region "Imports"

Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D

#End Region

Partial Public Class GraphicsDX
    Implements IDisposable

#Region "Member variables"

    ''' <summary>
    ''' Screen-space (TransformedColored) vertices of the dotted selection lines;
    ''' PrepareSelectedLines disposes and recreates it, and the line draws read it right after.
    ''' </summary>
    Private vbCubeSelection As Microsoft.DirectX.Direct3D.VertexBuffer

    'Point 'triangles'
    Private NumberPointTriangles As Integer
    ''' <summary>
    ''' Pre-transformed coloured triangles drawn by DrawPoint2Dtriangles; NumberPointTriangles is
    ''' the triangle count passed to DrawPrimitives, and zero skips drawing.
    ''' </summary>
    Private vbPoint As VertexBuffer


    '// did we successfully initialise?
    Private m_InitOkay As Boolean

    '// display controls
    Private m_RenderWireframe As Boolean, m_RenderTextures As Boolean, _
        m_BackFaceCulling As Boolean

    '// fps
    Private Const TEXT_ALPHA As Integer = 200
    ''' <summary>
    ''' Gates the setters of wireframe, useTextures, backFaceCulling and drawFrameRate, which throw
    ''' while this is False.
    ''' </summary>
    Private m_DrawFPS As Boolean

    '// what we're looking at
    Private m_Camera As Vector3

    'Aperature angle
    Private m_AperAngle As Double


    ''' <summary>
    ''' Projection offsets and zoom sizes; in this file they are only stored and returned through
    ''' the DXProjection, DyProjection, DXZoomWidth, DXZoomHeight and ZoomFactorX properties.
    ''' </summary>
    Private m_DX As Single, m_DY As Single, m_ZoomWidth As Single, m_ZoomHeight As Single, m_ZoomFactor As Single

    Private m_CameraDistance As Double

    ''' <summary>
    ''' Sprite that every text helper draws through; its Transform is replaced while drawing rotated
    ''' text and restored afterwards.
    ''' </summary>
    Private TSprite As Sprite

    'Matrices
    Dim matw As Matrix, matv As Matrix, matp As Matrix

    '// everything we've loaded

#End Region

#Region "Blinker variables"

    ''' <summary>
    ''' Counts of rows used in DXBlinkerLines and DXBlinkerPoints; DrawBlinkerLines loops from 1 to
    ''' each count and exits at once when both are zero.
    ''' </summary>
    Public DXNumberBlinkerLines, DXNumberBlinkerPoints As Integer
    ''' <summary>
    ''' Second index is the item, from 1; first index is a column: lines use 1-2 and 4-5 as screen
    ''' end points, 7 colour, 8 width, 9 pattern and 10 the colour's second argument; points use 1-2
    ''' centre, 4 colour, 5 width and 6 pattern.
    ''' </summary>
    Public DXBlinkerLines, DXBlinkerPoints As Double(,)

#End Region

#Region "Legend variables"

    ''' <summary>
    ''' DrawLegendTexts reads NumberBoxes and the Text, TextX, TextY and TextColor of each box; zero
    ''' boxes draws nothing.
    ''' </summary>
    Public DXLegend As DXStrLegend


#End Region

#Region "Window Box Properties"
    Private DrawWin As Boolean
    ''' <summary>
    ''' Window box corners and colour; this file only stores and returns them.
    ''' </summary>
    Private WinX1, WinX2, WinY1, WinY2 As Single

    Private WinClr As Integer

#End Region


#Region "Variables for temp texts"
    ''' <summary>
    ''' Number of entries used in DXTempTexts and DXTempTextsCoord, both read from index 1 by
    ''' DrawTempTexts.
    ''' </summary>
    Private DXNumberTempTexts As Integer
    Private DXTempTexts() As String
    ''' <summary>
    ''' Columns per text: 1-3 start point, 4-6 end point, 7 colour, 8 set to -1 when 1-2 and 4-5 are
    ''' already screen coordinates, 9 justification (-1 left, 0 centre, 1 right, anything else
    ''' centre).
    ''' </summary>
    Private DXTempTextsCoord(,) As Double
#End Region

#Region "Initialisation and disposal"


#End Region


#Region "Graphics Properties"


    ''' <summary>
    ''' Setting it changes the device fill mode right away as well as the stored flag.
    ''' </summary>
    Public Property wireframe() As Boolean
        Get
            wireframe = m_RenderWireframe
        End Get
        Set(ByVal value As Boolean)
            If Not m_InitOkay Then Throw New Exception("Unable to change to wireframe rendering: engine was not properly initialised")

            m_RenderWireframe = value

            If value Then
                m_D3DDev.RenderState.FillMode = FillMode.WireFrame
            Else
                m_D3DDev.RenderState.FillMode = FillMode.Solid
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only the flag is stored; the device state is not touched here.
    ''' </summary>
    Public Property useTextures() As Boolean
        Get
            useTextures = m_RenderTextures
        End Get
        Set(ByVal value As Boolean)
            If Not m_InitOkay Then Throw New Exception("Unable to change texture rendering: engine was not properly initialised")
            m_RenderTextures = value
        End Set
    End Property

    ''' <summary>
    ''' Cull.CounterClockwise hides triangles whose screen winding is counter-clockwise, which
    ''' Direct3D treats as back faces by default; False draws both sides.
    ''' </summary>
    Public Property backFaceCulling() As Boolean
        Get
            backFaceCulling = m_BackFaceCulling
        End Get
        Set(ByVal value As Boolean)
            If Not m_InitOkay Then Throw New Exception("Unable to change back face culling status: engine was not properly initialised")

            m_BackFaceCulling = value

            If value Then
                m_D3DDev.RenderState.CullMode = Cull.CounterClockwise
            Else
                m_D3DDev.RenderState.CullMode = Cull.None
            End If
        End Set
    End Property

#End Region

#Region "Zoom Factor"

    Public Property ZoomFactorX() As Single
        Get
            ZoomFactorX = m_ZoomFactor
        End Get
        Set(ByVal value As Single)
            m_ZoomFactor = value
        End Set
    End Property

#End Region

    Public Property drawFrameRate() As Boolean
        Get
            drawFrameRate = m_DrawFPS
        End Get
        Set(ByVal value As Boolean)
            If Not m_InitOkay Then Throw New Exception("Unable to change frame-rate rendering: engine was not properly initialised")
            m_DrawFPS = value
        End Set
    End Property

#Region "Properties for Window Box"

    Public Property CurrentAperAngle() As Double
        Get
            CurrentAperAngle = m_AperAngle

        End Get
        Set(ByVal value As Double)
            m_AperAngle = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only accessor for the stored camera distance.
    ''' </summary>
    Public Function CameraDistance() As Double
        CameraDistance = m_CameraDistance
    End Function

    Public Property CameraPosition() As Vector3
        Get
            CameraPosition = m_Camera
        End Get

        Set(ByVal value As Vector3)
            m_Camera = value
        End Set
    End Property

    Public Property EyePosition() As Vector3
        Get
            EyePosition = m_Eye
        End Get

        Set(ByVal value As Vector3)
            m_Eye = value
        End Set
    End Property

    Public Property FocusPosition() As Vector3
        Get
            FocusPosition = m_Focus
        End Get

        Set(ByVal value As Vector3)
            m_Focus = value
        End Set
    End Property


#End Region
    '*************************************************************
    Public Property DXProjection() As Single
        Get
            DXProjection = m_DX
        End Get
        Set(ByVal value As Single)
            m_DX = value
        End Set
    End Property

    Public Property DyProjection() As Single
        Get
            DyProjection = m_DY
        End Get
        Set(ByVal value As Single)
            m_DY = value
        End Set
    End Property

    Public Property DXZoomHeight() As Single
        Get
            DXZoomHeight = m_ZoomHeight
        End Get
        Set(ByVal value As Single)
            m_ZoomHeight = value
        End Set
    End Property

    Public Property DXZoomWidth() As Single
        Get
            DXZoomWidth = m_ZoomWidth
        End Get
        Set(ByVal value As Single)
            m_ZoomWidth = value
        End Set
    End Property

    ''' <summary>
    ''' Writes the device projection directly; matp is left unchanged, so TransformGlobal2Local2D
    ''' keeps using its own stored projection.
    ''' </summary>
    Public Sub ChangeProjection(inMatrix As Matrix)
        m_D3DDev.Transform.Projection = inMatrix

    End Sub


    '*************************************************************
    Public Property WindowClr() As Integer
        Get
            WindowClr = WinClr
        End Get
        Set(ByVal value As Integer)
            WinClr = value
        End Set
    End Property

    '*************************************************************
    Public Property DrawWindowBox() As Boolean
        Get
            DrawWindowBox = DrawWin
        End Get
        Set(ByVal value As Boolean)
            DrawWin = value
        End Set
    End Property

    Public Property WindowX1() As Single
        Get
            WindowX1 = WinX1
        End Get
        Set(ByVal value As Single)
            WinX1 = value
        End Set
    End Property

    Public Property WindowX2() As Single
        Get
            WindowX2 = WinX2
        End Get
        Set(ByVal value As Single)
            WinX2 = value
        End Set
    End Property

    Public Property WindowY1() As Single
        Get
            WindowY1 = WinY1
        End Get
        Set(ByVal value As Single)
            WinY1 = value
        End Set
    End Property

    Public Property WindowY2() As Single
        Get
            WindowY2 = WinY2
        End Get
        Set(ByVal value As Single)
            WinY2 = value
        End Set
    End Property


    ''' <summary>
    ''' Projects a world point to screen pixels by chaining matw, matv and matp and then mapping
    ''' clip space to the viewport, so those three fields must hold the current frame's matrices.
    ''' For example, with a clip result of x/w = 0 and y/w = 1 on an 800 by 600 viewport, xx = 400
    ''' and yy = 0, which is the top centre.
    ''' </summary>
    Public Function TransformGlobal2Local2D(x As Double, y As Double, z As Double, ByRef xx As Double, ByRef yy As Double, ByRef zz As Double) As Boolean

        Dim a, b, c, d, e, f, g, h, i, j, k, l, m, n, o, p As Double
        Dim ScrHeight, ScrWidth As Double
        Dim w As Double = 1.0

        If m_OrthoView = 4 Then
        End If

        Dim vec As Double, ww As Double, xxu As Double, yyu As Double, zzu As Double, xxv As Double, yyv As Double
        Dim zzv As Double, xxp As Double, yyp As Double, zzp As Double
        Dim xs, ys, zs As Double

        'Now Transform by the World matrix
        TransformWithMatrix(matw, x, y, z, w, xxu, yyu, zzu, ww)

        'Transform this result by the view matrix
        TransformWithMatrix(matv, xxu, yyu, zzu, ww, xxv, yyv, zzv, ww)

        'Transform the result by the projection matrix
        TransformWithMatrix(matp, xxv, yyv, zzv, ww, xxp, yyp, zzp, vec)

        'Now transform the object by the screen coordinates
        ScrWidth = m_D3DDev.Viewport.Width
        ' The viewport size turns normalised device coordinates, which run from -1 to 1, into
        ' pixels.
        ScrHeight = m_D3DDev.Viewport.Height
        a = ScrWidth
        b = 0
        c = 0
        d = 0
        e = 0
        f = -ScrHeight
        g = 0
        h = 0
        i = 0
        j = 0
        k = 1
        l = 0
        m = ScrWidth
        n = ScrHeight
        o = 0
        p = 1
        ' Applies the viewport scale before the divide by w: x is scaled by the width, and y is
        ' flipped and shifted so that +1 maps to the top row.
        xs = a * xxp
        ys = f * yyp + n * vec
        zs = zzp
        ww = vec
        ' A w of zero would divide by zero, so that case falls back to TransformRealToScreen on
        ' the original world point.
        If vec <> 0 Then
            ' The halving maps the -width to +width range onto 0 to width; yy works out as
            ' ScrHeight * (1 - y/w) / 2, so y/w = -1 gives ScrHeight, the bottom row.
            xx = xs / vec / 2 + ScrWidth / 2
            yy = ys / vec / 2
            zz = zzp / vec
        Else
            TransformRealToScreen(x, y, z, xx, yy, zz)
        End If

        ' Returns True whichever branch ran, so callers such as DrawTempTexts always treat the
        ' projection as valid.
        Return True
    End Function

    ''' <summary>
    ''' Multiplies the homogeneous point (x, y, z, w) by mat and returns all four components through
    ''' the ByRef outputs. Because w arrives ByVal, a caller may pass the same variable as both the
    ''' input w and the output ww.
    ''' </summary>
    Private Function TransformWithMatrix(mat As Matrix, x As Double, y As Double, z As Double, w As Double, ByRef xx As Double, ByRef yy As Double, ByRef zz As Double, ByRef ww As Double) As Boolean

        Dim a, b, c, d, e, f, g, h, i, j, k, l, m, n, o, p As Double

        a = mat.M11
        b = mat.M12
        c = mat.M13
        d = mat.M14

        e = mat.M21
        f = mat.M22
        g = mat.M23
        h = mat.M24

        i = mat.M31
        j = mat.M32
        k = mat.M33
        l = mat.M34

        m = mat.M41
        n = mat.M42
        o = mat.M43
        p = mat.M44

        xx = x * a + y * b + z * c + w * d
        yy = x * e + y * f + z * g + w * h
        zz = x * i + y * j + z * k + w * l
        ww = x * m + y * n + z * o + w * p

        ' Row-vector convention used by Direct3D: each output is the input dotted with one column
        ' of mat, e.g. xx = x*M11 + y*M21 + z*M31 + w*M41. These four assignments are the values
        ' the caller receives.
        xx = x * a + y * e + z * i + w * m
        yy = x * b + y * f + z * j + w * n
        zz = x * c + y * g + z * k + w * o
        ww = x * d + y * h + z * l + w * p


    End Function


    ''' <summary>
    ''' For each temporary text, finds the screen position of its two end points and draws the text
    ''' at their midpoint, rotated to follow the segment from start to end.
    ''' </summary>
    Public Function DrawTempTexts() As Boolean

        Dim iCount As Integer
        Dim Angle, Angle1 As Double
        Dim DisplOK As Boolean
        Dim x, y, z, xx, yy, zz As Double

        For iCount = 1 To DXNumberTempTexts
            DisplOK = False
            ' A -1 in column 8 means the stored coordinates are already in pixels, so no
            ' projection is done and column 3 and column 6 are ignored.
            If DXTempTextsCoord(8, iCount) = -1 Then
                x = DXTempTextsCoord(1, iCount)
                y = DXTempTextsCoord(2, iCount)
                z = 0.1
                xx = DXTempTextsCoord(4, iCount)
                yy = DXTempTextsCoord(5, iCount)
                zz = 0.1
                DisplOK = True
            ElseIf TransformGlobal2Local2D(DXTempTextsCoord(1, iCount), DXTempTextsCoord(2, iCount), _
                                    DXTempTextsCoord(3, iCount), x, y, z) Then
                If TransformGlobal2Local2D(DXTempTextsCoord(4, iCount), DXTempTextsCoord(5, iCount), _
                            DXTempTextsCoord(6, iCount), xx, yy, zz) Then
                    DisplOK = True

                End If
            End If
            If DisplOK Then

                ' The vertical difference simplifies to y - yy, which is the same segment measured
                ' with y growing upward instead of downward in screen pixels.
                Angle1 = CalCulateAngle2(xx - x, m_D3DDev.Viewport.Height - yy - (m_D3DDev.Viewport.Height - y))

                Angle = CalCulateAngle2(xx - x, yy - y)

                ' For the two ranges of Angle1 tested here, the text angle is turned by half a
                ' turn, +π or −π, so text along those segment directions is drawn the other way
                ' round.
                If Angle1 > Math.PI And Angle1 <= 1.5 * Math.PI Then
                    Angle = Angle + Math.PI
                ElseIf Angle1 > Math.PI / 2 And Angle1 < Math.PI Then
                    Angle = Angle - Math.PI
                End If

                ' Column 9 picks the alignment letter passed to DisplayTextForSnap; unknown values
                ' fall back to centred.
                Select Case DXTempTextsCoord(9, iCount)
                    Case 0
                        DisplayTextForSnap(DXTempTexts(iCount), (x + xx) / 2, (y + yy) / 2, CInt(DXTempTextsCoord(7, iCount)), _
                                                                Angle, "C")

                    Case -1
                        DisplayTextForSnap(DXTempTexts(iCount), (x + xx) / 2, (y + yy) / 2, CInt(DXTempTextsCoord(7, iCount)), _
                                                            Angle, "L")
                    Case 1
                        DisplayTextForSnap(DXTempTexts(iCount), (x + xx) / 2, (y + yy) / 2, CInt(DXTempTextsCoord(7, iCount)), _
                                                            Angle, "R")
                    Case Else
                        DisplayTextForSnap(DXTempTexts(iCount), (x + xx) / 2, (y + yy) / 2, CInt(DXTempTextsCoord(7, iCount)), _
                                                            Angle, "C")
                End Select

            End If
        Next

    End Function

    Public Function DrawHandleTexts() As Boolean


    End Function

    Public Function DrawSnapTexts() As Boolean


    End Function

    Public Function DrawLegendTexts() As Boolean

        Dim i As Integer

        ' With no boxes the loop is skipped entirely.
        If DXLegend.NumberBoxes = 0 Then
            Exit Function
        End If

        For i = 1 To DXLegend.NumberBoxes + 1
            DisplayTextForLegend(DXLegend.Boxes(i).Text, DXLegend.Boxes(i).TextX, DXLegend.Boxes(i).TextY, _
                                 DXLegend.Boxes(i).TextColor, 0, "L", False)
        Next

    End Function

    ''' <summary>
    ''' Draws the pre-transformed point triangles with depth testing but with depth writes off, so
    ''' they are tested against the scene but do not hide anything drawn after them.
    ''' </summary>
    Public Function DrawPoint2Dtriangles() As Boolean


        If NumberPointTriangles > 0 Then
            m_D3DDev.RenderState.ZBufferEnable = True
            m_D3DDev.RenderState.ZBufferWriteEnable = False

            m_D3DDev.SetStreamSource(0, vbPoint, 0)
            m_D3DDev.VertexFormat = CustomVertex.TransformedColored.Format

            ' Clearing the texture and enabling alpha blending lets the vertex colours and their
            ' alpha show directly.
            m_D3DDev.SetTexture(0, Nothing)
            m_D3DDev.RenderState.AlphaBlendEnable = True

            m_D3DDev.DrawPrimitives(PrimitiveType.TriangleList, 1, NumberPointTriangles)

            m_D3DDev.RenderState.AlphaBlendEnable = False
            ' Depth writes and alpha blending are turned back to the state the rest of the frame
            ' expects.
            m_D3DDev.RenderState.ZBufferWriteEnable = True


        End If

    End Function


    ''' <summary>
    ''' Draws each blinker line as a screen-space D3DX Line, and each blinker point as an X made of
    ''' two diagonals. A new Line object is created and disposed for every item, so no device
    ''' resource outlives the call.
    ''' </summary>
    Public Function DrawBlinkerLines() As Boolean


        Dim i, iWidth, IRed As Integer, NewColor As System.Drawing.Color

        If DXNumberBlinkerLines + DXNumberBlinkerPoints = 0 Then
            Exit Function
        End If

        Dim line As Line

        If DXNumberBlinkerLines > 0 Then
            For i = 1 To DXNumberBlinkerLines
                line = New Line(m_D3DDev)
                Dim vertex(1) As Vector2
                vertex(0).X = DXBlinkerLines(1, i)
                vertex(0).Y = DXBlinkerLines(2, i)
                vertex(1).X = DXBlinkerLines(4, i)
                vertex(1).Y = DXBlinkerLines(5, i)
                ' Column 10 supplies the second argument of
                ' ConvertIntegerToColor. Column 7 holds the colour, and columns 1-2 and 4-5 are
                ' the screen end points.
                IRed = CInt(DXBlinkerLines(10, i))
                NewColor = ConvertIntegerToColor(CInt(DXBlinkerLines(7, i)), IRed)

                IRed = NewColor.ToArgb
                ' A zero or negative width keeps the Line's default width.
                If DXBlinkerLines(8, i) > 0 Then
                    line.Width = DXBlinkerLines(8, i)
                End If
                line.Antialias = True
                ' Pattern value 1 applies a fixed dash bit pattern at scale 1; value 0, or any
                ' other value, leaves a solid line.
                Select Case DXBlinkerLines(9, i)
                    Case 0
                    Case 1
                        line.Pattern = &H3FFFFFC
                        line.PatternScale = 1
                End Select


                line.Begin()
                line.Draw(vertex, NewColor)
                line.End()
                line.Dispose()

            Next

        End If

        If DXNumberBlinkerPoints > 0 Then
            For i = 1 To DXNumberBlinkerPoints
                Dim line1, line2 As Line
                line1 = New Line(m_D3DDev)
                line2 = New Line(m_D3DDev)

                Dim vertex1(1) As Vector2
                Dim vertex2(1) As Vector2

                ' The two diagonals span 5 pixels each way from the centre; for a point at (100,
                ' 50) they run (95,45)-(105,55) and (95,55)-(105,45).
                vertex1(0).X = DXBlinkerPoints(1, i) - 5
                vertex1(0).Y = DXBlinkerPoints(2, i) - 5
                vertex1(1).X = DXBlinkerPoints(1, i) + 5
                vertex1(1).Y = DXBlinkerPoints(2, i) + 5
                vertex2(0).X = DXBlinkerPoints(1, i) - 5
                vertex2(0).Y = DXBlinkerPoints(2, i) + 5
                vertex2(1).X = DXBlinkerPoints(1, i) + 5
                vertex2(1).Y = DXBlinkerPoints(2, i) - 5

                iWidth = 128
                ' Point crosses pass 128 as the colour's second argument, unlike lines, which take
                ' it from column 10.
                NewColor = ConvertIntegerToColor(CInt(DXBlinkerPoints(4, i)), iWidth)
                IRed = NewColor.ToArgb
                If DXBlinkerPoints(5, i) > 0 Then
                    line1.Width = DXBlinkerPoints(5, i)
                    line2.Width = DXBlinkerPoints(5, i)
                End If
                line1.Antialias = True
                line2.Antialias = True
                Select Case DXBlinkerPoints(6, i)
                    Case 0
                    Case 1
                        line1.Pattern = &H3FFFFFC
                        line1.PatternScale = 1
                        line2.Pattern = &H3FFFFFC
                        line2.PatternScale = 1
                End Select


                line1.Begin()
                line1.Draw(vertex1, NewColor)
                line1.End()
                line2.Begin()
                line2.Draw(vertex2, NewColor)
                line2.End()
                line1.Dispose()
                line2.Dispose()

            Next

        End If


    End Function


    ''' <summary>
    ''' Selection lines are drawn before selection triangles on each call.
    ''' </summary>
    Public Function DrawSelection() As Boolean

        ' this procedure replaces a different way of drawing lines using quick method
        DrawSelectionLines()
        DrawSelectionTriangles()

    End Function

    ''' <summary>
    ''' For every model with selected triangles, draws its selection vertex buffer as a triangle
    ''' list with alpha blending. The world transform is set to identity, so those vertices are used
    ''' as world coordinates, and it remains identity after this method returns.
    ''' </summary>
    Public Function DrawSelectionTriangles() As Boolean


        Dim S3D As GraphicsModel
        For Each S3D In m_GraphicsObjects.Models
            With S3D

                If .Triangles.SelectedTriangles <= 0 Then
                Else
                    Dim mat As Matrix = Matrix.Identity

                    m_D3DDev.SetStreamSource(0, .Triangles.VBTrianglesForSelection, 0)
                    m_D3DDev.VertexFormat = CustomVertex.PositionNormalColored.Format
                    m_D3DDev.Transform.World = mat

                    m_D3DDev.SetTexture(0, Nothing)
                    m_D3DDev.RenderState.AlphaBlendEnable = True
                    m_D3DDev.DrawPrimitives(PrimitiveType.TriangleList, 1, .Triangles.SelectedTriangles)
                    m_D3DDev.RenderState.AlphaBlendEnable = False
                End If

            End With

        Next

    End Function

    ''' <summary>
    ''' For each model with selected lines, rebuilds vbCubeSelection with that model's dotted
    ''' screen-space segments and then draws them at once. Because the buffer is shared, each
    ''' model's prepare and draw must stay together inside one iteration.
    ''' </summary>
    Public Function DrawSelectionLines() As Boolean
        Dim S3D As GraphicsModel
        Dim nu As Integer
        For Each S3D In m_GraphicsObjects.Models
            With S3D
                If .Lines.SelectedLines > 0 Then
                    Dim tot As Integer
                    Dim SelList() As Boolean

                    tot = .Lines.SelectedLines
                    SelList = .Lines.SelectedList

                    ' tot is passed ByVal and keeps the selected-line count; nu comes back as the
                    ' number of vertices written into vbCubeSelection.
                    PrepareSelectedLines(tot, SelList, nu, S3D)

                    If tot > 0 Then
                        ' Lighting is turned off because TransformedColored vertices carry their
                        ' own colour; it is set back to True afterwards.
                        m_D3DDev.RenderState.Lighting = False

                        m_D3DDev.SetStreamSource(0, vbCubeSelection, 0)
                        m_D3DDev.VertexFormat = CustomVertex.TransformedColored.Format
                        m_D3DDev.SetTexture(0, Nothing)
                        m_D3DDev.RenderState.AlphaBlendEnable = True
                        m_D3DDev.RenderState.AntiAliasedLineEnable = True

                        ' Each line-list primitive uses two vertices, so 10 written vertices give
                        ' 5 segments.
                        m_D3DDev.DrawPrimitives(PrimitiveType.LineList, 1, CInt(nu / 2))

                        m_D3DDev.RenderState.AlphaBlendEnable = False
                        m_D3DDev.RenderState.AntiAliasedLineEnable = False
                        m_D3DDev.RenderState.Lighting = True

                    End If
                End If
            End With
        Next

        Return True
    End Function

    ''' <summary>
    ''' Draws the current contents of vbCubeSelection as a line list, using tot as a vertex count
    ''' and drawing tot/2 segments. It changes and restores the same render states as
    ''' DrawSelectionLines.
    ''' </summary>
    Private Sub DrawSelectionQuick(ByVal tot As Integer)

        m_D3DDev.RenderState.Lighting = False

        m_D3DDev.SetStreamSource(0, vbCubeSelection, 0)
        m_D3DDev.VertexFormat = CustomVertex.TransformedColored.Format
        m_D3DDev.SetTexture(0, Nothing)
        m_D3DDev.RenderState.AlphaBlendEnable = True
        m_D3DDev.RenderState.AntiAliasedLineEnable = True

        m_D3DDev.DrawPrimitives(PrimitiveType.LineList, 1, CInt(tot / 2))

        m_D3DDev.RenderState.AlphaBlendEnable = False
        m_D3DDev.RenderState.AntiAliasedLineEnable = False
        m_D3DDev.RenderState.Lighting = True


    End Sub


    ''' <summary>
    ''' Turns every line flagged in SelectedList into screen-space dotted segments in a freshly
    ''' created vbCubeSelection and returns the written vertex count through tot. Line i uses model
    ''' vertices 2i and 2i+1.
    ''' </summary>
    Private Function PrepareSelectedLines(ByVal SelectedLines As Integer, ByVal SelectedList() As Boolean, _
        ByRef tot As Integer, ByVal m As GraphicsModel) As Boolean


        Dim i, Col As Integer
        Dim PickLength As Double = 0

        ' set up selection lines

        Dim iStart As Integer = 0

        Dim nvt, I1, I2 As Integer


        Dim vg() As Microsoft.DirectX.Direct3D.CustomVertex.TransformedColored

        Dim xg1, yg1, zg1 As Double
        Dim xg2, yg2, zg2 As Double

        'For 2D screen coordinate transformation
        Dim xs1, ys1, zs1, xs2, ys2, zs2 As Double

        Dim Vl1, Vl2 As Microsoft.DirectX.Direct3D.CustomVertex.PositionColored

        For i = iStart To UBound(SelectedList)
            With m
                If SelectedList(i) Then
                    I1 = i * 2
                    I2 = i * 2 + 1

                    Vl1 = .Lines.Vertices(I1)
                    Call TransformRealToScreen(Vl1.X, Vl1.Y, Vl1.Z, xg1, yg1, zg1)

                    Vl1 = .Lines.Vertices(I2)
                    Call TransformRealToScreen(Vl1.X, Vl1.Y, Vl1.Z, xg2, yg2, zg2)

                    PickLength = Math.Sqrt((xg2 - xg1) ^ 2 + (yg2 - yg1) ^ 2)
                    nvt = nvt + CInt(PickLength / 15) + 1

                End If
            End With
        Next

        ' The previous buffer is released before it is replaced, so only one selection buffer
        ' exists at a time.
        If vbCubeSelection IsNot Nothing Then vbCubeSelection.Dispose()
        ' Room for two vertices per estimated segment plus one spare; DottedLine's writes into vg
        ' must fit within this count.
        vbCubeSelection = New VertexBuffer(GetType(Microsoft.DirectX.Direct3D.CustomVertex.TransformedColored), nvt * 2 + 1, m_D3DDev, 0, _
            CustomVertex.TransformedColored.Format, Pool.Managed)

        ' Locking at offset 0 with size 0 maps the whole buffer; it stays locked until the Unlock
        ' after the fill loop.
        vg = CType(vbCubeSelection.Lock(0, 0), Microsoft.DirectX.Direct3D.CustomVertex.TransformedColored())

        ' tot is reset here and then advanced by DottedLine as it writes vertices, so it ends as
        ' the total written.
        tot = 0
        For i = iStart To UBound(SelectedList)
            With m
                If SelectedList(i) Then

                    I1 = i * 2
                    I2 = i * 2 + 1

                    Vl2 = .Lines.Vertices(I1)

                    ' Selection lines are always drawn opaque red, and z is passed as 0 because
                    ' the vertices are already in screen space.
                    Col = System.Drawing.Color.FromArgb(255, 255, 0, 0).ToArgb()
                    Call TransformRealToScreen(Vl2.X, Vl2.Y, Vl2.Z, xs1, ys1, zs1)

                    Vl2 = .Lines.Vertices(I2)

                    Call TransformRealToScreen(Vl2.X, Vl2.Y, Vl2.Z, xs2, ys2, zs2)
                    Call DottedLine(xs1, ys1, 0, xs2, ys2, 0, Col, _
                          vg, tot, False, Col)

                End If
            End With
        Next i

        vbCubeSelection.Unlock()

    End Function

    ''' <summary>
    ''' Draws text in fntOut centred on (x, y), with the colour's second argument fixed at 128. A
    ''' non-zero Angle rotates the sprite about (x, y) for this call only.
    ''' </summary>
    Public Function DisplayText(ByVal InText As String, ByVal x As Double, ByVal y As Double, _
                    ByVal clr As Integer, ByVal Angle As Double, ByVal Justified As String) As Boolean

        Dim NewColor As System.Drawing.Color
        Dim TRect As System.Drawing.Rectangle
        NewColor = ConvertIntegerToColor(clr, 128)

        Dim DefaultMat, MatAngle As Matrix

        If Angle <> 0 Then
            DefaultMat = TSprite.Transform

            ' Rotates about the text anchor (x, y) with unit scale and no translation, so the text
            ' turns in place.
            MatAngle = Matrix.Transformation2D(New Vector2(0, 0), 0.0F, _
                                            New Vector2(1, 1), New Vector2(x, y), _
                                            Angle, New Vector2(0, 0))
            TSprite.Transform = MatAngle
        End If

        TRect = fntOut.MeasureString(TSprite, InText, DrawTextFormat.Center Or DrawTextFormat.VerticalCenter, NewColor)
        ' Measures the text first so that its rectangle can be centred on (x, y); for an 80 by 20
        ' measurement at (300, 200), the top-left corner is (260, 190).
        TRect.X = x - TRect.Width / 2
        TRect.Y = y - TRect.Height / 2

        Select Case Justified
            Case "L"
                fntOut.DrawText(TSprite, InText, TRect, DrawTextFormat.None, NewColor)

            Case "R"
                fntOut.DrawText(TSprite, InText, TRect, DrawTextFormat.None, NewColor)

            Case Else
                fntOut.DrawText(TSprite, InText, TRect, DrawTextFormat.None, NewColor)
        End Select

        ' Restores the sprite transform saved above so that later text is not rotated.
        If Angle <> 0 Then
            TSprite.Transform = DefaultMat
        End If


    End Function

    '*****************************************************************
    Public Function DisplayTextForSnap(ByVal InText As String, ByVal x As Double, ByVal y As Double, _
                    ByVal clr As Integer, ByVal Angle As Double, ByVal Justified As String) As Boolean

        Dim NewColor As System.Drawing.Color
        Dim TRect As System.Drawing.Rectangle
        NewColor = ConvertIntegerToColor(clr, TEXT_ALPHA)

        ' A cosine of about -1 means the angle is a half turn, and that case is drawn with no
        ' rotation.
        If Math.Abs(Math.Cos(Angle) + 1) < 0.0001 Then
            Angle = 0
        End If

        Dim DefaultMat, MatAngle As Matrix

        If Angle <> 0 Then
            DefaultMat = TSprite.Transform

            MatAngle = Matrix.Transformation2D(New Vector2(0, 0), 0.0F, _
                                            New Vector2(1, 1), New Vector2(x, y), _
                                            Angle, New Vector2(0, 0))
            TSprite.Transform = MatAngle
        End If

        TRect = sfntOut.MeasureString(TSprite, InText, DrawTextFormat.Center Or DrawTextFormat.VerticalCenter, NewColor)
        Try
            ' The rectangle's top-left corner is placed at (x, y) for the left and right cases;
            ' the centre case then moves it back by half its size.
            TRect.X = x
            TRect.Y = y
        Catch ex As Exception
            Dim a As Integer
            a = a
        End Try

        Select Case Justified
            Case "L"
                sfntOut.DrawText(TSprite, InText, TRect, DrawTextFormat.None, NewColor)

            Case "R"
                sfntOut.DrawText(TSprite, InText, TRect, DrawTextFormat.None, NewColor)

            Case Else
                ' The centre case is rounded with CInt so that the rectangle is centred on (x, y).
                TRect.X = CInt(x - TRect.Width / 2)
                TRect.Y = CInt(y - TRect.Height / 2)
                sfntOut.DrawText(TSprite, InText, TRect, DrawTextFormat.None, NewColor)

        End Select

        If Angle <> 0 Then
            TSprite.Transform = DefaultMat
        End If


    End Function


    '*****************************************************************
    Public Function DisplayText(ByVal InText As String, ByVal x As Double, ByVal y As Double, _
                    ByVal clr As Integer, ByVal Angle As Double, ByVal Justified As Char, ByVal VerticalAlignment As Char) As Boolean

        Dim NewColor As System.Drawing.Color
        Dim TRect As System.Drawing.Rectangle
        ' TEXT_ALPHA (200) is passed here as the second argument of ConvertIntegerToColor.
        NewColor = ConvertIntegerToColor(clr, TEXT_ALPHA)

        If Math.Abs(Math.Cos(Angle) + 1) < 0.0001 Then
            Angle = 0
        End If
        Dim DefaultMat, MatAngle As Matrix

        If Angle <> 0 Then
            DefaultMat = TSprite.Transform

            MatAngle = Matrix.Transformation2D(New Vector2(0, 0), 0.0F, _
                                            New Vector2(1, 1), New Vector2(x, y), _
                                            Angle, New Vector2(0, 0))
            TSprite.Transform = MatAngle
        End If

        Dim TextHorzJustify, TextVertJustify As DrawTextFormat

        Select Case Justified
            Case "L"
                TextHorzJustify = DrawTextFormat.Left

            Case "R"
                TextHorzJustify = DrawTextFormat.Right

            Case Else
                TextHorzJustify = DrawTextFormat.Center
        End Select

        Select Case VerticalAlignment
            Case "T"
                TextVertJustify = DrawTextFormat.Top

            Case "B"
                TextVertJustify = DrawTextFormat.Bottom

            Case Else
                TextVertJustify = DrawTextFormat.VerticalCenter
        End Select


        ' MeasureString gets both alignment flags, while DrawText below gets only the horizontal
        ' one, because the vertical placement is already done by moving TRect.
        TRect = fntOut.MeasureString(TSprite, InText, TextHorzJustify Or TextVertJustify, NewColor)
        Try
            Select Case VerticalAlignment
                Case "T"
                    TRect.Y = y

                Case "B"
                    ' Bottom alignment puts the rectangle's bottom edge at y; for example, with a
                    ' height of 20 at y = 200, the top is at 180.
                    TRect.Y = y - TRect.Height

                Case Else
                    TRect.Y = y - TRect.Height / 2
            End Select

            Select Case Justified
                Case "L"
                    TRect.X = x

                Case "R"
                    ' Right alignment puts the right edge at x; for example, a width of 80 at x =
                    ' 300 gives a left edge of 220.
                    TRect.X = x - TRect.Width

                Case Else
                    TRect.X = x - TRect.Width / 2

            End Select

        Catch ex As Exception
            Dim a As Integer
            a = a
        End Try
        fntOut.DrawText(TSprite, InText, TRect, TextHorzJustify, NewColor)


        If Angle <> 0 Then
            TSprite.Transform = DefaultMat
        End If


    End Function

End Class
