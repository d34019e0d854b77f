' Stands in for Managed DirectX (Microsoft.DirectX.Direct3D): a plain device. It keeps and returns what
' is set on it, raises its events and records each draw call in DrawCalls; nothing is rasterised.

Namespace Microsoft.DirectX.Direct3D

    ''' <summary>One draw call as the device received it: the vertices it would have drawn.</summary>
    Public Class DrawCall
        Public PrimitiveType As PrimitiveType
        Public PrimitiveCount As Integer
        Public Vertices As Array
        Public Texture As BaseTexture
        Public World As Matrix
        Public VertexFormat As VertexFormats
        ''' <summary>Set for Line.Draw, which gives one colour for the whole line.</summary>
        Public Color As Color
    End Class

    Public Class PresentParameters
        Public Windowed As Boolean
        Public SwapEffect As SwapEffect
        Public BackBufferCount As Integer
        Public BackBufferFormat As Format
        Public BackBufferWidth As Integer
        Public BackBufferHeight As Integer
        Public EnableAutoDepthStencil As Boolean
        Public AutoDepthStencilFormat As DepthFormat
        Public PresentationInterval As PresentInterval
        Public MultiSample As MultiSampleType
        Public DeviceWindow As Control
        Public DeviceWindowHandle As IntPtr

        Public Function Clone() As PresentParameters
            Return CType(MemberwiseClone(), PresentParameters)
        End Function
    End Class

    Public Structure Viewport
        Public X As Integer
        Public Y As Integer
        Public Width As Integer
        Public Height As Integer
        Public MinZ As Single
        Public MaxZ As Single
    End Structure

    Public Structure Material
        Public Ambient As Color
        Public Diffuse As Color
        Public Specular As Color
        Public Emissive As Color
        Public SpecularSharpness As Single
    End Structure

    Public Class Light
        Public Property Type As LightType
        Public Property Enabled As Boolean
        Public Property Ambient As Color
        Public Property Diffuse As Color
        Public Property Specular As Color
        Public Property Direction As Vector3
        Public Property Position As Vector3
        Public Property Range As Single
        Public Property Attenuation0 As Single
        Public Property Falloff As Single
        Public Property InnerConeAngle As Single
        Public Property OuterConeAngle As Single

        Public Sub Update()
        End Sub
    End Class

    Public Class Lights
        Private ReadOnly m_Lights As New Dictionary(Of Integer, Light)

        Default Public ReadOnly Property Item(ByVal index As Integer) As Light
            Get
                If Not m_Lights.ContainsKey(index) Then m_Lights(index) = New Light()
                Return m_Lights(index)
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return m_Lights.Count
            End Get
        End Property
    End Class

    Public Class Transforms
        Public Property World As Matrix = Matrix.Identity
        Public Property View As Matrix = Matrix.Identity
        Public Property Projection As Matrix = Matrix.Identity
    End Class

    Public Class RenderStateManager
        Public Property AlphaBlendEnable As Boolean
        Public Property AlphaBlendOperation As BlendOperation = BlendOperation.Add
        Public Property AlphaSourceBlend As Blend = Blend.One
        Public Property AlphaDestinationBlend As Blend = Blend.Zero
        Public Property AlphaTestEnable As Boolean
        Public Property Ambient As Color
        Public Property AntiAliasedLineEnable As Boolean
        Public Property BlendOperation As BlendOperation = BlendOperation.Add
        Public Property SourceBlend As Blend = Blend.One
        Public Property DestinationBlend As Blend = Blend.Zero
        Public Property CullMode As Cull = Cull.CounterClockwise
        Public Property DitherEnable As Boolean
        Public Property FillMode As FillMode = FillMode.Solid
        Public Property FogColor As Color
        Public Property FogEnable As Boolean
        Public Property FogStart As Single
        Public Property FogEnd As Single = 1
        Public Property FogTableMode As FogMode
        Public Property FogVertexMode As FogMode
        Public Property RangeFogEnable As Boolean
        Public Property Lighting As Boolean = True
        Public Property ShadeMode As ShadeMode = ShadeMode.Gouraud
        Public Property SpecularEnable As Boolean
        Public Property StencilEnable As Boolean
        Public Property StencilFail As StencilOperation = StencilOperation.Keep
        Public Property StencilFunction As Compare = Compare.Always
        Public Property StencilMask As Integer = -1
        Public Property StencilPass As StencilOperation = StencilOperation.Keep
        Public Property StencilWriteMask As Integer = -1
        Public Property StencilZBufferFail As StencilOperation = StencilOperation.Keep
        Public Property CounterClockwiseStencilFail As StencilOperation = StencilOperation.Keep
        Public Property CounterClockwiseStencilFunction As Compare = Compare.Always
        Public Property CounterClockwiseStencilPass As StencilOperation = StencilOperation.Keep
        Public Property CounterClockwiseStencilZBufferFail As StencilOperation = StencilOperation.Keep
        Public Property ReferenceStencil As Integer
        Public Property TwoSidedStencilMode As Boolean
        Public Property ZBufferEnable As Boolean = True
        Public Property ZBufferFunction As Compare = Compare.LessEqual
        Public Property ZBufferWriteEnable As Boolean = True
    End Class

    Public Class SamplerStateManager
        Public Property AddressU As TextureAddress = TextureAddress.Wrap
        Public Property AddressV As TextureAddress = TextureAddress.Wrap
        Public Property AddressW As TextureAddress = TextureAddress.Wrap
        Public Property MagFilter As TextureFilter = TextureFilter.Point
        Public Property MinFilter As TextureFilter = TextureFilter.Point
        Public Property MipFilter As TextureFilter = TextureFilter.None
    End Class

    Public Class TextureStateManager
        ''' <summary>
        ''' Here every stage starts with ColorOperation Modulate and AlphaOperation SelectArg1. In
        ''' Direct3D, only stage 0 has these defaults, and stages 1 and up start with both
        ''' operations set to Disable.
        ''' </summary>
        Public Property ColorOperation As TextureOperation = TextureOperation.Modulate
        Public Property ColorArgument1 As TextureArgument = TextureArgument.TextureColor
        Public Property ColorArgument2 As TextureArgument = TextureArgument.Current
        Public Property AlphaOperation As TextureOperation = TextureOperation.SelectArg1
        Public Property AlphaArgument1 As TextureArgument = TextureArgument.TextureColor
        Public Property AlphaArgument2 As TextureArgument = TextureArgument.Current
        ''' <summary>
        ''' This is 0 for every stage in this stub. In Direct3D, each stage's texture coordinate
        ''' index defaults to its own stage number.
        ''' </summary>
        Public Property TextureCoordinateIndex As Integer
        Public Property TextureTransform As TextureTransform = TextureTransform.Disable
    End Class

    ''' <summary>Indexed per stage (index 0, 1, ...); a stage is made on first use.</summary>
    Public Class StageCollection(Of T As New)
        Private ReadOnly m_Items As New Dictionary(Of Integer, T)

        Default Public ReadOnly Property Item(ByVal index As Integer) As T
            Get
                If Not m_Items.ContainsKey(index) Then m_Items(index) = New T()
                Return m_Items(index)
            End Get
        End Property
    End Class

    Public Class Device
        Implements IDisposable

        Private Shared s_IsUsingEventHandlers As Boolean = True
        Private m_Disposed As Boolean
        Private m_InScene As Boolean
        Private m_Viewport As Viewport
        Private m_PresentParameters As PresentParameters
        Private ReadOnly m_Streams As New Dictionary(Of Integer, VertexBuffer)
        Private ReadOnly m_Textures As New Dictionary(Of Integer, BaseTexture)
        Private ReadOnly m_RenderTargets As New Dictionary(Of Integer, Surface)

        Public Event DeviceLost As EventHandler
        Public Event DeviceReset As EventHandler
        Public Event Disposing As EventHandler

        ''' <summary>Every draw call since the last BeginScene.</summary>
        Public ReadOnly DrawCalls As New List(Of DrawCall)
        ''' <summary>Every Font.DrawText since the last BeginScene.</summary>
        Public ReadOnly DrawnTexts As New List(Of DrawnText)
        ''' <summary>Number of Present calls so far; ClearColor is the colour of the last Clear.</summary>
        Public PresentCount As Integer
        Public ClearColor As Color

        Public ReadOnly Property Transform As New Transforms
        Public ReadOnly Property RenderState As New RenderStateManager
        Public ReadOnly Property SamplerState As New StageCollection(Of SamplerStateManager)
        Public ReadOnly Property TextureState As New StageCollection(Of TextureStateManager)
        Public ReadOnly Property Lights As New Lights
        Public Property Material As Material
        Public Property VertexFormat As VertexFormats
        Public Property VertexDeclaration As VertexDeclaration
        Public Property VertexShader As VertexShader
        Public Property PixelShader As PixelShader
        Public Property Indices As IndexBuffer
        Public Property DepthStencilSurface As Surface
        Public ReadOnly Property DeviceCaps As Caps = Manager.GetDeviceCaps(0, DeviceType.Hardware)
        Public ReadOnly Property Target As Control

        Public Shared Property IsUsingEventHandlers() As Boolean
            Get
                Return s_IsUsingEventHandlers
            End Get
            Set(ByVal value As Boolean)
                s_IsUsingEventHandlers = value
            End Set
        End Property

        Public Sub New(ByVal adapter As Integer, ByVal deviceType As DeviceType, ByVal renderWindow As Control, ByVal behaviorFlags As CreateFlags, ByVal ParamArray presentationParameters As PresentParameters())
            Me.New(adapter, deviceType, If(renderWindow Is Nothing, IntPtr.Zero, renderWindow.Handle), behaviorFlags, presentationParameters)
            _Target = renderWindow
            SetDefaultViewport()
            If s_IsUsingEventHandlers AndAlso renderWindow IsNot Nothing Then AddHandler renderWindow.Resize, AddressOf RenderWindowResized
        End Sub

        ' With event handlers on, a resized window resizes the back buffer through a reset.
        Private Sub RenderWindowResized(ByVal sender As Object, ByVal e As EventArgs)
            If m_Disposed OrElse _Target.ClientSize.Width <= 0 OrElse _Target.ClientSize.Height <= 0 Then Return
            m_PresentParameters.BackBufferWidth = _Target.ClientSize.Width
            m_PresentParameters.BackBufferHeight = _Target.ClientSize.Height
            Reset(m_PresentParameters)
        End Sub

        Public Sub New(ByVal adapter As Integer, ByVal deviceType As DeviceType, ByVal renderWindowHandle As IntPtr, ByVal behaviorFlags As CreateFlags, ByVal ParamArray presentationParameters As PresentParameters())
            If presentationParameters Is Nothing OrElse presentationParameters.Length = 0 Then Throw New ArgumentNullException("presentationParameters")
            If _Target Is Nothing AndAlso renderWindowHandle <> IntPtr.Zero Then _Target = Control.FromHandle(renderWindowHandle)
            m_PresentParameters = presentationParameters(0)
            BehaviorFlags = behaviorFlags
            SetDefaultViewport()
        End Sub

        Public ReadOnly Property BehaviorFlags As CreateFlags

        ' The back buffer takes the window's client size where the parameters leave it 0.
        Private Sub SetDefaultViewport()
            If m_PresentParameters.BackBufferWidth = 0 AndAlso _Target IsNot Nothing Then m_PresentParameters.BackBufferWidth = Math.Max(1, _Target.ClientSize.Width)
            If m_PresentParameters.BackBufferHeight = 0 AndAlso _Target IsNot Nothing Then m_PresentParameters.BackBufferHeight = Math.Max(1, _Target.ClientSize.Height)
            m_Viewport = New Viewport With {.Width = m_PresentParameters.BackBufferWidth, .Height = m_PresentParameters.BackBufferHeight, .MinZ = 0, .MaxZ = 1}
        End Sub

        Public Property Viewport() As Viewport
            Get
                Return m_Viewport
            End Get
            Set(ByVal value As Viewport)
                m_Viewport = value
            End Set
        End Property

        Public ReadOnly Property PresentationParameters() As PresentParameters
            Get
                Return m_PresentParameters
            End Get
        End Property

        Public ReadOnly Property Disposed() As Boolean
            Get
                Return m_Disposed
            End Get
        End Property

        Public Sub BeginScene()
            If m_InScene Then Throw New InvalidCallException("BeginScene called twice")
            m_InScene = True
            DrawCalls.Clear()
            DrawnTexts.Clear()
        End Sub

        Public Sub EndScene()
            If Not m_InScene Then Throw New InvalidCallException("EndScene without BeginScene")
            m_InScene = False
        End Sub

        Public Sub Present()
            PresentCount += 1
        End Sub

        Public Sub Present(ByVal overrideWindow As Control)
            Present()
        End Sub

        ''' <summary>
        ''' Only the Target flag does anything here: ClearColor records the colour, and zdepth and
        ''' stencil are ignored. In Direct3D, Clear also fills the depth buffer and the stencil
        ''' buffer when their flags are set.
        ''' </summary>
        Public Sub Clear(ByVal flags As ClearFlags, ByVal color As Color, ByVal zdepth As Single, ByVal stencil As Integer)
            If (flags And ClearFlags.Target) <> 0 Then ClearColor = color
        End Sub

        Public Sub Clear(ByVal flags As ClearFlags, ByVal color As Integer, ByVal zdepth As Single, ByVal stencil As Integer)
            Clear(flags, System.Drawing.Color.FromArgb(color), zdepth, stencil)
        End Sub

        ''' <summary>Drops the device's resources and raises DeviceLost then DeviceReset, as a reset does.</summary>
        Public Sub Reset(ByVal ParamArray presentationParameters As PresentParameters())
            RaiseEvent DeviceLost(Me, EventArgs.Empty)
            If presentationParameters IsNot Nothing AndAlso presentationParameters.Length > 0 Then m_PresentParameters = presentationParameters(0)
            SetDefaultViewport()
            RaiseEvent DeviceReset(Me, EventArgs.Empty)
            For Each vb As VertexBuffer In m_DefaultPoolBuffers.ToArray()
                If Not vb.Disposed Then vb.RaiseCreated()
            Next
        End Sub

        ' Pool.Default buffers made while event handlers are on: they hear Created again after a reset.
        Private ReadOnly m_DefaultPoolBuffers As New List(Of VertexBuffer)

        Friend Sub TrackDefaultPool(ByVal vb As VertexBuffer)
            If s_IsUsingEventHandlers Then m_DefaultPoolBuffers.Add(vb)
        End Sub

        ''' <summary>
        ''' offsetInBytes is ignored. DrawPrimitives always reads this buffer from its first vertex.
        ''' In Direct3D, the stream starts at that byte offset.
        ''' </summary>
        Public Sub SetStreamSource(ByVal streamNumber As Integer, ByVal streamData As VertexBuffer, ByVal offsetInBytes As Integer)
            m_Streams(streamNumber) = streamData
        End Sub

        ''' <summary>
        ''' Both offsetInBytes and stride are ignored. Recorded vertices come from the buffer's
        ''' element array as it is, not from the given byte layout.
        ''' </summary>
        Public Sub SetStreamSource(ByVal streamNumber As Integer, ByVal streamData As VertexBuffer, ByVal offsetInBytes As Integer, ByVal stride As Integer)
            m_Streams(streamNumber) = streamData
        End Sub

        Public Function GetStreamSource(ByVal streamNumber As Integer) As VertexBuffer
            Dim vb As VertexBuffer = Nothing
            m_Streams.TryGetValue(streamNumber, vb)
            Return vb
        End Function

        Public Sub SetTexture(ByVal stage As Integer, ByVal texture As BaseTexture)
            m_Textures(stage) = texture
        End Sub

        Public Function GetTexture(ByVal stage As Integer) As BaseTexture
            Dim t As BaseTexture = Nothing
            m_Textures.TryGetValue(stage, t)
            Return t
        End Function

        Public Sub SetTextureStageState(ByVal stage As Integer, ByVal state As TextureStageStates, ByVal value As Integer)
            Dim ts As TextureStateManager = TextureState(stage)
            Select Case state
                Case TextureStageStates.ColorOperation : ts.ColorOperation = CType(value, TextureOperation)
                Case TextureStageStates.ColorArgument1 : ts.ColorArgument1 = CType(value, TextureArgument)
                Case TextureStageStates.ColorArgument2 : ts.ColorArgument2 = CType(value, TextureArgument)
                Case TextureStageStates.AlphaOperation : ts.AlphaOperation = CType(value, TextureOperation)
                Case TextureStageStates.AlphaArgument1 : ts.AlphaArgument1 = CType(value, TextureArgument)
                Case TextureStageStates.AlphaArgument2 : ts.AlphaArgument2 = CType(value, TextureArgument)
                Case TextureStageStates.TextureCoordinateIndex : ts.TextureCoordinateIndex = value
                Case TextureStageStates.TextureTransform : ts.TextureTransform = CType(value, TextureTransform)
            End Select
        End Sub

        Public Sub SetTextureStageState(ByVal stage As Integer, ByVal state As TextureStageStates, ByVal value As Boolean)
            SetTextureStageState(stage, state, If(value, 1, 0))
        End Sub

        Public Sub SetSamplerState(ByVal stage As Integer, ByVal state As SamplerStageStates, ByVal value As Integer)
            Dim ss As SamplerStateManager = SamplerState(stage)
            Select Case state
                Case SamplerStageStates.AddressU : ss.AddressU = CType(value, TextureAddress)
                Case SamplerStageStates.AddressV : ss.AddressV = CType(value, TextureAddress)
                Case SamplerStageStates.AddressW : ss.AddressW = CType(value, TextureAddress)
                Case SamplerStageStates.MagFilter : ss.MagFilter = CType(value, TextureFilter)
                Case SamplerStageStates.MinFilter : ss.MinFilter = CType(value, TextureFilter)
                Case SamplerStageStates.MipFilter : ss.MipFilter = CType(value, TextureFilter)
            End Select
        End Sub

        Public Sub SetTransform(ByVal state As TransformType, ByVal matrix As Matrix)
            Select Case state
                Case TransformType.World : Transform.World = matrix
                Case TransformType.View : Transform.View = matrix
                Case TransformType.Projection : Transform.Projection = matrix
            End Select
        End Sub

        Public Sub SetRenderTarget(ByVal renderTargetIndex As Integer, ByVal renderTarget As Surface)
            m_RenderTargets(renderTargetIndex) = renderTarget
        End Sub

        Private m_BackBuffer As Surface

        ''' <summary>A surface the size of the back buffer (nothing is drawn into it).</summary>
        Public Function GetBackBuffer(ByVal swapChain As Integer, ByVal backBuffer As Integer, ByVal backBufferType As BackBufferType) As Surface
            If m_BackBuffer Is Nothing OrElse m_BackBuffer.Width <> m_PresentParameters.BackBufferWidth OrElse m_BackBuffer.Height <> m_PresentParameters.BackBufferHeight Then
                m_BackBuffer = New Surface(Me, Math.Max(1, m_PresentParameters.BackBufferWidth), Math.Max(1, m_PresentParameters.BackBufferHeight), m_PresentParameters.BackBufferFormat, Pool.Default)
            End If
            Return m_BackBuffer
        End Function

        ''' <summary>The adapter's current display mode.</summary>
        Public ReadOnly Property DisplayMode() As DisplayMode
            Get
                Return Manager.Adapters(0).CurrentDisplayMode
            End Get
        End Property

        Public Function CreateOffscreenPlainSurface(ByVal width As Integer, ByVal height As Integer, ByVal format As Format, ByVal pool As Pool) As Surface
            Return New Surface(Me, width, height, format, pool)
        End Function

        ''' <summary>Copies the screen as the display shows it into the surface, which is sized to the display.</summary>
        Public Sub GetFrontBufferData(ByVal swapChain As Integer, ByVal destSurface As Surface)
            If destSurface Is Nothing Then Return
            Using g As Graphics = Graphics.FromImage(destSurface.Bitmap)
                Try
                    g.CopyFromScreen(Point.Empty, Point.Empty, destSurface.Bitmap.Size)
                Catch ex As Exception
                End Try
            End Using
        End Sub

        ' The number of vertices a primitive count covers.
        Friend Shared Function VertexCount(ByVal primitiveType As PrimitiveType, ByVal primitiveCount As Integer) As Integer
            Select Case primitiveType
                Case PrimitiveType.LineList : Return primitiveCount * 2
                Case PrimitiveType.LineStrip : Return primitiveCount + 1
                Case PrimitiveType.TriangleList : Return primitiveCount * 3
                Case PrimitiveType.TriangleStrip, PrimitiveType.TriangleFan : Return primitiveCount + 2
                Case Else : Return primitiveCount
            End Select
        End Function

        Private Sub Record(ByVal primitiveType As PrimitiveType, ByVal primitiveCount As Integer, ByVal vertices As Array)
            DrawCalls.Add(New DrawCall With {.PrimitiveType = primitiveType, .PrimitiveCount = primitiveCount, .Vertices = vertices, _
                                            .Texture = GetTexture(0), .World = Transform.World, .VertexFormat = VertexFormat})
        End Sub

        Private Shared Function Slice(ByVal source As Array, ByVal start As Integer, ByVal count As Integer) As Array
            If source Is Nothing Then Return Nothing
            count = Math.Max(0, Math.Min(count, source.Length - start))
            Dim a As Array = Array.CreateInstance(source.GetType().GetElementType(), count)
            If count > 0 Then Array.Copy(source, start, a, 0, count)
            Return a
        End Function

        Public Sub DrawPrimitives(ByVal primitiveType As PrimitiveType, ByVal startVertex As Integer, ByVal primitiveCount As Integer)
            Dim vb As VertexBuffer = GetStreamSource(0)
            Record(primitiveType, primitiveCount, If(vb Is Nothing, Nothing, Slice(vb.GetData(), startVertex, VertexCount(primitiveType, primitiveCount))))
        End Sub

        Public Sub DrawUserPrimitives(ByVal primitiveType As PrimitiveType, ByVal primitiveCount As Integer, ByVal vertexStreamZeroData As Object)
            Dim a As Array = TryCast(vertexStreamZeroData, Array)
            Record(primitiveType, primitiveCount, Slice(a, 0, VertexCount(primitiveType, primitiveCount)))
        End Sub

        Public Sub DrawIndexedPrimitives(ByVal primitiveType As PrimitiveType, ByVal baseVertex As Integer, ByVal minVertexIndex As Integer, ByVal numVertices As Integer, ByVal startIndex As Integer, ByVal primCount As Integer)
            Dim vb As VertexBuffer = GetStreamSource(0)
            If vb Is Nothing OrElse Indices Is Nothing Then
                Record(primitiveType, primCount, Nothing)
                Return
            End If
            Dim data As Array = vb.GetData(), idx As Array = Indices.GetData()
            Dim n As Integer = Math.Min(VertexCount(primitiveType, primCount), idx.Length - startIndex)
            Dim a As Array = Array.CreateInstance(data.GetType().GetElementType(), Math.Max(0, n))
            For i As Integer = 0 To n - 1
                a.SetValue(data.GetValue(baseVertex + CInt(idx.GetValue(startIndex + i))), i)
            Next
            Record(primitiveType, primCount, a)
        End Sub

        ''' <summary>
        ''' attributeId is ignored, so every face of the mesh is recorded as one triangle list. In
        ''' Direct3D, drawing a subset draws only the faces that carry that attribute id.
        ''' </summary>
        Friend Sub RecordMesh(ByVal mesh As BaseMesh, ByVal attributeId As Integer)
            Record(PrimitiveType.TriangleList, mesh.NumberFaces, mesh.TriangleVertices())
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If m_Disposed Then Return
            RaiseEvent Disposing(Me, EventArgs.Empty)
            m_Disposed = True
        End Sub
    End Class

    Public Class InvalidCallException
        Inherits GraphicsException

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class GraphicsException
        Inherits ApplicationException

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

End Namespace
