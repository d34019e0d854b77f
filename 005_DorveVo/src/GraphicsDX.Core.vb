Imports System.Math
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D

''' <summary>
''' Construction, disposal and the per-frame draw of the DirectX view, with the fields and
''' properties the other parts of this class read.
''' </summary>
Partial Public Class GraphicsDX
    Implements IDisposable

    ''' <summary>
    ''' Kinds of curve, each pinned to an explicit integer from 0 to 5, so a stored or compared
    ''' integer keeps its meaning if the members are reordered.
    ''' </summary>
    Public Enum CurveType
        STRAIGHT = 0
        CIRCULAR = 1
        MULTILINEAR = 2
        BEZIER = 3
        SPLINE = 4
        QUADROLATERAL = 5
    End Enum

    ''' <summary>
    ''' Direct3D flexible-vertex-format bits for position, normal and diffuse colour; combined with
    ''' Or, they describe a vertex layout.
    ''' </summary>
    Private Const D3DFVF_XYZ As Integer = &H2
    Private Const D3DFVF_NORMAL As Integer = &H10
    Private Const D3DFVF_DIFFUSE As Integer = &H40

#Region "Fields"
    Private m_BubbleSize As Double
    Private m_MarginFact As Double
    ''' <summary>
    ''' The display limits and the maximum limits come straight from the constructor's dX and mX
    ''' arguments and are exposed read-only below.
    ''' </summary>
    Private m_DisplayXmin, m_DisplayXmax, m_DisplayYmin, m_DisplayYmax As Double
    Private m_MaxXmin, m_MaxXmax, m_MaxYmin, m_MaxYmax As Double
    Private m_Stored As Boolean
    Private m_StoredMarginFact, m_StoredXmin, m_StoredXMax, m_StoredYmin, m_StoredYmax As Double
    Private m_StoredPlanAngle, m_StoredElevAngle As Double
    Private m_IniPanX, m_IniPanY As Single
    Private m_iniDx, m_iniDy As Single
    Private m_InitialZoomFactor As Single
    Private m_PixelxPerUnit As Double
    ''' <summary>Plan and elevation angles of the view, in radians.</summary>
    Private m_PlanAngle, m_ElevAngle As Double
    ''' <summary>
    ''' The constructor sets these from its FocusPointX and FocusPointY arguments.
    ''' </summary>
    Private m_FocusPointX, m_FocusPointY As Double
    Private m_PreviousOrthoView As Integer
    Private m_DXPreviousEye, m_DXPreviousFocus As Vector3
    Private m_DepthBiasCap As Boolean
    Private m_DevInfo As String
    Private m_SuitableDimForSymbols As Single
    Private m_ApertureAngle As Double
    Private m_InitialDistance As Double
    Private m_UseTransparency, m_UseAntiAliasing, m_UseNPatchTesselation As Boolean
    Private m_Refreshing As Boolean
    ''' <summary>
    ''' Set only while oneFrameRender is between BeginScene and EndScene. A second call in that
    ''' time, such as ShowSnap from a draw routine, returns at once instead of nesting scenes.
    ''' </summary>
    Private m_BeginSceneVar As Boolean
    Private m_CheckTimeWhileRendering As Boolean
    ''' <summary>
    ''' The present parameters the constructor builds and passes to initializeDevice.
    ''' </summary>
    Private deviceSetting As PresentParameters
    ''' <summary>
    ''' While True, oneFrameRender and PresentDevice both return without touching the device.
    ''' </summary>
    Private deviceLost As Boolean
    Private fogColor As Color = Color.LightGray
    Private DoVolumeShadowMap As Boolean
    Public DXDrawingIn3D As Boolean
    Public IsUserPlaneWithAxes As Boolean
    Private AngleTol As Double = 0.001
    Public TendonStartPointIndex, TendonEndPointIndex As Integer
    Public DxShowConcreteTexture, DxShowRebarTexture, DxShowTendonTexture As Boolean
    Private texCube1, texCube2, texRebar, texConcrete, texSteel, texUserRebar As Texture
