Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D
Partial Public Class GraphicsDX
	Implements IDisposable




    Private rTarget2 As PictureBox
    Private m_TSpriteBegin As Boolean

    Private shadowVolume As ShadowVolume
    Private squareVertexBuffer As VertexBuffer

    Private StructureBound As Mesh



    ''' <summary>
    ''' Draws InText with (x, y) in screen pixels as the anchor. Justified is "L", "R" or otherwise
    ''' centre; VerticalAlignment is "T", "B" or otherwise middle. Call between StartSprite and
    ''' EndSprite, since TSprite must exist and be begun.
    ''' </summary>
    Public Function DisplayTextForPoint(ByVal InText As String, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal clr As Integer, ByVal Angle As Double, ByVal Justified As Char, ByVal VerticalAlignment As Char) As Boolean


        'display text for point use as its center for alignment
        Dim tSpriteTransform As Matrix


        Dim particleColor As Color
        ' Alpha 128 lets objects behind show through the label.
        Dim DeviceAlpha As Integer = 128 '255 - 128 (shows objects behind)

        particleColor = ConvertIntegerToColor(clr, DeviceAlpha)

        ' An angle whose cosine is about -1 (about pi) becomes 0, so the text is drawn upright
        ' instead of upside down.
        If Math.Abs(Math.Cos(Angle) + 1.0) < 0.0001 Then
            Angle = 0
        End If

        ' The rotation is about (x, y); the sprite's own transform is saved here and restored
        ' after drawing.
        If Angle <> 0 Then
            tSpriteTransform = TSprite.Transform
            TSprite.Transform = Matrix.Transformation2D(New Vector2(0, 0), 0.0F, New Vector2(1.0F, 1.0F), New Vector2(CSng(x), CSng(y)), CSng(Angle), New Vector2(0, 0))
        End If

        Dim rOut As Rectangle
        Dim flags As DrawTextFormat
        Dim flagV As DrawTextFormat


        Select Case Justified
            Case "L"c
                flags = DrawTextFormat.Left
            Case "R"c
                flags = DrawTextFormat.Right
            Case Else
                flags = DrawTextFormat.Center
        End Select

        Select Case VerticalAlignment
            Case "T"c
                flagV = DrawTextFormat.Top
            Case "B"c
                flagV = DrawTextFormat.Bottom
            Case Else
                flagV = DrawTextFormat.VerticalCenter
        End Select


        ' MeasureString gives the text size, and the position is set below from the alignment.
        ' Example: centred text of width 40 at x = 100 gives X = 80.
        rOut = PointFont.MeasureString(TSprite, InText, flags Or flagV, particleColor)

        Dim flagL As Integer
        ' If a coordinate does not fit an Integer, CInt throws and rOut keeps the position
        ' MeasureString gave it.
        Try

            Select Case VerticalAlignment
                Case "T"c
                    rOut.Y = CInt(y)
                Case "B"c
                    rOut.Y = CInt(y - rOut.Height)
                Case Else
                    rOut.Y = CInt(y - rOut.Height / 2)
            End Select

            Select Case Justified
                Case "L"c
                    rOut.X = CInt(x)
                Case "R"c
                    rOut.X = CInt(x - rOut.Width)
                Case Else
                    rOut.X = CInt(x - rOut.Width / 2.0)
            End Select


        Catch ex As Exception
            flagL = flagL
        End Try

        ' Only the horizontal flag is passed because the vertical place is already set by rOut.Y.
        PointFont.DrawText(TSprite, InText, rOut, flags, particleColor)

        If Angle <> 0 Then
            TSprite.Transform = tSpriteTransform
        End If

    End Function

    ''' <summary>
    ''' Draws legend text with alpha 200. The right edge of the text sits at x; the first entry has
    ''' its bottom at y, and the others are centred on y.
    ''' </summary>
    Public Function DisplayTextForLegend(ByVal InText As String, ByVal x As Double, ByVal y As Double, ByVal clr As Integer, ByVal Angle As Double, ByVal Justified As String, ByVal isFirstOne As Boolean) As Boolean

        'display text for legend use top left corner for aligmnet
        Dim tSpriteTransform As Matrix

        Dim IntensityOfColor As Integer

        Dim particleColor As Color

        IntensityOfColor = TEXT_ALPHA

        particleColor = ConvertIntegerToColor(clr, IntensityOfColor)

        If Math.Abs(Math.Cos(Angle) + 1.0) < 0.0001 Then
            Angle = 0.0
        End If

        If Angle <> 0 Then
            tSpriteTransform = TSprite.Transform
            TSprite.Transform = Matrix.Transformation2D(New Vector2(0, 0), 0.0F, New Vector2(1.0F, 1.0F), New Vector2(CSng(x), CSng(y)), CSng(Angle), New Vector2(0, 0))
        End If

        Dim rOut As Rectangle
        rOut = fntOut.MeasureString(TSprite, InText, DrawTextFormat.Center Or DrawTextFormat.VerticalCenter, particleColor)

        Dim flagL As Integer
        Try
            rOut.X = CInt(x - rOut.Width)
            If isFirstOne Then
                rOut.Y = CInt(y - rOut.Height)
            Else
                rOut.Y = CInt(y - rOut.Height / 2)
            End If
        Catch ex As Exception
            flagL = flagL
        End Try

        ' For "L" and "R" the rectangle placed above is used as is; any other value re-centres it
        ' on (x, y).
        Select Case Justified
            Case "L"
                fntOut.DrawText(TSprite, InText, rOut, DrawTextFormat.Left, particleColor)
            Case "R"
                fntOut.DrawText(TSprite, InText, rOut, DrawTextFormat.Left, particleColor)
            Case Else
                rOut.X = CInt(x - rOut.Width / 2.0)
                rOut.Y = CInt(y - rOut.Height / 2.0)
                fntOut.DrawText(TSprite, InText, rOut, DrawTextFormat.Left, particleColor)
        End Select

        If Angle <> 0 Then
            TSprite.Transform = tSpriteTransform
        End If

    End Function

    ''' <summary>
    ''' Captures the device's world, view and projection into matw, matv and matp before the sprite
    ''' begins; RenderShadow later uses matw. The sprite is created once and reused, and each call
    ''' must be matched by EndSprite.
    ''' </summary>
    Private Function StartSprite() As Boolean


        matw = m_D3DDev.Transform.World
        matv = m_D3DDev.Transform.View
        matp = m_D3DDev.Transform.Projection

        If TSprite Is Nothing Then
            TSprite = New Microsoft.DirectX.Direct3D.Sprite(m_D3DDev)
        End If
        TSprite.Begin(SpriteFlags.AlphaBlend)

        m_TSpriteBegin = True

    End Function

    Private Function EndSprite() As Boolean

        TSprite.End()
        m_TSpriteBegin = False

    End Function

    Public Sub RenderTheShadowMap()


    End Sub

    ''' <summary>
    ''' Stencil shadow-volume pass. Faces of the volume that pass the depth test add 1 (front) or
    ''' subtract 1 (back) to the stencil, so pixels inside a shadow end with a nonzero count.
    ''' Nothing is written to depth or colour.
    ''' </summary>
    Public Sub RenderShadow()
        m_D3DDev.RenderState.ZBufferWriteEnable = False
        m_D3DDev.RenderState.StencilEnable = True
        m_D3DDev.RenderState.ShadeMode = ShadeMode.Flat
        m_D3DDev.RenderState.StencilFunction = Compare.Always
        m_D3DDev.RenderState.StencilZBufferFail = StencilOperation.Keep
        m_D3DDev.RenderState.StencilFail = StencilOperation.Keep
        m_D3DDev.RenderState.ReferenceStencil = 1
        m_D3DDev.RenderState.StencilMask = -1
        m_D3DDev.RenderState.StencilWriteMask = -1
        m_D3DDev.RenderState.StencilPass = StencilOperation.Increment
        m_D3DDev.RenderState.AlphaBlendEnable = True
        ' With source factor Zero and destination One, the blend leaves the colour buffer
        ' unchanged, so only the stencil records the volume.
        m_D3DDev.RenderState.SourceBlend = Blend.Zero
        m_D3DDev.RenderState.DestinationBlend = Blend.One

        ' Two-sided stencil does both counts in one draw with culling off. Otherwise the volume is
        ' drawn twice: first incrementing with the cull mode already set, then decrementing with
        ' clockwise faces culled.
        If m_D3DDev.DeviceCaps.StencilCaps.SupportsTwoSided Then
            m_D3DDev.RenderState.TwoSidedStencilMode = True
            m_D3DDev.RenderState.CounterClockwiseStencilFunction = Compare.Always
            m_D3DDev.RenderState.CounterClockwiseStencilZBufferFail = StencilOperation.Keep
            m_D3DDev.RenderState.CounterClockwiseStencilFail = StencilOperation.Keep
            m_D3DDev.RenderState.CounterClockwiseStencilPass = StencilOperation.Decrement

            m_D3DDev.RenderState.CullMode = Cull.None

            ' matw is the world matrix captured by StartSprite, so StartSprite must have run
            ' before this.
            m_D3DDev.Transform.World = matw
            shadowVolume.Render(m_D3DDev)
            m_D3DDev.RenderState.TwoSidedStencilMode = False
        Else
            m_D3DDev.Transform.World = matw
            shadowVolume.Render(m_D3DDev)

            m_D3DDev.RenderState.CullMode = Cull.Clockwise
            m_D3DDev.RenderState.StencilPass = StencilOperation.Decrement

            m_D3DDev.Transform.World = matw
            shadowVolume.Render(m_D3DDev)
        End If

        m_D3DDev.RenderState.ShadeMode = ShadeMode.Gouraud
        ' These states are set to fixed values, not to what they were on entry; the cull mode is
        ' always left counter-clockwise.
        m_D3DDev.RenderState.CullMode = Cull.CounterClockwise
        m_D3DDev.RenderState.ZBufferWriteEnable = True
        m_D3DDev.RenderState.StencilEnable = False
        m_D3DDev.RenderState.AlphaBlendEnable = False
    End Sub

    ''' <summary>
    ''' Draws the square in squareVertexBuffer (two triangles of pre-transformed vertices), blended
    ''' over every pixel whose stencil count is at least 1. This covers the areas RenderShadow
    ''' marked.
    ''' </summary>
    Public Sub DrawShadow()
        'draw shadow using shadow volume

        m_D3DDev.RenderState.ZBufferEnable = False
        m_D3DDev.RenderState.StencilEnable = True
        m_D3DDev.RenderState.FogEnable = False
        m_D3DDev.RenderState.AlphaBlendEnable = True
        m_D3DDev.RenderState.SourceBlend = Blend.SourceAlpha
        m_D3DDev.RenderState.DestinationBlend = Blend.InvSourceAlpha
        m_D3DDev.TextureState(0).ColorArgument1 = TextureArgument.TextureColor
        m_D3DDev.TextureState(0).ColorArgument2 = TextureArgument.Diffuse
        m_D3DDev.TextureState(0).ColorOperation = TextureOperation.Modulate
        m_D3DDev.TextureState(0).AlphaArgument1 = TextureArgument.TextureColor
        m_D3DDev.TextureState(0).AlphaArgument2 = TextureArgument.Diffuse
        m_D3DDev.TextureState(0).AlphaOperation = TextureOperation.Modulate

        m_D3DDev.RenderState.ReferenceStencil = 1
        ' LessEqual with reference 1 passes where 1 <= stencil value, that is, a count of 1 or
        ' more.
        m_D3DDev.RenderState.StencilFunction = Compare.LessEqual
        m_D3DDev.RenderState.StencilPass = StencilOperation.Keep

        m_D3DDev.VertexFormat = CustomVertex.TransformedColored.Format
        m_D3DDev.SetStreamSource(0, squareVertexBuffer, 0)
        m_D3DDev.DrawPrimitives(PrimitiveType.TriangleStrip, 0, 2)

        m_D3DDev.RenderState.ZBufferEnable = True
        m_D3DDev.RenderState.StencilEnable = False
        ' Fog is switched on afterwards whatever it was before.
        m_D3DDev.RenderState.FogEnable = True
        m_D3DDev.RenderState.AlphaBlendEnable = False
    End Sub


    ''' <summary>
    ''' Sx and Sy are viewport pixels, and Sz is the depth between the viewport's MinZ and MaxZ.
    ''' Always returns True.
    ''' </summary>
    Public Function TransformRealToScreen(ByVal Rx As Double, ByVal Ry As Double, ByVal Rz As Double, ByRef Sx As Double, ByRef Sy As Double, ByRef Sz As Double) As Boolean
        ' This function will take the 3D coordinates of a 3D point and
        ' project them down to the 2D screen for 2D drawing.


        ' Find the world coordinates of where the vertex will be
        ' so that it transforms the vertex's x, y, and z by the world matrix.
        Dim vImageLoc As New Vector3(CSng(Rx), CSng(Ry), CSng(Rz))

        ' Now that the world coordinates are found, let's transform them into
        ' screen coordinates.
        vImageLoc.Project(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)


        ' Return the X and Y position of the object
        Sx = vImageLoc.X
        Sy = vImageLoc.Y
        Sz = vImageLoc.Z

        TransformRealToScreen = True

    End Function


    Public Function PerformHitTestForPoints(ByVal ipw As Integer, ByVal mousex As Integer, ByVal mousey As Integer, ByRef sx As Double, ByRef sY As Double, ByRef sz As Double, ByRef rx As Double, ByRef ry As Double, ByRef rz As Double, ByRef answer As Boolean) As Boolean


    End Function


    ''' <summary>
    ''' Turns a mouse position into a model point. In perspective with a drafting plane, the sight
    ''' line is cut by that plane; otherwise by the plane Z = Elevation. Returns False and leaves
    ''' Xg, Yg, Zg unchanged when no point is found.
    ''' </summary>
    Public Function TransferFromScreenToReal(ByVal MouseX As Double, ByVal MouseY As Double, ByVal Elevation As Double, ByRef Xg As Double, ByRef Yg As Double, ByRef Zg As Double) As Boolean


        ' The mouse is clamped to the viewport, so a drag outside the control maps to its border.
        If MouseX < 0 Then
            MouseX = 0
        End If
        If MouseY < 0 Then
            MouseY = 0
        End If

        If MouseX > m_D3DDev.Viewport.Width Then
            MouseX = m_D3DDev.Viewport.Width
        End If

        If MouseY > m_D3DDev.Viewport.Height Then
            MouseY = m_D3DDev.Viewport.Height
        End If

        'Get the equation of the line, a from c)  parametric from the elevation and, the near clip plane
        'either the elevation or the clip plane is horizontal so we can take a simple approach
        'find the two endpoints of the line of sight
        'the Z's should be 0 and 1
        'then use the linear interpolation equation to find the z=elevation
        'X(1) + (X(2)-X(1)) * (elev-Z(1))/(Z(2)-Z(1))
        'Y(1) + (Y(2)-Y(1)) * (elev-Z(1))/(Z(2)-Z(1))

        Dim vPointNear As New Vector3(CSng(MouseX), CSng(MouseY), 0)
        Dim vPointFar As New Vector3(CSng(MouseX), CSng(MouseY), 1)

        TransferFromScreenToReal = False
        'Project the Mouse point in.

        vPointNear.Unproject(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)
        vPointFar.Unproject(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)

        Dim linelength As Double
        linelength = Math.Sqrt((Math.Pow(vPointNear.X - vPointFar.X, 2)) + (Math.Pow(vPointNear.Y - vPointFar.Y, 2)) + (Math.Pow(vPointNear.Z - vPointFar.Z, 2)))

        ' A zero-length line means the matrices collapse the sight line and no point is returned.
        If linelength > (0) Then

            If m_OrthoView = 0 And (Not m_DraftingPlane Is Nothing) Then
                Dim X As Double
                Dim Y As Double
                Dim z As Double
                If DraftingPlane.FindIntersectionOfLineWithPlane(vPointNear.X, vPointNear.Y, vPointNear.Z, vPointFar.X, vPointFar.Y, vPointFar.Z, X, Y, z) Then
                    Xg = X
                    Yg = Y
                    Zg = z

                    TransferFromScreenToReal = True
                End If
            Else 'the standard slope
                'linearly interpolate to find the pt
                If (vPointNear.Z <= Elevation) And (Elevation <= vPointFar.Z) Then
                    Zg = Elevation
                    'the direction of the line
                    Xg = vPointNear.X + (vPointFar.X - vPointNear.X) / (vPointFar.Z - vPointNear.Z) * (Elevation - vPointNear.Z)
                    Yg = vPointNear.Y + (vPointFar.Y - vPointNear.Y) / (vPointFar.Z - vPointNear.Z) * (Elevation - vPointNear.Z)

                    TransferFromScreenToReal = True
                ElseIf (vPointNear.Z >= Elevation) And (Elevation >= vPointFar.Z) Then
                    'the direction of the line
                    Zg = Elevation
                    Xg = vPointFar.X + (vPointNear.X - vPointFar.X) / (vPointNear.Z - vPointFar.Z) * (Elevation - vPointFar.Z)
                    Yg = vPointFar.Y + (vPointNear.Y - vPointFar.Y) / (vPointNear.Z - vPointFar.Z) * (Elevation - vPointFar.Z)

                    TransferFromScreenToReal = True
                End If
            End If

        End If

    End Function

    ''' <summary>
    ''' Like TransferFromScreenToReal but always uses the plane Z = Elevation. When that plane lies
    ''' beyond either clip plane, the sight line is extended to reach it.
    ''' </summary>
    Public Function TransforFromScreenToRealAtXYPlaneElevation(ByVal MouseX As Double, ByVal MouseY As Double, ByVal Elevation As Double, ByRef Xg As Double, ByRef Yg As Double, ByRef Zg As Double, ByVal LeastCount As Double) As Boolean


        'Since in Building the Model we do not see the actual 3D
        ' until we start showing floodcolors, elevation contours

        'We need this routine to find a point on XY plane at a given Global Elevation value
        'For the purpose of specifying locations to start Building the geometry or
        '   for Selecting edges to Move, copy geometric objects.

        'If there are more if structure that are projected at the point we return only one of them(Near or Far)
        'If maximum accuracy is not needed then it is Suitable to use other Point type routines

        'this returns the Xg Yg Zg Point
        'trace a line from the screen pt parallel to the z axis
        'return the value of the line when it intersects the Zg jth sys plane,  for Ortho views


        If MouseX < 0 Then
            MouseX = 0
        End If
        If MouseY < 0 Then
            MouseY = 0
        End If

        If MouseX > m_D3DDev.Viewport.Width Then
            MouseX = m_D3DDev.Viewport.Width
        End If

        If MouseY > m_D3DDev.Viewport.Height Then
            MouseY = m_D3DDev.Viewport.Height
        End If


        'Get the equation of the line, a from c)  parametric from the elevation and, the near clip plane
        'either the elevation or the clip plane is horizontal so we can take a simple approach
        'find the two endpoints of the line of sight
        'the Z's should be 0 and 1
        'then use the linear interpolation equation to find the z=elevation
        'X(1) + (X(2)-X(1)) * (elev-Z(1))/(Z(2)-Z(1))
        'Y(1) + (Y(2)-Y(1)) * (elev-Z(1))/(Z(2)-Z(1))

        Dim vPointNear As New Vector3(CSng(MouseX), CSng(MouseY), 0)
        Dim vPointFar As New Vector3(CSng(MouseX), CSng(MouseY), 1)

        TransforFromScreenToRealAtXYPlaneElevation = False
        'Project the Mouse point in.

        vPointNear.Unproject(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)
        vPointFar.Unproject(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)

        Dim linelength As Double
        linelength = Math.Sqrt((Math.Pow(vPointNear.X - vPointFar.X, 2)) + (Math.Pow(vPointNear.Y - vPointFar.Y, 2)) + (Math.Pow(vPointNear.Z - vPointFar.Z, 2)))

        If linelength > (0) Then

            'linearly interpolate to find the pt
            If (vPointNear.Z <= Elevation) And (Elevation <= vPointFar.Z) Then
                Zg = Elevation
                'the direction of the line
                Xg = vPointNear.X + (vPointFar.X - vPointNear.X) / (vPointFar.Z - vPointNear.Z) * (Elevation - vPointNear.Z)
                Yg = vPointNear.Y + (vPointFar.Y - vPointNear.Y) / (vPointFar.Z - vPointNear.Z) * (Elevation - vPointNear.Z)

                TransforFromScreenToRealAtXYPlaneElevation = True
            ElseIf (vPointNear.Z >= Elevation) And (Elevation >= vPointFar.Z) Then
                'the direction of the line
                Zg = Elevation
                Xg = vPointFar.X + (vPointNear.X - vPointFar.X) / (vPointNear.Z - vPointFar.Z) * (Elevation - vPointFar.Z)
                Yg = vPointFar.Y + (vPointNear.Y - vPointFar.Y) / (vPointNear.Z - vPointFar.Z) * (Elevation - vPointFar.Z)


                TransforFromScreenToRealAtXYPlaneElevation = True
            Else
                ' Both branches follow the same straight line and differ only in the end point the
                ' formula starts from. Example: near Z = 0, far Z = 10 and Elevation = -5 give a
                ' fraction of -0.5, a point before the near end.
                Dim dist1 As Single
                Dim dist2 As Single

                dist1 = Math.Abs(Elevation - vPointNear.Z)
                dist2 = Math.Abs(Elevation - vPointFar.Z)

                If dist1 < dist2 Then
                    'verytical Line at or outside one of them
                    Zg = Elevation
                    'the direction of the line
                    Xg = vPointFar.X + (vPointNear.X - vPointFar.X) / (vPointNear.Z - vPointFar.Z) * (Elevation - vPointFar.Z)
                    Yg = vPointFar.Y + (vPointNear.Y - vPointFar.Y) / (vPointNear.Z - vPointFar.Z) * (Elevation - vPointFar.Z)

                    TransforFromScreenToRealAtXYPlaneElevation = True
                Else
                    Zg = Elevation
                    'the direction of the line
                    Xg = vPointNear.X + (vPointFar.X - vPointNear.X) / (vPointFar.Z - vPointNear.Z) * (Elevation - vPointNear.Z)
                    Yg = vPointNear.Y + (vPointFar.Y - vPointNear.Y) / (vPointFar.Z - vPointNear.Z) * (Elevation - vPointNear.Z)

                    TransforFromScreenToRealAtXYPlaneElevation = True
                End If


            End If

        End If


        ' Only X and Y pass through xGlobal.ModifyCoordinate with LeastCount; Zg stays exactly at
        ' Elevation.
        If TransforFromScreenToRealAtXYPlaneElevation = True Then
            Xg = xGlobal.ModifyCoordinate(LeastCount, Xg)
            Yg = xGlobal.ModifyCoordinate(LeastCount, Yg)
        End If

    End Function

    ''' <summary>
    ''' Returns the model length that DASH_LINE_LENGTH pixels cover at the focus point, used to size
    ''' symbols on screen. Returns 1 in place of 0 and on any exception.
    ''' </summary>
    Public Function FindSuitableDimForSymbols() As Single

        Try

            Dim x1Scr As Single
            Dim y1Scr As Single
            Dim z1Scr As Single

            Dim pt As Integer

            pt = DASH_LINE_LENGTH

            Dim vImageLoc As New Vector3(m_Focus.X, m_Focus.Y, m_Focus.Z)

            ' Now that the world coordinates are found, let's transform them into
            ' screen coordinates.
            vImageLoc.Project(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)

            x1Scr = vImageLoc.X
            y1Scr = vImageLoc.Y
            z1Scr = vImageLoc.Z

            ' Both points keep the focus depth, so the pixel offset is measured in the plane of
            ' the focus.
            Dim vPointNear As New Vector3(x1Scr, y1Scr, vImageLoc.Z)

            Dim vPointFar As New Vector3(x1Scr + pt, y1Scr, vImageLoc.Z)


            ' Orthographic views scale by model width instead. Example: a 500-pixel-wide control
            ' and an X extent of 200 give 10 / 500 * 200 = 4.
            If (m_OrthoView <> 0) Or (m_AperAngle = 0) Then


                Dim S As Single 'the size
                S = CSng(pt / rTarget2.Width * (m_StructureSize.xMax - m_StructureSize.xMin))
                If S = 0 Then
                    S = 1
                End If
                FindSuitableDimForSymbols = S
                Return S
            End If

            vPointNear.Unproject(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)
            vPointFar.Unproject(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)
            Dim linelength As Single 'pt length
            linelength = Math.Sqrt((Math.Pow(vPointNear.X - vPointFar.X, 2)) + (Math.Pow(vPointNear.Y - vPointFar.Y, 2)) + (Math.Pow(vPointNear.Z - vPointFar.Z, 2)))

            Dim Size As Single
            Size = linelength

            'if the dimension exceed LengthTol * 1000 then make it equal to LengthTol * 1000
            Dim d As SAP2000Form.S_Dimensions = cSapDataStructures.Dimensions
            If linelength > d.LengthTol * 1000 Then
                linelength = CSng(d.LengthTol * 1000)
                Size = linelength
            End If

            If Size = 0 Then
                Size = 1
            End If
            FindSuitableDimForSymbols = Size
        Catch ex As Exception
            FindSuitableDimForSymbols = 1
        End Try

    End Function

    ''' <summary>
    ''' Returns world * view * projection * viewport in row-vector order. A model point times this
    ''' matrix gives screen X, Y and depth after dividing by the fourth component.
    ''' </summary>
    Public Function GetMatrix0_Global() As Double(,)


        ' Local copies; the class fields matw, matv and matp captured by StartSprite are left
        ' unchanged.
        Dim matw As Matrix
        Dim matv As Matrix
        Dim matp As Matrix
        Dim Matm As Matrix
        Dim vp As Viewport
        Dim maty As Matrix

        matw = m_D3DDev.Transform.World
        matv = m_D3DDev.Transform.View
        matp = m_D3DDev.Transform.Projection

        Matm = Matrix.Zero

        vp = m_D3DDev.Viewport
        ' Clip X of -1..1 maps to vp.X..vp.X + Width, and clip Y is flipped because screen Y grows
        ' downward. Example: Width 800 maps clip X 0 to vp.X + 400.
        Matm.M11 = CSng(vp.Width / 2.0)
        Matm.M12 = 0
        Matm.M13 = 0
        Matm.M14 = 0
        Matm.M21 = 0
        Matm.M22 = CSng(-(vp.Height) / 2.0)
        Matm.M23 = 0
        Matm.M24 = 0
        Matm.M31 = 0
        Matm.M32 = 0
        Matm.M33 = vp.MaxZ - vp.MinZ
        Matm.M34 = 0
        Matm.M41 = CSng(vp.X + vp.Width / 2.0)
        Matm.M42 = CSng(vp.Y + vp.Height / 2.0)
        Matm.M43 = vp.MinZ
        Matm.M44 = 1

        maty = Matrix.Multiply(matw, matv)
        maty = Matrix.Multiply(maty, matp)
        maty = Matrix.Multiply(maty, Matm)

        GetMatrix0_Global = GetArrayFromMatrix(maty)

    End Function

    Public Function GetMatrix1_World() As Double(,)

        Dim matw As Matrix

        matw = m_D3DDev.Transform.World

        GetMatrix1_World = GetArrayFromMatrix(matw)

    End Function

    Public Function GetMatrix2_View() As Double(,)

        Dim matv As Matrix

        matv = m_D3DDev.Transform.View

        GetMatrix2_View = GetArrayFromMatrix(matv)

    End Function


    Public Function GetMatrix3_Projection() As Double(,)

        Dim matp As Matrix

        matp = m_D3DDev.Transform.Projection

        GetMatrix3_Projection = GetArrayFromMatrix(matp)

    End Function

    Public Function Getmatrix4_ViewPort(ByRef w As Integer, ByRef h As Integer, ByRef x As Integer, ByRef y As Integer, ByRef zmin As Double, ByRef zmax As Double) As Boolean

        w = m_D3DDev.Viewport.Width
        h = m_D3DDev.Viewport.Height
        x = m_D3DDev.Viewport.X
        y = m_D3DDev.Viewport.Y
        zmin = m_D3DDev.Viewport.MinZ
        zmax = m_D3DDev.Viewport.MaxZ

    End Function

    ''' <summary>
    ''' The array is declared (4, 4), so indices run 0..4. Row and column 0 stay 0, and element (r,
    ''' c) holds Mrc.
    ''' </summary>
    Private Function GetArrayFromMatrix(ByVal m As Matrix) As Double(,)

        Dim Matrix(4, 4) As Double


        Matrix(1, 1) = m.M11
        Matrix(1, 2) = m.M12
        Matrix(1, 3) = m.M13
        Matrix(1, 4) = m.M14

        Matrix(2, 1) = m.M21
        Matrix(2, 2) = m.M22
        Matrix(2, 3) = m.M23
        Matrix(2, 4) = m.M24

        Matrix(3, 1) = m.M31
        Matrix(3, 2) = m.M32
        Matrix(3, 3) = m.M33
        Matrix(3, 4) = m.M34

        Matrix(4, 1) = m.M41
        Matrix(4, 2) = m.M42
        Matrix(4, 3) = m.M43
        Matrix(4, 4) = m.M44

        GetArrayFromMatrix = Matrix

    End Function

    ''' <summary>
    ''' Returns False without touching any output when no drafting plane is set.
    ''' </summary>
    Public Function TransforFromScreenToReal(ByVal MouseX As Double, ByVal MouseY As Double, ByRef Xg As Double, ByRef Yg As Double, ByRef Zg As Double, ByRef Xl As Double, ByRef Yl As Double, ByRef Zl As Double, ByVal LeastCount As Double) As Boolean


        If m_DraftingPlane Is Nothing Then
            Return False
        End If


        If MouseX < 0 Then
            MouseX = 0
        End If
        If MouseY < 0 Then
            MouseY = 0
        End If

        If MouseX > m_D3DDev.Viewport.Width Then
            MouseX = m_D3DDev.Viewport.Width
        End If

        If MouseY > m_D3DDev.Viewport.Height Then
            MouseY = m_D3DDev.Viewport.Height
        End If


        'Get the equation of the line, a from c)  parametric from the elevation and, the near clip plane
        'find the two endpoints of the line of sight
        'the Z's should be 0 and 1
        'then intersect the line of sight with the drafting plane

        Dim vPointNear As New Vector3(CSng(MouseX), CSng(MouseY), 0)
        Dim vPointFar As New Vector3(CSng(MouseX), CSng(MouseY), 1)

        TransforFromScreenToReal = False
        'Project the Mouse point in.

        vPointNear.Unproject(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)
        vPointFar.Unproject(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)

        Dim linelength As Double
        linelength = Math.Sqrt((Math.Pow(vPointNear.X - vPointFar.X, 2)) + (Math.Pow(vPointNear.Y - vPointFar.Y, 2)) + (Math.Pow(vPointNear.Z - vPointFar.Z, 2)))

        If linelength > (0) Then
            Dim X As Double
            Dim Y As Double
            Dim z As Double
            If m_DraftingPlane.FindIntersectionOfLineWithPlane(vPointNear.X, vPointNear.Y, vPointNear.Z, vPointFar.X, vPointFar.Y, vPointFar.Z, X, Y, z) Then
                Xg = X
                Yg = Y
                Zg = z

                TransforFromScreenToReal = True
            End If
        End If
        'transform to the local so we can mofidy the coodinate
        If TransforFromScreenToReal = True Then
            m_DraftingPlane.TransformGlobalToLocalCoordinates(Xg, Yg, Zg, Xl, Yl, Zl)
            Xl = xGlobal.ModifyCoordinate(LeastCount, Xl)
            Yl = xGlobal.ModifyCoordinate(LeastCount, Yl)
            Zl = xGlobal.ModifyCoordinate(LeastCount, Zl)
            'back in global
            m_DraftingPlane.TransformLocalToGlobalCoordinates(Xl, Yl, Zl, Xg, Yg, Zg)

        End If


    End Function

    ''' <summary>
    ''' Shifts the projection window so the model follows the drag from (MouseDownX, MouseDownY) to
    ''' (EX, EY) and draws the frame. newr and newt return the new right and top edges.
    ''' </summary>
    Public Function PerformPan(ByVal picDX As PictureBox, ByVal EX As Integer, ByVal EY As Integer, ByVal MouseDownX As Double, ByVal MouseDownY As Double, Optional ByRef newr As Single = 0.0, Optional ByRef newt As Single = 0.0) As Boolean

        'Pan the model to follow the mouse movement

        Dim newb As Single
        Dim newl As Single
        Dim nnewr As Single
        Dim nnewt As Single

        Dim FudgeFactor As Single
        Dim dist2eye As Single


        Dim localdxproj As Single
        Dim localdxdyproj As Single
        Dim matp As Matrix

        'the constant distance to Eye for ORTHOGRAPHIC PROJECTION
        'ensures no scale change and the mouse is stayed over the same point when you are panning

        dist2eye = GetSuitableEyeDistanceFromFocus(FudgeFactor)

        ' Orthographic pan for m_OrthoView 3 or 4 or a zero aperture. The window stays the control
        ' size times ZoomFactorX and is only offset.
        If (m_OrthoView = 3) Or (m_OrthoView = 4) Or (m_AperAngle = 0) Then
            'carefully move the X direction to move in the direction of Mouse without skewing

            Dim TempZoomFactorX As Double
            TempZoomFactorX = ZoomFactorX
            ' DXProjection and DyProjection hold the total pan as a fraction of the control size.
            ' Example: DXProjection 0.1, width 500 and a 50-pixel drag give (50 + 50) / 500 = 0.2.
            localdxproj = DXProjection * picDX.Width
            localdxproj = CSng((localdxproj + (EX - MouseDownX)) / picDX.Width)
            localdxdyproj = DyProjection * picDX.Height
            localdxdyproj = CSng((localdxdyproj + (EY - MouseDownY)) / picDX.Height)

            ' The X offset is subtracted and the Y offset added, because screen Y grows downward
            ' while the window's top is up.
            newl = CSng((-(picDX.Width) / 2 * TempZoomFactorX) - (localdxproj * picDX.Width * TempZoomFactorX))
            nnewr = CSng(((picDX.Width / 2) * TempZoomFactorX) - (localdxproj * picDX.Width * TempZoomFactorX))
            nnewt = CSng(((picDX.Height / 2) * TempZoomFactorX) + (localdxdyproj * picDX.Height * TempZoomFactorX))

            newb = CSng(((-(picDX.Height) / 2) * TempZoomFactorX) + (localdxdyproj * picDX.Height * TempZoomFactorX))

            ' Near plane 0.1 and far plane at the eye distance from
            ' GetSuitableEyeDistanceFromFocus.
            matp = Matrix.OrthoOffCenterRH(newl, nnewr, newb, nnewt, 0.1F, dist2eye)           'view volume
        Else
            Dim TempZoomFactorX As Double
            TempZoomFactorX = ZoomFactorX


            localdxproj = DXProjection * picDX.Width
            localdxproj = CSng((localdxproj + (EX - MouseDownX)) / picDX.Width)
            localdxdyproj = DyProjection * picDX.Height
            localdxdyproj = CSng((localdxdyproj + (EY - MouseDownY)) / picDX.Height)

            'hold the zoomwidth and height
            Dim holdzoomwidth As Single
            Dim holdzoomheight As Single

            ' In perspective the window keeps m_ZoomWidth by m_ZoomHeight at the near plane
            ' FudgeFactor and is offset by the same pan fractions.
            holdzoomwidth = m_ZoomWidth
            holdzoomheight = m_ZoomHeight

            newl = CSng(-(holdzoomwidth / 2.0) - (localdxproj * TempZoomFactorX * picDX.Width))
            nnewr = CSng((holdzoomwidth / 2.0) - (localdxproj * TempZoomFactorX * picDX.Width))
            nnewt = CSng((holdzoomheight / 2.0) + (localdxdyproj * TempZoomFactorX * picDX.Height))
            newb = CSng(-(holdzoomheight / 2.0) + (localdxdyproj * TempZoomFactorX * picDX.Height))

            matp = Matrix.PerspectiveOffCenterRH(newl, nnewr, newb, nnewt, FudgeFactor, dist2eye)

        End If

        newr = nnewr
        newt = nnewt

        'update the picture to accommodate the latest change
        ChangeProjection(matp)
        oneFrameRender()

        ' The stored offset already includes this drag, so the next call adds its own EX -
        ' MouseDownX on top of it.
        DXProjection = localdxproj
        DyProjection = localdxdyproj

        Return True
    End Function

    ''' <summary>
    ''' Casts the mouse sight line against StructureBound from both ends: forward from the near
    ''' point, backward from the far point. Returns the midpoint of the two nearest hits, a point on
    ''' the line between them. Returns False with the outputs unchanged unless both rays hit.
    ''' </summary>
    Private Function FindRayIntersectionWithStructureBound(ByVal x As Integer, ByVal y As Integer, ByRef outx As Double, ByRef outY As Double, ByRef outz As Double) As Boolean


        Dim info As IntersectInformation
        Dim SecondPtOfIntersection As Vector3
        Dim Far As Double
        Dim Far2 As Double
        Dim Far3 As Double
        Dim Near As Double
        Dim Near2 As Double
        Dim Near3 As Double
        Dim FarBool As Boolean
        Dim NearBool As Boolean


        Dim ptNear As New Vector3(CSng(x), CSng(y), 0)
        SecondPtOfIntersection = New Vector3(CSng(x), CSng(y), 1)
        ' Unproject the source point, at the near plane, and done is the world space
        ptNear.Unproject(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)

        ' Also unproject the far point so we have a ray
        SecondPtOfIntersection.Unproject(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)


        ' The direction of the ray from the near point towards the far point
        Dim ptFar As New Vector3(SecondPtOfIntersection.X - ptNear.X, SecondPtOfIntersection.Y - ptNear.Y, SecondPtOfIntersection.Z - ptNear.Z)

        ' Normalizing makes info.Dist a distance in world units. Example: hits 3 and 7 units from
        ' the near point give a midpoint 5 units along the line.
        ptFar.Normalize()

        ' Check if there is an intersection at all...
        FarBool = StructureBound.Intersect(ptNear, ptFar, info)

        If FarBool Then
            Far = ptNear.X + ptFar.X * info.Dist
            Far2 = ptNear.Y + ptFar.Y * info.Dist
            Far3 = ptNear.Z + ptFar.Z * info.Dist
        End If

        ' Now check the line from the other side.
        ptFar = New Vector3(-SecondPtOfIntersection.X + ptNear.X, -SecondPtOfIntersection.Y + ptNear.Y, -SecondPtOfIntersection.Z + ptNear.Z)

        ptFar.Normalize()
        NearBool = StructureBound.Intersect(SecondPtOfIntersection, ptFar, info)
        If NearBool Then
            Near = SecondPtOfIntersection.X + ptFar.X * info.Dist
            Near2 = SecondPtOfIntersection.Y + ptFar.Y * info.Dist
            Near3 = SecondPtOfIntersection.Z + ptFar.Z * info.Dist
        End If
        If FarBool And NearBool Then
            outx = (Near + Far) / 2.0
            outY = (Near2 + Far2) / 2.0
            outz = (Near3 + Far3) / 2.0
            Return True
        End If

        Return False

    End Function

End Class
