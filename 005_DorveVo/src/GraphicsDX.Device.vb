' Creates and configures the Direct3D device for GraphicsDX and works out the projection, view and
' zoom state that fits the model into the target control. initializeDevice picks a depth format,
' creates the device, sets render, texture and fog state, and loads textures and geometry. It then
' calls InitializeProjectMatrix, which gets the view window from GetProjectionMatrixForOrtho or
' GetProjectionMatrixValuesFor3D; the 3D path relies on AdjustViewLimitsWithRespectToScreenSize to
' fit the model bounds to the control's aspect. ChangeProjectAndViewMatrix later rebuilds
' projection and view from the current eye and focus without resetting pan. All of these write
' transforms on m_D3DDev, so the device must exist before any projection method runs.
Option Strict Off
Option Explicit On 
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D
Imports System.Math
Imports ZENLELIXRibbon


Partial Public Class GraphicsDX

    Implements IDisposable

    ''' <summary>
    ''' Builds a simpler device straight on a window handle, with fixed camera and projection
    ''' settings and no depth-format probing or texture, font or geometry loading.
    ''' </summary>
    Public Sub createDevice(ByVal width As Integer, ByVal heigth As Integer, ByVal bpp As Integer, ByVal fhWnd As IntPtr, ByVal windowed As Boolean)
        ' deviceSetting is filled field by field before the device constructor reads it; the
        ' depth-stencil format is requested as D24S8 here without first checking that the adapter
        ' supports it.
        deviceSetting.BackBufferCount = 1
        deviceSetting.Windowed = windowed
        deviceSetting.BackBufferFormat = Format.X8R8G8B8
        deviceSetting.EnableAutoDepthStencil = True
        deviceSetting.AutoDepthStencilFormat = DepthFormat.D24S8
        deviceSetting.PresentationInterval = PresentInterval.Immediate
        deviceSetting.SwapEffect = SwapEffect.Discard

        'to get device and pass information on where to draw on windows
        m_D3DDev = New Device(0, DeviceType.Hardware, fhWnd, CreateFlags.HardwareVertexProcessing Or CreateFlags.PureDevice, deviceSetting)

        'draw only vertices
        m_D3DDev.RenderState.Lighting = False
        ' With lighting off, vertex colours are used as they are, and the auto depth buffer
        ' created above is used for hidden-surface removal.
        m_D3DDev.RenderState.ZBufferEnable = True

        'set the world tranform to identity, its default value
        m_D3DDev.Transform.World = Matrix.Identity

        'Setting position of camera. Camera looks at origin.
        m_D3DDev.Transform.View = Matrix.LookAtLH(New Vector3(0, 0, -30), New Vector3(0, 0, 0), _
            New Vector3(0.0F, 1.0F, 0.0F))

        'set the projection transform so up always appears up, do the standard perspective look, set FOV for
        'normal screen resolutions
        m_D3DDev.Transform.Projection = Matrix.PerspectiveFovLH(System.Math.PI / 3, 1.0F, 1.0F, 1000.0F)

        'for texturing
        m_D3DDev.SamplerState(0).MagFilter = TextureFilter.Linear
        ' Linear filtering on both magnification and minification blends neighbouring texels,
        ' which softens blocky textures when zoomed in.
        m_D3DDev.SamplerState(0).MinFilter = TextureFilter.Linear

        ' Clears DrawWin so window-drawing state from an earlier session does not carry into the
        ' new device.
        DrawWin = False
    End Sub

    ''' <summary>
    ''' Build our matrices and tell the device what it can do.
    ''' </summary>
    ''' <param name="Target">Target control</param>
    Private Sub initializeDevice(ByVal Target As Control, ByVal win As PresentParameters)
        ' Clears the tendon point indices and records the current view mode before any device
        ' work, so callers can compare old and new view modes even when creation fails.
        TendonStartPointIndex = 0
        TendonEndPointIndex = 0
        m_PreviousOrthoView = m_OrthoView

        Dim caps As Caps
        Dim flags As CreateFlags
        Dim dist As Single

        Try
            'shadow map creation 
            If DoVolumeShadowMap Then
                ' In shadow-map mode only D24S8 is accepted, since that format carries the stencil
                ' bits; no other format is tried.
                If Manager.CheckDepthStencilMatch(0, DeviceType.Hardware, win.BackBufferFormat, win.BackBufferFormat, DepthFormat.D24S8) Then
                    win.AutoDepthStencilFormat = DepthFormat.D24S8
                    win.EnableAutoDepthStencil = True
                Else
                    Throw New Exception("Direct3D Adapter does not support 16bit depth buffers. This sample requires a depth buffer with at least 16bits of precision")
                End If
            Else
                ' Otherwise formats are tried in a fixed order of preference, D24S8, D32,
                ' D32SingleLockable, D24X4S4, D24SingleS8 and then D24X8, and the first one the
                ' adapter accepts for the back-buffer format is used.
                If (Manager.CheckDepthStencilMatch(0, DeviceType.Hardware, win.BackBufferFormat, win.BackBufferFormat, DepthFormat.D24S8)) Then
                    win.AutoDepthStencilFormat = DepthFormat.D24S8
                    win.EnableAutoDepthStencil = True
                ElseIf (Manager.CheckDepthStencilMatch(0, DeviceType.Hardware, win.BackBufferFormat, win.BackBufferFormat, DepthFormat.D32)) Then
                    win.AutoDepthStencilFormat = DepthFormat.D32
                    win.EnableAutoDepthStencil = True
                ElseIf (Manager.CheckDepthStencilMatch(0, DeviceType.Hardware, win.BackBufferFormat, win.BackBufferFormat, DepthFormat.D32SingleLockable)) Then
                    win.AutoDepthStencilFormat = DepthFormat.D32SingleLockable
                    win.EnableAutoDepthStencil = True
                ElseIf (Manager.CheckDepthStencilMatch(0, DeviceType.Hardware, win.BackBufferFormat, win.BackBufferFormat, DepthFormat.D24X4S4)) Then
                    win.AutoDepthStencilFormat = DepthFormat.D24X4S4
                    win.EnableAutoDepthStencil = True
                ElseIf (Manager.CheckDepthStencilMatch(0, DeviceType.Hardware, win.BackBufferFormat, win.BackBufferFormat, DepthFormat.D24SingleS8)) Then
                    win.AutoDepthStencilFormat = DepthFormat.D24SingleS8
                    win.EnableAutoDepthStencil = True
                ElseIf (Manager.CheckDepthStencilMatch(0, DeviceType.Hardware, win.BackBufferFormat, win.BackBufferFormat, DepthFormat.D24X8)) Then
                    win.AutoDepthStencilFormat = DepthFormat.D24X8
                    win.EnableAutoDepthStencil = True
                Else
                    Throw New Exception("Direct3D Adapter does not support 16bit depth buffers. This sample requires a depth buffer with at least 16bits of precision")
                End If
            End If
            ' The capabilities of adapter 0 are read, and they decide both depth-bias support and
            ' the vertex-processing mode.
            caps = Manager.GetDeviceCaps(0, DeviceType.Hardware)

            ' Check for z bias.
            Dim rcaps As RasterCaps = caps.RasterCaps

            ' Depth bias needs both the constant and the slope-scaled form; m_DepthBiasCap is only
            ' ever set to True here, so a value left over from an earlier call stays in place.
            If rcaps.SupportsDepthBias AndAlso rcaps.SupportsSlopeScaleDepthBias Then
                m_DepthBiasCap = True
            End If

            ' Hardware transform and lighting selects hardware vertex processing, and otherwise
            ' software is used; MultiThreaded lets other threads call into the device, and
            ' FpuPreserve stops Direct3D from switching the FPU to single precision, which would
            ' degrade the Double arithmetic used throughout this class.
            If caps.DeviceCaps.SupportsHardwareTransformAndLight Then
                flags = CreateFlags.HardwareVertexProcessing Or CreateFlags.MultiThreaded Or CreateFlags.FpuPreserve
            Else
                flags = CreateFlags.SoftwareVertexProcessing Or CreateFlags.MultiThreaded Or CreateFlags.FpuPreserve
            End If


            ' The device renders into the target control; win is the presentation block whose
            ' depth format was just chosen.
            m_D3DDev = New Device(0, DeviceType.Hardware, Target, flags, win)

            If m_D3DDev Is Nothing Then
                Throw New Exception("device was not allocated")
            End If
            m_D3DDev.RenderState.ZBufferEnable = True
            ' Depth testing starts as Always, so every fragment passes; only the non-shadow branch
            ' below changes it to LessEqual.
            m_D3DDev.RenderState.ZBufferFunction = Compare.Always
            m_D3DDev.RenderState.Lighting = True

            ' Plate and shell views get black ambient light, so only the lights shade them; other
            ' views get a dark grey ambient of 64 per channel, which keeps unlit faces visible.
            If m_OrthoView = View.PlateModel Or m_OrthoView = View.ShellModel Then
                m_D3DDev.RenderState.Ambient = Color.FromArgb(0, 0, 0)
            Else
                m_D3DDev.RenderState.Ambient = Color.FromArgb(64, 64, 64)
            End If

            'for depth buffer
            If DoVolumeShadowMap Then
            Else
                ' Alpha blending with source alpha over inverse source alpha gives ordinary
                ' transparency, and alpha testing discards fragments that fail the alpha threshold
                ' before they touch the depth buffer.
                m_D3DDev.RenderState.AlphaBlendEnable = True
                m_D3DDev.RenderState.AlphaBlendOperation = BlendOperation.Add
                m_D3DDev.RenderState.AlphaDestinationBlend = Blend.InvSourceAlpha
                m_D3DDev.RenderState.AlphaSourceBlend = Blend.SourceColor
                m_D3DDev.RenderState.BlendOperation = BlendOperation.Add
                m_D3DDev.RenderState.AlphaTestEnable = True

                'needed for alpha testing
                m_D3DDev.RenderState.SourceBlend = Blend.SourceAlpha
                m_D3DDev.RenderState.DestinationBlend = Blend.InvSourceAlpha
                m_D3DDev.RenderState.ZBufferEnable = True
                ' LessEqual lets a surface drawn again at the same depth still pass, which
                ' overlays such as edges drawn over faces need.
                m_D3DDev.RenderState.ZBufferFunction = Compare.LessEqual
                m_D3DDev.RenderState.ZBufferWriteEnable = True

                'Setting color source to diffuse. For colored primitives
                m_D3DDev.TextureState(0).ColorArgument1 = TextureArgument.TextureColor
                ' Modulate multiplies the texture colour by the vertex diffuse colour, so an
                ' untextured white-lit primitive keeps its own colour and a textured one is tinted
                ' by it.
                m_D3DDev.TextureState(0).ColorArgument2 = TextureArgument.Diffuse
                m_D3DDev.TextureState(0).ColorOperation = TextureOperation.Modulate
                m_D3DDev.SamplerState(0).MinFilter = TextureFilter.Linear
                m_D3DDev.SamplerState(0).MagFilter = TextureFilter.Linear
            End If


            ' Textures are created only when at least one of the concrete, rebar or tendon texture
            ' options is on, so the texture fields stay unset otherwise.
            If DxShowConcreteTexture Or DxShowRebarTexture Or DxShowTendonTexture Then
                loadTextures(win.BackBufferFormat)
            End If

            loadGeometry()

            ' dist is passed ByRef and InitializeProjectMatrix replaces it with the eye-to-focus
            ' distance; the fog range further down is based on that value.
            dist = 0.0F
            InitializeProjectMatrix(Target, dist)

            '''''''''''''''''''''''''''
            '   Second Function
            ''''''''''''''''''''''''''
            m_D3DDev.Transform.World = Matrix.Identity

            InitializeFonts(m_FontHeight, m_FontName)

            m_FontHeight = FontSizeForSnapAndDrafting
            ' The GDI font is needed only while the Direct3D font is built from it, so the Using
            ' block releases it once sfntOut exists.
            Using snapGdiFont As New System.Drawing.Font(m_SnapFontName, m_FontHeight, FontStyle.Bold)
                sfntOut = New Microsoft.DirectX.Direct3D.Font(m_D3DDev, snapGdiFont)
            End Using
            Dim stringPoint As New System.Drawing.StringFormat
            stringPoint.Alignment = StringAlignment.Center
            stringPoint.LineAlignment = StringAlignment.Center
            ' The tick count taken here is the starting point for frame timing.
            lastFrameUpdate = Environment.TickCount

            m_DevInfo = Manager.Adapters(0).Information.Description
            ' m_InitOkay becomes True before the shadow-map setup and the stick fonts; if either
            ' of those throws, the Catch block sets it back to False.
            m_InitOkay = True

            If DoVolumeShadowMap Then

                ' A new vertex buffer is needed when none exists yet or when the previous one has
                ' been disposed; otherwise the existing buffer is reused.
                If squareVertexBuffer Is Nothing Then
                    'We setup the buffer with the Created event.
                    squareVertexBuffer = New VertexBuffer(GetType(ShadowVertex), 4, _
                        m_D3DDev, Usage.WriteOnly, VertexFormats.Transformed Or VertexFormats.Diffuse, Pool.Default)
                    ' The buffer sits in the default pool, so its contents are lost whenever the
                    ' device resets; the Created handler refills the four vertices when the buffer
                    ' is rebuilt, and the direct call fills them now.
                    AddHandler squareVertexBuffer.Created, AddressOf ShadowCreated
                    ShadowCreated(squareVertexBuffer, Nothing)
                ElseIf squareVertexBuffer.Disposed Then
                    'For when the buffer gets disposed while the box is showing, but we need to bring it back
                    'since the box will be showing again.
                    squareVertexBuffer = New VertexBuffer(GetType(ShadowVertex), 4, _
                        m_D3DDev, Usage.WriteOnly, VertexFormats.Transformed Or VertexFormats.Diffuse, Pool.Default)
                    AddHandler squareVertexBuffer.Created, AddressOf ShadowCreated
                    ShadowCreated(squareVertexBuffer, Nothing)
                End If

                'Initialize our material color
                m_D3DDev.Material = InitMaterial(Color.White)


                'Setting color source to diffuse. For colored primitives
                m_D3DDev.TextureState(0).ColorArgument1 = TextureArgument.TextureColor
                m_D3DDev.TextureState(0).ColorArgument2 = TextureArgument.Diffuse
                m_D3DDev.TextureState(0).ColorOperation = TextureOperation.Modulate
                m_D3DDev.SamplerState(0).MinFilter = TextureFilter.Linear
                m_D3DDev.SamplerState(0).MagFilter = TextureFilter.Linear

                'Turn the Z buffer back on.

                m_D3DDev.RenderState.ZBufferEnable = True
                m_D3DDev.RenderState.DitherEnable = True
                m_D3DDev.RenderState.SpecularEnable = False

                'Setup our animated camera
                Dim vEyePt As New Vector3(0, 10, -20)
                Dim vLookatPt As New Vector3(0, 0, 0)
                Dim vUpVec As New Vector3(0, 1, 0)

                'Setup World/View/Projection matrices
                Dim w, v, p As Matrix
                w = Matrix.Identity


                v = Matrix.LookAtLH(vEyePt, vLookatPt, vUpVec)

                Dim aspectRatio As Single = CSng(m_D3DDev.PresentationParameters.BackBufferWidth) / CSng(m_D3DDev.PresentationParameters.BackBufferHeight)

                p = Matrix.PerspectiveFovLH(CSng(Math.PI / 4), aspectRatio, 1.0F, 1000.0F)

                ' Get our fog start/ends
                Dim start As Single
                Dim [end] As Single
                ' Fog begins at the eye distance found by InitializeProjectMatrix and ends 1000
                ' units further out, e.g. dist 40 gives start 40 and end 1040.
                start = dist
                [end] = dist + 1000.0F

                ' Enable our fog state
                m_D3DDev.RenderState.FogEnable = True

                'Set the distance based fog parameters.
                ' Set the fog color to a light shade of gray.
                m_D3DDev.RenderState.FogColor = fogColor

                ' Set fog parameters.
                m_D3DDev.RenderState.FogTableMode = FogMode.None
                ' Fog is computed per vertex with a linear falloff between start and end, and
                ' table fog is turned off.
                m_D3DDev.RenderState.FogVertexMode = FogMode.Linear
                m_D3DDev.RenderState.RangeFogEnable = False
                m_D3DDev.RenderState.FogStart = start
                m_D3DDev.RenderState.FogEnd = [end]


                'Enable our lighting
                m_D3DDev.Lights(0).Enabled = True
                m_D3DDev.RenderState.Lighting = True

            End If

            'Render succeded, could be lost anymore.
            deviceLost = False

            ' The stick font and symbol tables are built after the device exists, and
            ' FindSuitableDimForSymbols runs only once both are ready.
            xFonts.InitializeStickFonts()
            xFonts.InitializeStickSymbols()
            m_SuitableDimForSymbols = FindSuitableDimForSymbols()
        Catch ex As Exception
            ' Any failure in the block clears m_InitOkay and throws a new generic exception; the
            ' caught exception is not attached, so callers see only this message.
            m_InitOkay = False
            Throw New Exception("Could not initialise graphics engine.")
        End Try

    End Sub

    Private Sub InitializeMetalicTexture()
        ' These raw stage-0 settings are partly replaced below: the typed ColorOperation and
        ' ColorArgument1 assignments take over, so only ColorArgument2 from this group stays in
        ' effect.
        m_D3DDev.SetTextureStageState(0, TextureStageStates.ColorOperation, 8)
        m_D3DDev.SetTextureStageState(0, TextureStageStates.ColorArgument1, 2)
        m_D3DDev.SetTextureStageState(0, TextureStageStates.ColorArgument2, 1)

        m_D3DDev.SamplerState(0).MinFilter = TextureFilter.Linear
        m_D3DDev.SamplerState(0).MagFilter = TextureFilter.Linear

        ' Mirroring U and mirroring V once makes the reflection map repeat smoothly instead of
        ' showing seams at the texture edges.
        m_D3DDev.SamplerState(0).AddressU = TextureAddress.Mirror
        m_D3DDev.SamplerState(0).AddressV = TextureAddress.MirrorOnce
        m_D3DDev.SamplerState(0).AddressW = TextureAddress.Clamp

        ' SelectArg1 outputs the texture colour alone, so vertex colour plays no part in the
        ' metallic look.
        m_D3DDev.TextureState(0).ColorOperation = TextureOperation.SelectArg1
        m_D3DDev.TextureState(0).ColorArgument1 = TextureArgument.TextureColor
        ' Texture coordinates come from the camera-space reflection vector, so the texture follows
        ' the view direction the way a reflective surface would.
        m_D3DDev.TextureState(0).TextureCoordinateIndex = TextureCoordinateIndex.CameraSpaceReflectionVector
        m_D3DDev.TextureState(0).TextureTransform = TextureTransform.Count4

    End Sub

    ''' <summary>
    ''' Initialize the project matrix for the current control
    ''' </summary>
    Private Function InitializeProjectMatrix(ByVal Target As Control, ByRef dist As Single) As Boolean
        Dim far As Single
        Dim left, right, top, bottom As Single
        '''''''''''''''''''''''''''''''''''''''
        'Set initial location of camera
        '''''''''''''''''''''''''''''''''''''''
        Dim AperAngle As Double = PI / 4

        'initial value for friend variables
        dist = GetSuitableEyeDistanceFromFocus(far)
        ' Every zoom and pan value is reset to zero before the new projection is built, so nothing
        ' from the previous view leaks into the new one.
        m_ZoomFactor = 0.0
        m_InitialZoomFactor = 0.0
        m_ZoomHeight = 0.0
        m_ZoomWidth = 0.0
        m_iniDx = 0.0
        m_iniDy = 0.0
        m_IniPanX = 0.0
        DXProjection = 0.0
        m_IniPanY = 0.0
        DyProjection = 0.0

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Initial values for the projection matrices,
        'aspect ratio applied during the drawing action
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If m_OrthoView = View.PlateModel Or m_OrthoView = View.ShellModel Or m_AperAngle = 0 Then
            'left, right, top and bottom for ortho
            GetProjectionMatrixForOrtho(Target, left, right, top, bottom, far)
            ' The value returned in far is used as the near plane and dist as the far plane, for
            ' both the orthographic and perspective matrices.
            m_D3DDev.Transform.Projection = Matrix.OrthoOffCenterRH(left, right, bottom, top, far, dist)
        Else
            GetProjectionMatrixValuesFor3D(Target.Height, Target.Width, left, right, top, bottom, far)
            m_D3DDev.Transform.Projection = Matrix.PerspectiveOffCenterRH(left, right, bottom, top, far, dist)
        End If

        'm_ZoomFactor: distance between [x,y] to [x-1,y-1] on screen
        m_ZoomFactor = (-left + right) / Target.Width
        ' The zoom factor is world units per pixel, e.g. a window from -50 to 50 across a
        ' 500-pixel control gives 0.2; the initial copy is kept for later comparison, and
        ' ZoomHeight and ZoomWidth are the world size of the whole control.
        m_InitialZoomFactor = m_ZoomFactor
        m_ZoomHeight = Target.Height * m_ZoomFactor
        m_ZoomWidth = Target.Width * m_ZoomFactor

        ''''''''''''''''''''''''''''''''''''''''
        'Set View Matrix
        ''''''''''''''''''''''''
        m_D3DDev.Transform.View = LookAt(m_Eye, m_Focus)


        ''''''''''''''''''''''''''''
        'Scale and offset with respect to eye and focus point
        '   for 2D case specially but also for 3D case
        ''''''''''''''''''''''''''

        If m_OrthoView = View.PlateModel Or m_OrthoView = View.ShellModel Or m_AperAngle = 0 Then
        Else
            Dim m_Dist As Single
            Dim dx, dy As Single
            Dim tempCoorX, tempCoorY As Double
            Dim dyya, dyt As Double
            Dim shiftX, shiftY As Double
            Dim dxFxFactor, dxFyFactor As Double
            Dim panX, panY As Single

            ' The 3D window was built at the near plane, so it must be scaled out to the actual
            ' camera distance before it can be compared with model coordinates.
            m_Dist = CameraDistance()
            ' Similar triangles give the visible extent at the camera distance, e.g. left -0.5 at
            ' near 1 with a camera distance of 40 gives -20.
            tempCoorX = ((left / far) * (m_Dist))
            tempCoorY = ((right / far) * (m_Dist))
            dyt = ((top / far) * (m_Dist))
            dyya = ((bottom / far) * (m_Dist))

            ' dx and dy are the visible world width and height at the focus distance.
            dx = -tempCoorX + tempCoorY
            dy = dyt - dyya

            Dim MDx, MDy As Double   'variables in ScreenCenterToModelCenter()
            ' MDx and MDy are the offsets of the model's full-extent centre from the displayed
            ' extent's centre, in world units.
            MDx = (m_MaxXmax + m_MaxXmin) / 2.0# - (m_DisplayXmax + m_DisplayXmin) / 2.0#
            MDy = (m_MaxYmax + m_MaxYmin) / 2.0# - (m_DisplayYmax + m_DisplayYmin) / 2.0#
            ' Dividing by the visible width and multiplying by pixels turns the offset into a
            ' pixel shift, e.g. MDx 5, dx 100 and a 500-pixel width give -25; Y keeps its sign
            ' because screen Y runs the other way.
            shiftX = -MDx / dx * Target.Width
            shiftY = MDy / dy * Target.Height


            ' An explicit focus point takes priority over centring on the model: the focus is
            ' projected to pixels and panned to the screen centre plus the shift.
            If m_FocusPointX <> 0.0# OrElse m_FocusPointY <> 0.0# Then
                Dim Focus As Vector3
                Focus = New Vector3(0.0!, 0.0!, 0.0!)
                Focus.X = m_Focus.X
                Focus.Y = m_Focus.Y
                Focus.Z = m_Focus.Z
                ' Project converts the world focus to viewport pixels using the transforms just
                ' set, so the view matrix has to be assigned before this line.
                Focus.Project(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)
                dxFxFactor = Focus.X - Target.Width / 2 + shiftX
                dxFyFactor = -(Target.Height / 2 - Focus.Y) + shiftY

                PerformPan(Target, 0, 0, dxFxFactor, dxFyFactor, panX, panY)
            Else
                'calculate the factors which will transform to model center if center screen was model center
                Dim boundLeft, boundRight, boundTop, boundBottom As Double
                ' Without a focus point, the centre of the structure's screen bounds is panned to
                ' the screen centre instead.
                GetStructureScreenBound(boundLeft, boundRight, boundTop, boundBottom)

                dxFxFactor = (boundLeft + boundRight) / 2.0# - Target.Width / 2 + shiftX
                dxFyFactor = (boundTop + boundBottom) / 2.0# - Target.Height / 2 + shiftY
                'pan field, dx and dy are screen coordinates
                'function shifts to nearest pixel boundary
                PerformPan(Target, 0, 0, dxFxFactor, dxFyFactor, panX, panY)
            End If
            ' The initial offsets and pan values are kept so that later zoom and pan steps can be
            ' measured from this starting view.
            m_iniDx = right - panX
            m_iniDy = top - panY
            m_IniPanX = DXProjection
            m_IniPanY = DyProjection

            ' A zero margin factor means the displayed extent should fill the control, so that
            ' extent is converted to a pixel rectangle and zoomed to directly.
            If m_MarginFact = 0.0# Then
                Dim halfHeight As Single
                Dim halfWidth As Single = CSng((m_DisplayXmax - m_DisplayXmin) / 2.0#)
                halfHeight = CSng((m_DisplayYmax - m_DisplayYmin) / 2.0#)
                ' x1 and x2 are the right and left edges of the display extent in pixels, taken
                ' from the control centre; y1 and y2 are flipped afterwards because screen Y grows
                ' downward.
                Dim x1 As Single = CSng(halfWidth / dx * Target.Width + Target.Width / 2.0#)
                Dim x2 As Single
                Dim y1 As Single = CSng(halfHeight / dy * Target.Height + Target.Height / 2.0#)
                x2 = CSng(-halfWidth / dx * Target.Width + Target.Width / 2.0#)
                Dim y2 As Single = CSng(-halfHeight / dy * Target.Height + Target.Height / 2.0#)
                y1 = Target.Height - y1
                y2 = Target.Height - y2
                dx = Math.Abs(x2 - x1)
                dy = Math.Abs(y2 - y1)
                ' The zoom box is widened on one axis to match the control's aspect, e.g. a
                ' 200x100 box in a 400x400 control gives 200*400/100 = 800 > 400, so dy becomes
                ' 200.
                If dx * Target.Height / dy > Target.Width Then
                    dy = Target.Height * dx / Target.Width
                Else
                    dx = Target.Width * dy / Target.Height
                End If
                ' The zoom is applied to rTarget2, not to the Target parameter.
                PerformZoomWindow3D(rTarget2, x1, y1, x2, y2, dx, dy, False)
            End If

        End If


        'used in frmdxview
        WindowX1 = 0.0!
        ' The zoom-window rectangle is cleared and the box hidden, so no rubber-band window
        ' survives the reset.
        WindowY1 = 0.0!
        WindowX1 = 0.0!
        WindowY1 = 0.0!
        WindowX2 = 0.0!
        WindowY2 = 0.0!
        DrawWindowBox = False
    End Function

    ''' <summary>
    ''' Rebuilds projection and view from the current eye and focus after a camera change, leaving
    ''' pan values and m_InitialZoomFactor as they are.
    ''' </summary>
    Public Function ChangeProjectAndViewMatrix() As Boolean
        Dim AperAngle As Double = PI / 4
        Dim far As Single = 1.0F
        Dim dist As Single

        ' dist is the straight-line eye-to-focus distance, e.g. eye (0,0,30) and focus at the
        ' origin give 30.
        dist = Math.Sqrt((m_Eye.X - m_Focus.X) ^ 2 + (m_Eye.Y - m_Focus.Y) ^ 2 + (m_Eye.Z - m_Focus.Z) ^ 2)

        ' Eye and focus at the same point would give a zero-depth frustum, so the suitable default
        ' distance is used instead.
        If dist = 0.0! Then
            dist = GetSuitableEyeDistanceFromFocus(far)
        End If

        'm_ZoomFactor: distance between [x,y] to [x-1,y-1] on screen
        ' New for Ortho
        Dim left, right, bottom, top As Single

        'Set the projection matrix with respect to the orthoview

        If m_OrthoView = View.PlateModel Or m_OrthoView = View.ShellModel Or m_AperAngle = 0 Then
            'left, right, top and bottom for ortho
            Call GetProjectionMatrixForOrtho(rTarget2, left, right, top, bottom, far)
            ' Unlike the initial setup, the orthographic near plane is fixed at 0.1 here and does
            ' not come from far.
            m_D3DDev.Transform.Projection = Matrix.OrthoOffCenterRH(left, right, bottom, top, 0.1F, dist)
        Else
            Call GetProjectionMatrixValuesFor3D(rTarget2.Height, rTarget2.Width, left, right, top, bottom, far)
            m_D3DDev.Transform.Projection = Matrix.PerspectiveOffCenterRH(left, right, bottom, top, far, dist)
        End If


        ' Only the current zoom factor and the zoomed extents are refreshed; the initial zoom
        ' factor stays as it was set during initialisation.
        m_ZoomFactor = (-left + right) / rTarget2.Width
        m_ZoomHeight = rTarget2.Height * m_ZoomFactor
        m_ZoomWidth = rTarget2.Width * m_ZoomFactor

        ''''''''''''''''''''''''''''''''''''''''
        'Set View Matrix
        ''''''''''''''''''''''''
        m_D3DDev.Transform.View = LookAt(m_Eye, m_Focus)

    End Function

    ''' <summary>
    ''' Returns, through the ByRef limits, a centred frustum window at the near plane that shows the
    ''' model fitted to the control; DXProjection and DyProjection are also written as pan offsets.
    ''' </summary>
    Public Function GetProjectionMatrixValuesFor3D(ByVal inHeight As Double, ByVal inwidth As Double, ByRef l As Single, ByRef r As Single, ByRef t As Single, ByRef b As Single, ByVal nearDist As Single) As Boolean
        ' A zero or negative control size cannot be fitted, so the limits fall back to a unit
        ' window from -1 to 1 with no pan.
        If inHeight > 0 And inwidth > 0 Then
            Call AdjustViewLimitsWithRespectToScreenSize(inwidth, inHeight, m_MaxXmax, m_MaxXmin, m_MaxYmax, m_MaxYmin, l, r, t, b)

            Dim H, W As Single
            Dim fact As Single
            Dim midx, midy As Single        'center of image

            fact = (r - l) / inwidth
            ' m_PixelxPerUnit is the inverse of the zoom factor at the model plane, e.g. 100 world
            ' units across 500 pixels gives 5.
            m_PixelxPerUnit = inwidth / (r - l)

            midx = (l + r) / 2.0F
            midy = (t + b) / 2.0F

            ' The fitted world extent is scaled from the camera distance back to the near plane,
            ' e.g. width 100 at near 1 and distance 50 gives W = 2, so l = -1 and r = 1.
            W = (r - l) * nearDist / CameraDistance()
            H = (t - b) * nearDist / CameraDistance()

            l = -W / 2.0F
            r = W / 2.0F
            t = H / 2.0F
            b = -H / 2.0F
            ' Because the window has just been centred, l + r and t + b are zero, so both
            ' projection offsets come out as zero here.
            DXProjection = -(l + r) / 2.0F / (-l + r)
            DyProjection = (t + b) / 2.0F / (t - b)
            m_IniPanX = DXProjection
            m_IniPanY = DyProjection
        Else

            l = -1
            r = 1
            t = 1
            b = -1
            DXProjection = 0
            DyProjection = 0
            m_PixelxPerUnit = inwidth / (r - l)
        End If
    End Function
    'adjust so that everything is visible 
    Public Function AdjustViewLimitsWithRespectToScreenSize(ByVal inWidth As Double, ByVal InHeight As Double, ByVal xmax As Double, ByVal xmin As Double, ByVal ymax As Double, ByVal ymin As Double, ByRef L As Single, ByRef R As Single, ByRef T As Single, ByRef B As Single) As Boolean
        'Left Right Top Bottom
        Dim ratioOffset As Double = 0.0#
        ' Padding is added around the model bounds: one bubble size for plate views with a margin,
        ' two for shell views with a margin, and two for isometric views whether or not a margin
        ' is set.
        If OrthoView = View.PlateModel And m_MarginFact <> 0.0 Then
            xmin = xmin - m_BubbleSize
            xmax = xmax + m_BubbleSize
            ymax = ymax + m_BubbleSize
            ymin = ymin - m_BubbleSize
        ElseIf OrthoView = View.ShellModel And m_MarginFact <> 0.0 Then
            xmin = xmin - 2.0# * m_BubbleSize
            xmax = xmax + 2.0# * m_BubbleSize
            ymax = ymax + 2.0# * m_BubbleSize
            ymin = ymin - 2.0# * m_BubbleSize
        ElseIf OrthoView = View.Isometric Then
            xmin = xmin - 2.0# * m_BubbleSize
            xmax = xmax + 2.0# * m_BubbleSize
            ymax = ymax + 2.0# * m_BubbleSize
            ymin = ymin - 2.0# * m_BubbleSize
        End If

        'modelWidth - distance between min x and max x in model
        'modelHeight - distance between min y and max y in model
        Dim modelWidth As Double = CSng(xmax - xmin)
        Dim modelHeight As Double = CSng(ymax - ymin)

        'marginGap - margin that should be set to half of (uniform) margin
        'pgWidth - the width of the model in uniform way
        'pgHeight -  the height of the model in uniform way
        Dim marginGap As Double
        Dim pgWidth As Double
        Dim pgHeight As Double
        ' The margin is a fraction of the larger model dimension, so both axes get the same gap,
        ' e.g. 100x50 with factor 0.1 gives 10 on every side.
        If modelWidth > modelHeight Then
            marginGap = modelWidth * m_MarginFact
        Else
            marginGap = modelHeight * m_MarginFact
        End If
        ' The page is the model plus the margin on both sides, e.g. 120x70 for the example above.
        pgWidth = modelWidth + marginGap * 2.0#
        pgHeight = modelHeight + marginGap * 2.0#

        Dim WinWid, WinHt As Double  'width and height in device unit

        WinHt = InHeight
        WinWid = inWidth

        ' A page with a side of about zero leaves L, R, T and B unchanged, so they keep whatever
        ' values the caller passed in.
        If pgHeight > 0.000001 And pgWidth > 0.000001 Then
            ' If the page, scaled to the window height, is wider than the window, width limits the
            ' fit and the height is stretched to the window aspect; e.g. 120x70 in 400x400 gives
            ' 685 > 400, so pgHeight becomes 120 and the model sits centred vertically.
            If (pgWidth * WinHt / pgHeight) > WinWid Then
                'If fit the width

                pgHeight = WinHt * pgWidth / WinWid
                L = xmin - marginGap - ratioOffset * pgWidth / 2.0#
                R = L + pgWidth + ratioOffset * pgWidth

                T = ymin + modelHeight / 2.0# + pgHeight / 2.0# + ratioOffset * pgHeight / 2.0#
                B = T - pgHeight - ratioOffset * pgHeight
            Else
                'If fit the height
                pgWidth = WinWid * pgHeight / WinHt
                ' Otherwise height limits the fit: the page is widened to the window aspect and
                ' the model is centred horizontally; ratioOffset is zero, so its terms drop out.
                L = xmin + modelWidth / 2.0# - pgWidth / 2.0# - ratioOffset * pgWidth / 2.0#
                R = L + pgWidth + ratioOffset * pgWidth

                B = ymin - marginGap - ratioOffset * pgHeight / 2.0#
                T = B + pgHeight + ratioOffset * pgHeight
            End If
        End If
    End Function

    Public Function SetViewPort(ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As Boolean
        Dim Vp As New Viewport
        ' Viewport is a structure, so the current one is copied, changed and assigned back;
        ' changing the copy alone would not affect the device.
        Vp = m_D3DDev.Viewport
        Vp.X = x
        Vp.Y = y
        Vp.Width = w
        Vp.Height = h
        m_D3DDev.Viewport = Vp
    End Function

    ''' <summary>
    ''' Initialize a material color given a standard winforms color value. The material is set
    ''' to just contain diffuse and ambient values of the given color.
    ''' </summary>
    ''' <param name="c">Material color</param>
    ''' <returns>Material</returns>
    Public Shared Function InitMaterial(ByVal c As Color) As Material
        ' Specular, emissive and power keep their default values, so only the ambient and diffuse
        ' terms of the lighting give this material its colour.
        Dim matColor As New Material
        matColor.Ambient = c
        matColor.Diffuse = c
        Return matColor
    End Function

    Private Sub loadTextures(ByVal AdapterFmt As Format)
        ' The adapter is checked for 32-bit and then 16-bit texture support; both branches load
        ' the same images, so the check only decides whether an exception is thrown.
        If Manager.CheckDeviceFormat(0, DeviceType.Hardware, AdapterFmt, Usage.None, ResourceType.Textures, Format.X8R8G8B8) Then
            ' Managed-pool textures are kept by Direct3D through device resets, and mip levels are
            ' generated automatically for the minification filter.
            texCube1 = New Texture(m_D3DDev, My.Resources.Company_Logo, Usage.AutoGenerateMipMap, Pool.Managed)
            texCube2 = New Texture(m_D3DDev, My.Resources.Gold7, Usage.AutoGenerateMipMap, Pool.Managed)

            texRebar = New Texture(m_D3DDev, My.Resources.Steel, Usage.AutoGenerateMipMap, Pool.Managed)

            texConcrete = New Texture(m_D3DDev, My.Resources.conc, Usage.AutoGenerateMipMap, Pool.Managed)
            texSteel = New Texture(m_D3DDev, My.Resources.Gold7, Usage.AutoGenerateMipMap, Pool.Managed)
            texUserRebar = New Texture(m_D3DDev, My.Resources.Company_Logo, Usage.AutoGenerateMipMap, Pool.Managed)

        ElseIf Manager.CheckDeviceFormat(0, DeviceType.Hardware, AdapterFmt, Usage.None, ResourceType.Textures, Format.R5G6B5) Then
            texCube1 = New Texture(m_D3DDev, My.Resources.Company_Logo, Usage.AutoGenerateMipMap, Pool.Managed)
            texCube2 = New Texture(m_D3DDev, My.Resources.Gold7, Usage.AutoGenerateMipMap, Pool.Managed)


            texRebar = New Texture(m_D3DDev, My.Resources.Steel, Usage.AutoGenerateMipMap, Pool.Managed)

            texConcrete = New Texture(m_D3DDev, My.Resources.conc, Usage.AutoGenerateMipMap, Pool.Managed)
            texSteel = New Texture(m_D3DDev, My.Resources.Gold7, Usage.AutoGenerateMipMap, Pool.Managed)
            texUserRebar = New Texture(m_D3DDev, My.Resources.Company_Logo, Usage.AutoGenerateMipMap, Pool.Managed)
        Else
            ' The exception is caught by initializeDevice, which turns it into its own
            ' initialisation failure.
            Throw New Exception("Textures cannot be created: no support for 16 bit (R5G6B5) or 32bit (X8R8G8B8) textures!")
        End If
    End Sub


    Private Sub LoadGeometryCubes()

        ' Cube geometry comes entirely from the test sample loader.
        LoadGeometrySamplesForTesting()

    End Sub

End Class