#End Region

    ''' <summary>
    ''' Builds the view of window ipw on picdx: keeps the camera, the structure, display and model
    ''' limits, then creates the device, the projection and view matrices and the fonts.
    ''' PlanAngle is in radians; aper is the aperture used by the projections (0 for a parallel
    ''' view), aperAngle the window's own value. FontHeight scales the 8-point label and snap fonts.
    ''' </summary>
    Public Sub New(ByVal ipw As Integer, ByVal picdx As PictureBox, ByVal eye As Vector3, ByVal focus As Vector3, _
                   ByVal orthoview As Integer, ByVal aperAngle As Double, ByVal initialDistance As Double, ByVal FontHeight As Single, _
                   ByVal xMax As Double, ByVal xMin As Double, ByVal yMax As Double, ByVal yMin As Double, ByVal zMax As Double, ByVal zMin As Double, _
                   ByVal bubblesize As Double, ByVal aper As Double, _
                   ByVal dXmin As Double, ByVal dXmax As Double, ByVal dYmin As Double, ByVal dYmax As Double, ByVal marginFact As Double, _
                   ByVal mXmin As Double, ByVal mXmax As Double, ByVal mYmin As Double, ByVal mYmax As Double, _
                   ByVal FocusPointX As Double, ByVal FocusPointY As Double, ByVal FontName As String, _
                   ByVal UseTransparency As Boolean, ByVal UseAntiAliasing As Boolean, ByVal UseNPatchTesselation As Boolean, ByVal PlanAngle As Double)
        ' Camera, limits and options are all stored before any device exists; oneFrameRender
        ' cannot run yet because Enabled is set only at the end.
        m_ipw = ipw
        rTarget2 = picdx
        m_Eye = eye
        m_Focus = focus
        m_Camera = eye
        m_OrthoView = orthoview
        m_ApertureAngle = aperAngle
        ' aper (0 for a parallel view) goes to m_AperAngle for the projections, while aperAngle
        ' goes to m_ApertureAngle, which the ApertureAngle property returns.
        m_AperAngle = aper
        m_InitialDistance = initialDistance
        ' Straight-line distance from eye to focus: eye (3, 4, 0) and focus (0, 0, 0) give 5.
        m_CameraDistance = Sqrt((eye.X - focus.X) ^ 2 + (eye.Y - focus.Y) ^ 2 + (eye.Z - focus.Z) ^ 2)
        ' An eye placed on the focus would give distance 0, so the window's initialDistance is
        ' used instead.
        If m_CameraDistance = 0 Then m_CameraDistance = initialDistance
        m_StructureSize.xMax = xMax : m_StructureSize.xMin = xMin
        m_StructureSize.yMax = yMax : m_StructureSize.yMin = yMin
        m_StructureSize.zMax = zMax : m_StructureSize.zMin = zMin
        m_BubbleSize = bubblesize
        m_DisplayXmin = dXmin : m_DisplayXmax = dXmax : m_DisplayYmin = dYmin : m_DisplayYmax = dYmax
        m_MarginFact = marginFact
        m_MaxXmin = mXmin : m_MaxXmax = mXmax : m_MaxYmin = mYmin : m_MaxYmax = mYmax
        m_FocusPointX = FocusPointX
        m_FocusPointY = FocusPointY
        m_FontName = FontName
        m_SnapFontName = FontName
        ' Both font sizes are 8 points scaled by FontHeight: 1.5 gives 12.
        m_FontHeight = 8 * FontHeight
        FontSizeForSnapAndDrafting = 8 * FontHeight
        m_UseTransparency = UseTransparency
        m_UseAntiAliasing = UseAntiAliasing
        m_UseNPatchTesselation = UseNPatchTesselation
        m_PlanAngle = PlanAngle
        m_GraphicsObjects = New GraphicsModelCollection()
        ' These start the temporary, handle and blinker lists empty before the first frame can
        ' read them.
        DXInitializeTempLinesAndTexts()
        DXInitializeHandleLinesAndTexts()
        DXInitializeBlinkerLines()

        ' Windowed device with a discarded swap chain and the adapter's current display format.
        ' The back buffer has the picture box's size at this moment, and presentation does not
        ' wait for the vertical retrace.
        deviceSetting = New PresentParameters()
        deviceSetting.Windowed = True
        deviceSetting.SwapEffect = SwapEffect.Discard
        deviceSetting.BackBufferFormat = Manager.Adapters(0).CurrentDisplayMode.Format
        deviceSetting.BackBufferWidth = picdx.Width
        deviceSetting.BackBufferHeight = picdx.Height
        deviceSetting.PresentationInterval = PresentInterval.Immediate
        m_PresentParameters = deviceSetting
        ' Enabled is set after the device exists, so a frame is only drawn once initializeDevice
        ' has returned.
        initializeDevice(picdx, deviceSetting)
        Enabled = True
    End Sub

#Region "Properties"
    Public ReadOnly Property GraphicsObjects() As GraphicsModelCollection
        Get
            Return m_GraphicsObjects
        End Get
    End Property

    ''' <summary>While True (the model is being rebuilt) oneFrameRender draws nothing.</summary>
    Public Property Refreshing() As Boolean
        Get
            Return m_Refreshing
        End Get
        Set(ByVal value As Boolean)
            m_Refreshing = value
        End Set
    End Property

    Public ReadOnly Property DraftingPlane() As ZENLELIXGraphicsWorkingPlane
        Get
            Return m_DraftingPlane
        End Get
    End Property

    Public ReadOnly Property OrthoView() As Integer
        Get
            Return m_OrthoView
        End Get
    End Property

    Public ReadOnly Property ApertureAngle() As Double
        Get
            Return m_ApertureAngle
        End Get
    End Property

    ''' <summary>
    ''' The display limits are the ones given to the constructor as dXmin..dYmax; nothing in this
    ''' file changes them.
    ''' </summary>
    Public ReadOnly Property DisplayXmin() As Double
        Get
            Return m_DisplayXmin
        End Get
    End Property
    Public ReadOnly Property DisplayXmax() As Double
        Get
            Return m_DisplayXmax
        End Get
    End Property
    Public ReadOnly Property DisplayYmin() As Double
        Get
            Return m_DisplayYmin
        End Get
    End Property
    Public ReadOnly Property DisplayYmax() As Double
        Get
            Return m_DisplayYmax
        End Get
    End Property
    ''' <summary>
    ''' The maximum limits are the ones given as mXmin..mYmax; nothing in this file changes them.
    ''' </summary>
    Public ReadOnly Property MaxXmin() As Double
        Get
            Return m_MaxXmin
        End Get
    End Property
    Public ReadOnly Property MaxXmax() As Double
        Get
            Return m_MaxXmax
        End Get
    End Property
    Public ReadOnly Property MaxYmin() As Double
        Get
            Return m_MaxYmin
        End Get
    End Property
    Public ReadOnly Property MaxYmax() As Double
        Get
            Return m_MaxYmax
        End Get
    End Property

    Public ReadOnly Property FontName() As String
        Get
            Return m_FontName
        End Get
    End Property
    Public ReadOnly Property UseTransparency() As Boolean
        Get
            Return m_UseTransparency
        End Get
    End Property
    Public ReadOnly Property UseAntiAliasing() As Boolean
        Get
            Return m_UseAntiAliasing
        End Get
    End Property
    Public ReadOnly Property UseNPatchTesselation() As Boolean
        Get
            Return m_UseNPatchTesselation
        End Get
    End Property

    Public ReadOnly Property PixelxPerUnit() As Double
        Get
            Return m_PixelxPerUnit
        End Get
    End Property

    Public ReadOnly Property SuitableDimForSymbols() As Single
        Get
            Return m_SuitableDimForSymbols
        End Get
    End Property

    ''' <summary>
    ''' The setter replaces only the stored value; the device and deviceSetting are not reset by it.
    ''' </summary>
    Public Property PresentParameters() As PresentParameters
        Get
            Return m_PresentParameters
        End Get
        Set(ByVal value As PresentParameters)
            m_PresentParameters = value
        End Set
    End Property

    ''' <summary>True between BeginScene and EndScene of oneFrameRender.</summary>
    Public ReadOnly Property BeginSceneVar() As Boolean
        Get
            Return m_BeginSceneVar
        End Get
    End Property

    Public Property CheckTimeWhileRendering() As Boolean
        Get
            Return m_CheckTimeWhileRendering
        End Get
        Set(ByVal value As Boolean)
            m_CheckTimeWhileRendering = value
        End Set
    End Property
#End Region

#Region "Frame"
    ''' <summary>
    ''' Draws one frame: clear, lights, the models (only the current scene frame when several are
    ''' kept), selection, temporary and handle items, point symbols, texts and legend, blinkers and
    ''' the zoom window box, then presents it.
    ''' </summary>
    Public Sub oneFrameRender()
        ' A frame is skipped when there is no device, the view is disabled, the model is being
        ' rebuilt, the device is lost, or a scene is already open.
        If m_D3DDev Is Nothing OrElse Not Enabled OrElse m_Refreshing OrElse deviceLost OrElse m_BeginSceneVar Then Exit Sub
        ' Both operands of And are evaluated. When edge detection is on and pixel shaders are
        ' supported, the post-effect path draws and presents the whole frame instead.
        If DXEdgeDetection And PixelShaderSupported Then
            OneFrameRenderPostEffect()
            Exit Sub
        End If
        ' The flag is raised before the Try, so the Finally clears it even when a draw call
        ' throws.
        m_BeginSceneVar = True
        Try
            ' Clears to the picture box's back colour, sets depth to 1.0 (farthest) and sets
            ' stencil to 0.
            m_D3DDev.Clear(ClearFlags.Target Or ClearFlags.ZBuffer, rTarget2.BackColor.ToArgb, 1.0F, 0)
            m_D3DDev.BeginScene()
            DoLighting()
            ' Transparency and line anti-aliasing are set again each frame from the options given
            ' to the constructor.
            m_D3DDev.RenderState.AlphaBlendEnable = m_UseTransparency
            m_D3DDev.RenderState.AntiAliasedLineEnable = m_UseAntiAliasing
            ' Models come first, then overlays; later draws lie on top of earlier ones.
            Render()
            DrawSelection()
            DrawTempItems()
            DrawPoint2Dtriangles()
            DrawLegendBoxes()
            ' All text is drawn inside one sprite batch, between StartSprite and EndSprite.
            StartSprite()
            DrawGraphicsObjectsText()
            DrawTempTexts()
            DrawHandleTexts()
            DrawSnapTexts()
            DrawLegendTexts()
            EndSprite()
            DrawBlinkerLines()
            ' The zoom window is drawn as four screen lines joining the corners (WinX1, WinY1) and
            ' (WinX2, WinY2).
            If DrawWin Then
                DrawScreenLine(WinX1, WinY1, WinX2, WinY1, WinClr)
                DrawScreenLine(WinX2, WinY1, WinX2, WinY2, WinClr)
                DrawScreenLine(WinX2, WinY2, WinX1, WinY2, WinClr)
                DrawScreenLine(WinX1, WinY2, WinX1, WinY1, WinClr)
            End If
            m_D3DDev.EndScene()
        Finally
            m_BeginSceneVar = False
        End Try
        ' Present runs only when the frame completed; an exception leaves the sub from the Finally
        ' block before this line.
        PresentDevice()
    End Sub

    ''' <summary>Draws the lines, meshes and triangles of the models of the current scene frame.</summary>
    Private Sub Render()
        ' Without scene frames, every model from index 0 to Count - 1 is drawn.
        Dim first As Integer = 0
        Dim last As Integer = m_GraphicsObjects.Models.Count - 1
        If IsMultiFrame Then
            ' A frame number above TotalSceneFrames draws no models at all.
            If CurrentSceneNumber > TotalSceneFrames Then Exit Sub
            first = sceneFrames(CurrentSceneNumber).StartModelNumber
            ' Only the last frame uses Count - 1 as its end. Models added after the latest
            ' SetOneFrame therefore show in that frame: with frames 0 to 2 and Total = 2, frame 2
            ' runs from its start to the newest model.
            If CurrentSceneNumber < TotalSceneFrames Then last = sceneFrames(CurrentSceneNumber).EndModelNumber
        End If
        For i As Integer = first To last
            ' Each model is drawn with the identity as its parent transform.
            OneFrameOneGraphicsObjectRenderMouseHover(m_GraphicsObjects.Models(i), Matrix.Identity)
        Next
    End Sub

    Public Sub PresentDevice()
        ' Guards against a missing or lost device, the same way oneFrameRender does.
        If m_D3DDev Is Nothing OrElse deviceLost Then Exit Sub
        m_D3DDev.Present()
    End Sub

    ''' <summary>
    ''' Closes the scene frame being drawn and opens the next one, so that the models added from now
    ''' on form their own animation frame. Frame 0 holds what was drawn before the first call.
    ''' </summary>
    Public Sub SetOneFrame()
        ' The first call switches to scene frames and opens frame 0 at model 0, so everything
        ' drawn so far becomes frame 0.
        If Not IsMultiFrame Then
            IsMultiFrame = True
            TotalSceneFrames = 0
            ReDim sceneFrames(0)
            sceneFrames(0).StartModelNumber = 0
        End If
        ' The frame closed here is always the last one (TotalSceneFrames), not CurrentSceneNumber.
        ' With 5 models it ends at index 4.
        sceneFrames(TotalSceneFrames).EndModelNumber = m_GraphicsObjects.Models.Count - 1
        TotalSceneFrames += 1
        ReDim Preserve sceneFrames(TotalSceneFrames)
        ' The new frame starts at Count and ends at Count - 1, so it is empty until models are
        ' added. With 5 models it is 5..4; Render still reaches the new models because the last
        ' frame ends at Count - 1.
        sceneFrames(TotalSceneFrames).StartModelNumber = m_GraphicsObjects.Models.Count
        sceneFrames(TotalSceneFrames).EndModelNumber = m_GraphicsObjects.Models.Count - 1
        ' The newly opened frame becomes the one Render draws.
        CurrentSceneNumber = TotalSceneFrames
    End Sub

    Public Sub SetFrameForScene(ByVal FrameNumber As Integer)
        ' No range check; a number above TotalSceneFrames makes Render draw no models.
        CurrentSceneNumber = FrameNumber
    End Sub

    ''' <summary>Drops all models and scene frames (a new object model is about to be built).</summary>
    Public Sub ClearGraphicsObjects()
        ' Each model is disposed before the list is cleared. The frame counters go back to a
        ' single frame, and the next SetOneFrame rebuilds sceneFrames.
        For Each m As GraphicsModel In m_GraphicsObjects.Models
            m.Dispose()
        Next
        m_GraphicsObjects.Models.Clear()
        IsMultiFrame = False
        TotalSceneFrames = 0
        CurrentSceneNumber = 0
    End Sub

    Private Sub DrawScreenLine(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal clr As Integer)
        ' Pre-transformed vertices: X and Y are pixels, Z 0 is the nearest depth, and Rhw 1 leaves
        ' the coordinates untouched by the transform pipeline.
        Dim v(1) As CustomVertex.TransformedColored
        Dim c As Integer = ConvertIntegerToColor(clr).ToArgb
        v(0).X = x1 : v(0).Y = y1 : v(0).Z = 0 : v(0).Rhw = 1 : v(0).Color = c
        v(1).X = x2 : v(1).Y = y2 : v(1).Z = 0 : v(1).Rhw = 1 : v(1).Color = c
        ' Lighting is off for this draw and switched back on afterwards, so callers always find it
        ' True.
        m_D3DDev.RenderState.Lighting = False
        m_D3DDev.VertexFormat = CustomVertex.TransformedColored.Format
        m_D3DDev.DrawUserPrimitives(PrimitiveType.LineList, 1, v)
        m_D3DDev.RenderState.Lighting = True
    End Sub

    ''' <summary>Temporary and handle lines, temporary triangles (model and screen) and handle areas.</summary>
    Private Sub DrawTempItems()
        Dim i As Integer
        Dim x1, y1, z1, x2, y2, z2 As Double
        ' Columns start at 1. Row 8 equal to -1 marks a line already in screen pixels (rows 1, 2,
        ' 4, 5). Otherwise rows 1 to 6 are model coordinates projected with TransformRealToScreen.
        ' Row 7 is the colour.
        For i = 1 To DXNumberTempLines
            If DXTempLines(8, i) = -1 Then
                DrawScreenLine(DXTempLines(1, i), DXTempLines(2, i), DXTempLines(4, i), DXTempLines(5, i), CInt(DXTempLines(7, i)))
            Else
                TransformRealToScreen(DXTempLines(1, i), DXTempLines(2, i), DXTempLines(3, i), x1, y1, z1)
                TransformRealToScreen(DXTempLines(4, i), DXTempLines(5, i), DXTempLines(6, i), x2, y2, z2)
                DrawScreenLine(x1, y1, x2, y2, CInt(DXTempLines(7, i)))
            End If
        Next
        ' Handle lines use the same row layout and the same screen-or-model test as the temporary
        ' lines.
        For i = 1 To DXNumberHandleLines
            If DXHandleLines(8, i) = -1 Then
                DrawScreenLine(DXHandleLines(1, i), DXHandleLines(2, i), DXHandleLines(4, i), DXHandleLines(5, i), CInt(DXHandleLines(7, i)))
            Else
                TransformRealToScreen(DXHandleLines(1, i), DXHandleLines(2, i), DXHandleLines(3, i), x1, y1, z1)
                TransformRealToScreen(DXHandleLines(4, i), DXHandleLines(5, i), DXHandleLines(6, i), x2, y2, z2)
                DrawScreenLine(x1, y1, x2, y2, CInt(DXHandleLines(7, i)))
            End If
        Next
        If DXNumberTempTriangles > 0 Then
            ' Three vertices per triangle, with rows 1-9 holding positions, 10-18 normals and
            ' 19-21 per-vertex colours. For k = 1 this is position rows 4-6, normal rows 13-15 and
            ' colour row 20.
            Dim tv(3 * DXNumberTempTriangles - 1) As CustomVertex.PositionNormalColored
            For i = 1 To DXNumberTempTriangles
                For k As Integer = 0 To 2
                    tv(3 * (i - 1) + k) = New CustomVertex.PositionNormalColored(CSng(DXTempTriangles(1 + 3 * k, i)), CSng(DXTempTriangles(2 + 3 * k, i)), CSng(DXTempTriangles(3 + 3 * k, i)), _
                        CSng(DXTempTriangles(10 + 3 * k, i)), CSng(DXTempTriangles(11 + 3 * k, i)), CSng(DXTempTriangles(12 + 3 * k, i)), ConvertIntegerToColor(CInt(DXTempTriangles(19 + k, i))).ToArgb)
                Next
            Next
            ' The world transform is reset because these triangles are given in model coordinates;
            ' lighting stays on and uses their normals.
            m_D3DDev.Transform.World = Matrix.Identity
            m_D3DDev.VertexFormat = CustomVertex.PositionNormalColored.Format
            m_D3DDev.DrawUserPrimitives(PrimitiveType.TriangleList, DXNumberTempTriangles, tv)
        End If
        ' Screen triangles and handle areas are gathered into one list and drawn with a single
        ' call below.
        Dim sv As New List(Of CustomVertex.TransformedColored)
        For i = 1 To DXNumberTempTrianglesScreen
            With DXTempTrianglesScreen(i)
                AddScreenVertex(sv, .x1, .y1, .z1, .isScreen, .clr)
                AddScreenVertex(sv, .x2, .y2, .z2, .isScreen, .clr)
                AddScreenVertex(sv, .x3, .y3, .z3, .isScreen, .clr)
            End With
        Next
        For i = 1 To DXNumberHandleAreas
            With DXHandleAreas(i)
                ' Each area is split as a fan from point 1 into NumberPoints - 2 triangles. Four
                ' points give (1,2,3) and (1,3,4), while fewer than three points add nothing.
                For k As Integer = 2 To .NumberPoints - 1
                    AddScreenVertex(sv, .X(1), .Y(1), .Z(1), .IsScreen, .Color, .Alpha)
                    AddScreenVertex(sv, .X(k), .Y(k), .Z(k), .IsScreen, .Color, .Alpha)
                    AddScreenVertex(sv, .X(k + 1), .Y(k + 1), .Z(k + 1), .IsScreen, .Color, .Alpha)
                Next
            End With
        Next
        ' An empty list is not drawn; otherwise every three vertices form one triangle.
        If sv.Count > 0 Then
            m_D3DDev.RenderState.Lighting = False
            m_D3DDev.VertexFormat = CustomVertex.TransformedColored.Format
            m_D3DDev.DrawUserPrimitives(PrimitiveType.TriangleList, sv.Count \ 3, sv.ToArray)
            m_D3DDev.RenderState.Lighting = True
        End If
    End Sub

    ''' <summary>
    ''' With alpha 255 the colour is opaque by default. Screen points keep x, y and z as given;
    ''' model points are projected first.
    ''' </summary>
    Private Sub AddScreenVertex(ByVal sv As List(Of CustomVertex.TransformedColored), ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal isScreen As Boolean, ByVal clr As Integer, Optional ByVal alpha As Integer = 255)
        Dim v As New CustomVertex.TransformedColored
        Dim sx As Double = x, sy As Double = y, sz As Double = z
        If Not isScreen Then TransformRealToScreen(x, y, z, sx, sy, sz)
        v.X = sx : v.Y = sy : v.Z = sz : v.Rhw = 1
        v.Color = ConvertIntegerToColor(clr, alpha).ToArgb
        sv.Add(v)
    End Sub

    Private Sub DrawLegendBoxes()
        If DXLegend.NumberBoxes = 0 Then Exit Sub
        Dim sv As New List(Of CustomVertex.TransformedColored)
        For i As Integer = 1 To DXLegend.NumberBoxes
            With DXLegend.Boxes(i)
                ' Each box becomes two triangles, (1,2,3) and (1,3,4), over its four corners at
                ' depth 0, with TFactor as the alpha.
                For Each k As Integer In New Integer() {1, 2, 3, 1, 3, 4}
                    AddScreenVertex(sv, .X(k), .Y(k), 0, True, .Color, .TFactor)
                Next
            End With
        Next
        m_D3DDev.RenderState.Lighting = False
        m_D3DDev.VertexFormat = CustomVertex.TransformedColored.Format
        m_D3DDev.DrawUserPrimitives(PrimitiveType.TriangleList, sv.Count \ 3, sv.ToArray)
        m_D3DDev.RenderState.Lighting = True
    End Sub
#End Region

#Region "Camera"
    ''' <summary>
    ''' Camera for the full view: the focus goes to the centre of the structure and the eye keeps
    ''' its present direction from the focus at initialDistance (or the present camera distance when
    ''' that is not positive). A plan or elevation view looks down the global Z axis.
    ''' </summary>
    Private Function CalCulateEyeAndFocusPositionsForFullZoom(ByRef ViewMatrix As Matrix, ByRef Eye As Vector3, ByRef Focus As Vector3, ByRef initialDistance As Double) As Boolean
        ' The distance falls back from the argument to the present camera distance, then to the
        ' stored initial distance, taking the first positive value.
        Dim dist As Double = initialDistance
        If dist <= 0 Then dist = m_CameraDistance
        If dist <= 0 Then dist = m_InitialDistance
        ' The focus is the centre of the structure's bounding box; x from 0 to 10 gives 5.
        Focus = New Vector3(CSng((m_StructureSize.xMax + m_StructureSize.xMin) / 2), CSng((m_StructureSize.yMax + m_StructureSize.yMin) / 2), CSng((m_StructureSize.zMax + m_StructureSize.zMin) / 2))
        ' The direction runs from the current focus to the current eye, so the full view keeps the
        ' present viewing direction.
        Dim dir As New Vector3(m_Eye.X - m_Focus.X, m_Eye.Y - m_Focus.Y, m_Eye.Z - m_Focus.Z)
        ' Or evaluates every test. The PlateModel and ShellModel views, or an eye lying on the
        ' focus, look along +Z.
        If m_OrthoView = View.PlateModel Or m_OrthoView = View.ShellModel Or dir.Length = 0 Then
            dir = New Vector3(0, 0, 1)
        End If
        dir.Normalize()
        ' Eye = focus + unit direction × distance: focus (5, 5, 0), direction (0, 0, 1) and
        ' distance 20 give (5, 5, 20).
        Eye = New Vector3(CSng(Focus.X + dir.X * dist), CSng(Focus.Y + dir.Y * dist), CSng(Focus.Z + dir.Z * dist))
        ' The result is always True, and the initialDistance argument is not changed.
        m_CameraDistance = dist
        ViewMatrix = LookAt(Eye, Focus)
        Return True
    End Function

    ''' <summary>True when the direction (dx, dy) lies within 1 degree of a global axis.</summary>
    Private Function PerformOrthoCheckWhileDrafting(ByVal dx As Double, ByVal dy As Double) As Boolean
        ' A zero-length direction is never treated as orthogonal.
        Dim L As Double = Sqrt(dx ^ 2 + dy ^ 2)
        If L = 0 Then Return False
        ' Comparing each component with L·sin(1°) tests the angle to the other axis. For dx = 100
        ' and dy = 1, L ≈ 100.005 and tol ≈ 1.745, so |dy| = 1 passes.
        Dim tol As Double = L * Sin(PI / 180)
        Return Abs(dx) <= tol Or Abs(dy) <= tol
    End Function
#End Region

#Region "Selection, blinkers and snap"
    Public Function DXInitializeBlinkerLines() As Boolean
        DXNumberBlinkerLines = 0
        DXNumberBlinkerPoints = 0
        ' Column 0 is never filled; entries start at column 1. Lines use rows 1-10 and points rows
        ' 1-6.
        ReDim DXBlinkerLines(10, 0)
        ReDim DXBlinkerPoints(6, 0)
        Return True
    End Function

    ''' <summary>A blinker line in screen pixels: colour, width, style (1 dashed) and transparency.</summary>
    Public Function DXAddOneBlinkerLine(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal clr As Integer, ByVal Width As Single, ByVal style As Integer, ByVal Tfactor As Integer) As Boolean
        ' Each call grows the array by one column with ReDim Preserve. Rows 1-6 hold the
        ' coordinates as given, row 7 the colour, row 8 the width, row 9 the style and row 10 the
        ' alpha.
        DXNumberBlinkerLines += 1
        ReDim Preserve DXBlinkerLines(10, DXNumberBlinkerLines)
        DXBlinkerLines(1, DXNumberBlinkerLines) = x1
        DXBlinkerLines(2, DXNumberBlinkerLines) = y1
        DXBlinkerLines(3, DXNumberBlinkerLines) = z1
        DXBlinkerLines(4, DXNumberBlinkerLines) = x2
        DXBlinkerLines(5, DXNumberBlinkerLines) = y2
        DXBlinkerLines(6, DXNumberBlinkerLines) = z2
        DXBlinkerLines(7, DXNumberBlinkerLines) = clr
        DXBlinkerLines(8, DXNumberBlinkerLines) = Width
        DXBlinkerLines(9, DXNumberBlinkerLines) = style
        DXBlinkerLines(10, DXNumberBlinkerLines) = Tfactor
        Return True
    End Function

    Public Function DXInitializeSelectionLines() As Boolean
        ' Selection lines share the blinker arrays, so starting a selection also clears every
        ' blinker line and point.
        Return DXInitializeBlinkerLines()
    End Function

    ''' <summary>
    ''' A selection line in model coordinates, kept as a blinker line in screen pixels: solid when
    ''' Line is True, dashed otherwise.
    ''' </summary>
    Public Function DXAddOneSelectionLine(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal inColor As Integer, ByVal inColor2 As Integer, Optional ByVal Line As Boolean = False) As Boolean
        Dim sz As Double
        DXNumberBlinkerLines += 1
        ReDim Preserve DXBlinkerLines(10, DXNumberBlinkerLines)
        ' Only screen x and y are kept, and sz is discarded. Rows 3 and 6 stay 0 from the ReDim,
        ' and the pixels belong to the view current at this call.
        TransformRealToScreen(x1, y1, z1, DXBlinkerLines(1, DXNumberBlinkerLines), DXBlinkerLines(2, DXNumberBlinkerLines), sz)
        TransformRealToScreen(x2, y2, z2, DXBlinkerLines(4, DXNumberBlinkerLines), DXBlinkerLines(5, DXNumberBlinkerLines), sz)
        DXBlinkerLines(7, DXNumberBlinkerLines) = inColor
        DXBlinkerLines(8, DXNumberBlinkerLines) = 2
        ' Style 0 gives a solid line and 1 a dashed one; the width is 2 pixels and the alpha 255.
        ' inColor2 is not stored.
        DXBlinkerLines(9, DXNumberBlinkerLines) = If(Line, 0, 1)
        DXBlinkerLines(10, DXNumberBlinkerLines) = 255
        Return True
    End Function

    Public Function DXAddOneSelectionPoint(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal inColor As Integer) As Boolean
        Dim sz As Double
        DXNumberBlinkerPoints += 1
        ReDim Preserve DXBlinkerPoints(6, DXNumberBlinkerPoints)
        ' Row 3 stays 0. Row 4 holds the colour and row 5 the size of 2, while row 6 is left
        ' untouched.
        TransformRealToScreen(x1, y1, z1, DXBlinkerPoints(1, DXNumberBlinkerPoints), DXBlinkerPoints(2, DXNumberBlinkerPoints), sz)
        DXBlinkerPoints(4, DXNumberBlinkerPoints) = inColor
        DXBlinkerPoints(5, DXNumberBlinkerPoints) = 2
        Return True
    End Function

    ''' <summary>
    ''' Shows the snap square (corners b, c, d, p around a) and its text as snap temp items, then
    ''' draws the frame.
    ''' </summary>
    Public Sub ShowSnap(ByVal xb As Double, ByVal yb As Double, ByVal xc As Double, ByVal yc As Double, ByVal xd As Double, ByVal yd As Double, _
                        ByVal xp As Double, ByVal yp As Double, ByVal xa As Double, ByVal ya As Double, ByVal inColor As Integer, ByVal inColorText As Integer, ByVal inText As String)
        ' The four corners are joined in order b, c, d, p and back to b.
        DXAddOneTempLine(xb, yb, 0, xc, yc, 0, inColor, True, True)
        DXAddOneTempLine(xc, yc, 0, xd, yd, 0, inColor, True, True)
        DXAddOneTempLine(xd, yd, 0, xp, yp, 0, inColor, True, True)
        DXAddOneTempLine(xp, yp, 0, xb, yb, 0, inColor, True, True)
        ' The text sits 8 pixels right of point a and, with screen y growing downward, 8 pixels
        ' above it.
        If inText <> "" Then DXAddOneTempText(inText, xa + 8, ya - 8, 0, xa + 8, ya - 8, 0, inColorText, True, "L", True)
        ' The frame is drawn at once; inside an open scene this call returns without drawing.
        oneFrameRender()
    End Sub

    ''' <summary>
    ''' Writes a dashed screen line from 1 to 2 into vg after entry tot (one dash per 15 pixels,
    ''' or one solid segment per piece when Solid), and advances tot by the vertices written.
    ''' </summary>
    Private Sub DottedLine(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal clr As Integer, _
                           ByVal vg() As CustomVertex.TransformedColored, ByRef tot As Integer, ByVal Solid As Boolean, ByVal clr2 As Integer)
        ' The line is cut into pieces of about 15 pixels, using CInt, which rounds half to even. A
        ' 45-pixel line gives 3 + 1 = 4 pieces, and a dash covers the first half of each piece.
        Dim n As Integer = CInt(Sqrt((x2 - x1) ^ 2 + (y2 - y1) ^ 2) / 15) + 1
        For k As Integer = 0 To n - 1
            Dim t1 As Double = k / n
            Dim t2 As Double = If(Solid, (k + 1) / n, (k + 0.5) / n)
            ' Each piece needs two free slots after tot; once vg is full, the remaining pieces are
            ' dropped.
            If tot + 2 > UBound(vg) Then Exit Sub
            tot += 1
            ' The arrays passed are references, so the caller sees these writes. Every dash goes
            ' from z1 with colour clr to z2 with colour clr2.
            vg(tot).X = x1 + (x2 - x1) * t1 : vg(tot).Y = y1 + (y2 - y1) * t1 : vg(tot).Z = z1 : vg(tot).Rhw = 1 : vg(tot).Color = clr
            tot += 1
            vg(tot).X = x1 + (x2 - x1) * t2 : vg(tot).Y = y1 + (y2 - y1) * t2 : vg(tot).Z = z2 : vg(tot).Rhw = 1 : vg(tot).Color = clr2
        Next
    End Sub

    ''' <summary>Screen symbols of the model points and the layout of the model texts.</summary>
    Private Sub PrepareTextPointList()
        ' The screen triangles are counted from zero again so the point symbols are rebuilt, not
        ' appended to.
        DXNumberTempTrianglesScreen = 0
        For Each m As GraphicsModel In m_GraphicsObjects.Models
            PrepareOnePointList(m)
            PrepareOneTextList(m)
        Next
    End Sub
#End Region

#Region "Resources"
    Private Sub loadGeometry()
        ' A flat 2 by 2 box of zero depth, created only once per device.
        If quad Is Nothing Then quad = Mesh.Box(m_D3DDev, 2.0F, 2.0F, 0.0F)
    End Sub

    Private Sub LoadGeometrySamplesForTesting()
        ' A test model holding a gold box and a silver sphere, added after the existing models.
        Dim gm As New GraphicsModel("Samples", m_D3DDev)
        gm.Meshes.AddBox(1.0F, 1.0F, 1.0F, Color.Gold.ToArgb)
        gm.Meshes.AddSphere(0.5F, 16, 16, Color.Silver.ToArgb, 2.0F, 0.0F, 0.0F)
        m_GraphicsObjects.Models.Add(gm)
    End Sub

    ''' <summary>Effect of the edge post-processing (passes 0 to 2), read from shader.fx.</summary>
    Private Sub CreateEffect()
        Dim effectCompileErrors As String = ""
        ' The effect is compiled from shader.fx in the application folder, and compile messages go
        ' into effectCompileErrors.
        myEffect = Effect.FromFile(m_D3DDev, Application.StartupPath + "\shader.fx", Nothing, Nothing, "", ShaderFlags.None, Nothing, effectCompileErrors)
        myEffect.Technique = myEffect.GetTechnique(0)
        ' The handles are looked up once by parameter name, so later per-frame calls can set
        ' values without searching.
        h_transformH = myEffect.GetParameter(Nothing, "transform")
        h_worldH = myEffect.GetParameter(Nothing, "world")
        h_cameraH = myEffect.GetParameter(Nothing, "camera")
        h_distanceH = myEffect.GetParameter(Nothing, "distance")
        h_texture1H = myEffect.GetParameter(Nothing, "texture1")
        h_texture2H = myEffect.GetParameter(Nothing, "texture2")
    End Sub

    ''' <summary>Fills the shadow square: the whole target, half-transparent black.</summary>
    Private Sub ShadowCreated(ByVal sender As Object, ByVal e As EventArgs)
        Dim vb As VertexBuffer = CType(sender, VertexBuffer)
        ' Locking from 0 with size 0 maps the whole buffer.
        Dim v() As ShadowVertex = CType(vb.Lock(0, 0), ShadowVertex())
        Dim w As Single = rTarget2.Width, h As Single = rTarget2.Height
        ' Alpha 127 of 255 gives about half transparency.
        Dim c As Integer = Color.FromArgb(127, 0, 0, 0).ToArgb
        ' The corners are listed bottom-left, top-left, bottom-right, top-right, the zig-zag order
        ' of a two-triangle strip over the target.
        v(0).X = 0 : v(0).Y = h
        v(1).X = 0 : v(1).Y = 0
        v(2).X = w : v(2).Y = h
        v(3).X = w : v(3).Y = 0
        For i As Integer = 0 To 3
            v(i).Z = 0 : v(i).Rhw = 1 : v(i).Color = c
        Next
        vb.Unlock()
    End Sub

    ''' <summary>Releases the models, fonts, sprite and textures.</summary>
    Public Sub DisposeAll()
        ' Models go through ClearGraphicsObjects, which also resets the scene frames. The device
        ' itself is left to Dispose.
        If Not m_GraphicsObjects Is Nothing Then ClearGraphicsObjects()
        For Each f As Direct3D.Font In New Direct3D.Font() {fntOut, PointFont, sfntOut}
            If Not f Is Nothing Then f.Dispose()
        Next
        If Not TSprite Is Nothing Then TSprite.Dispose()
        ' Only the sprite reference is cleared; the fonts and textures keep their references after
        ' disposal.
        TSprite = Nothing
        For Each t As Texture In New Texture() {texCube1, texCube2, texRebar, texConcrete, texSteel, texUserRebar}
            If Not t Is Nothing Then t.Dispose()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disabling first makes any later oneFrameRender return before touching the device, and
        ' setting the device to Nothing does the same for PresentDevice.
        Enabled = False
        If Not m_D3DDev Is Nothing Then m_D3DDev.Dispose()
        m_D3DDev = Nothing
    End Sub
#End Region

End Class
