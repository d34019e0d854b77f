' Stands in for Managed DirectX (Microsoft.DirectX.Direct3D): the enumerations, with Direct3D's values.

Namespace Microsoft.DirectX.Direct3D

    Public Enum DeviceType
        [Hardware] = 1
        [Reference] = 2
        [Software] = 3
        [NullReference] = 4
    End Enum

    ''' <summary>
    ''' Only eight surface formats are named in this stub, while the Direct3D enumeration also has
    ''' compressed, floating-point and many other formats.
    ''' </summary>
    Public Enum Format
        [Unknown] = 0
        [R8G8B8] = 20
        [A8R8G8B8] = 21
        [X8R8G8B8] = 22
        [R5G6B5] = 23
        [X1R5G5B5] = 24
        [A1R5G5B5] = 25
        [A8B8G8R8] = 32
        [X8B8G8R8] = 33
    End Enum

    Public Enum DepthFormat
        [Unknown] = 0
        [D16Lockable] = 70
        [D32] = 71
        [D15S1] = 73
        [D24S8] = 75
        [D24X8] = 77
        [D24X4S4] = 79
        [D16] = 80
        [D32SingleLockable] = 82
        [D24SingleS8] = 83
    End Enum

    ''' <summary>
    ''' Direct3D also has three and five to sixteen samples; this stub names only none,
    ''' non-maskable, two and four.
    ''' </summary>
    Public Enum MultiSampleType
        [None] = 0
        [NonMaskable] = 1
        [TwoSamples] = 2
        [FourSamples] = 4
    End Enum

    Public Enum Pool
        [Default] = 0
        [Managed] = 1
        [SystemMemory] = 2
        [Scratch] = 3
    End Enum

    <Flags()> _
    Public Enum Usage
        [None] = 0
        [RenderTarget] = 1
        [DepthStencil] = 2
        [WriteOnly] = 8
        [SoftwareProcessing] = 16
        [Points] = 64
        [Dynamic] = 512
        [AutoGenerateMipMap] = 1024
    End Enum

    <Flags()> _
    Public Enum CreateFlags
        [FpuPreserve] = 2
        [MultiThreaded] = 4
        [PureDevice] = 16
        [SoftwareVertexProcessing] = 32
        [HardwareVertexProcessing] = 64
        [MixedVertexProcessing] = 128
    End Enum

    <Flags()> _
    Public Enum ClearFlags
        [Target] = 1
        [ZBuffer] = 2
        [Stencil] = 4
    End Enum

    Public Enum Blend
        [Zero] = 1
        [One] = 2
        [SourceColor] = 3
        [InvSourceColor] = 4
        [SourceAlpha] = 5
        [InvSourceAlpha] = 6
        [DestinationAlpha] = 7
        [InvDestinationAlpha] = 8
        [DestinationColor] = 9
        [InvDestinationColor] = 10
    End Enum

    Public Enum BlendOperation
        [Add] = 1
        [Subtract] = 2
        [RevSubtract] = 3
        [Min] = 4
        [Max] = 5
    End Enum

    Public Enum Compare
        [Never] = 1
        [Less] = 2
        [Equal] = 3
        [LessEqual] = 4
        [Greater] = 5
        [NotEqual] = 6
        [GreaterEqual] = 7
        [Always] = 8
    End Enum

    Public Enum Cull
        [None] = 1
        [Clockwise] = 2
        [CounterClockwise] = 3
    End Enum

    Public Enum FillMode
        [Point] = 1
        [WireFrame] = 2
        [Solid] = 3
    End Enum

    Public Enum ShadeMode
        [Flat] = 1
        [Gouraud] = 2
        [Phong] = 3
    End Enum

    Public Enum FogMode
        [None] = 0
        [Exp] = 1
        [Exp2] = 2
        [Linear] = 3
    End Enum

    Public Enum StencilOperation
        [Keep] = 1
        [Zero] = 2
        [Replace] = 3
        [IncrementSaturation] = 4
        [DecrementSaturation] = 5
        [Invert] = 6
        [Increment] = 7
        [Decrement] = 8
    End Enum

    Public Enum PrimitiveType
        [PointList] = 1
        [LineList] = 2
        [LineStrip] = 3
        [TriangleList] = 4
        [TriangleStrip] = 5
        [TriangleFan] = 6
    End Enum

    Public Enum TextureFilter
        [None] = 0
        [Point] = 1
        [Linear] = 2
        [Anisotropic] = 3
    End Enum

    Public Enum TextureAddress
        [Wrap] = 1
        [Mirror] = 2
        [Clamp] = 3
        [Border] = 4
        [MirrorOnce] = 5
    End Enum

    Public Enum TextureArgument
        [Diffuse] = 0
        [Current] = 1
        [TextureColor] = 2
        [TFactor] = 3
        [Specular] = 4
        [Temp] = 5
        [Constant] = 6
    End Enum

    Public Enum TextureOperation
        [Disable] = 1
        [SelectArg1] = 2
        [SelectArg2] = 3
        [Modulate] = 4
        [Modulate2X] = 5
        [Modulate4X] = 6
        [Add] = 7
    End Enum

    Public Enum TextureStageStates
        [ColorOperation] = 1
        [ColorArgument1] = 2
        [ColorArgument2] = 3
        [AlphaOperation] = 4
        [AlphaArgument1] = 5
        [AlphaArgument2] = 6
        [TextureCoordinateIndex] = 11
        [TextureTransform] = 24
    End Enum

    Public Enum SamplerStageStates
        [AddressU] = 1
        [AddressV] = 2
        [AddressW] = 3
        [BorderColor] = 4
        [MagFilter] = 5
        [MinFilter] = 6
        [MipFilter] = 7
    End Enum

    Public Enum TextureCoordinateIndex
        [PassThru] = 0
        [CameraSpaceNormal] = 65536
        [CameraSpacePosition] = 131072
        [CameraSpaceReflectionVector] = 196608
        [SphereMap] = 262144
    End Enum

    Public Enum TextureTransform
        [Disable] = 0
        [Count1] = 1
        [Count2] = 2
        [Count3] = 3
        [Count4] = 4
        [Projected] = 256
    End Enum

    Public Enum BackBufferType
        [Mono] = 0
        [Left] = 1
        [Right] = 2
    End Enum

    Public Enum ImageFileFormat
        [Bmp] = 0
        [Jpg] = 1
        [Tga] = 2
        [Png] = 3
        [Dds] = 4
        [Ppm] = 5
        [Dib] = 6
    End Enum

    Public Enum SwapEffect
        [Discard] = 1
        [Flip] = 2
        [Copy] = 3
    End Enum

    <Flags()> _
    Public Enum PresentInterval
        [Default] = 0
        [One] = 1
        [Two] = 2
        [Three] = 4
        [Four] = 8
        [Immediate] = &H80000000
    End Enum

    Public Enum ResourceType
        [Surface] = 1
        [Volume] = 2
        [Textures] = 3
        [VolumeTexture] = 4
        [CubeTexture] = 5
        [VertexBuffer] = 6
        [IndexBuffer] = 7
    End Enum

    Public Enum LightType
        [Point] = 1
        [Spot] = 2
        [Directional] = 3
    End Enum

    <Flags()> _
    Public Enum SpriteFlags
        [None] = 0
        [DoNotSaveState] = 1
        [DoNotModifyRenderState] = 2
        [ObjectSpace] = 4
        [Billboard] = 8
        [AlphaBlend] = 16
        [SortTexture] = 32
    End Enum

    <Flags()> _
    Public Enum ShaderFlags
        [None] = 0
        [Debug] = 1
        [SkipValidation] = 2
        [SkipOptimization] = 4
    End Enum

    <Flags()> _
    Public Enum DrawTextFormat
        [None] = 0
        [Top] = 0
        [Left] = 0
        [Center] = 1
        [Right] = 2
        [VerticalCenter] = 4
        [Bottom] = 8
        [WordBreak] = 16
        [SingleLine] = 32
        [ExpandTabs] = 64
        [NoClip] = 256
        [CalculateRect] = 1024
    End Enum

    <Flags()> _
    Public Enum MeshFlags
        [Use32Bit] = 1
        [Managed] = 544
        [NPatches] = 16384
    End Enum

    <Flags()> _
    Public Enum LockFlags
        [None] = 0
        [ReadOnly] = 16
        [NoSystemLock] = 2048
        [NoOverwrite] = 4096
        [Discard] = 8192
    End Enum

    ''' <summary>
    ''' Between Color and Unused, Direct3D defines byte, short, normalised and half-float
    ''' declaration types that this stub leaves out.
    ''' </summary>
    Public Enum DeclarationType
        [Float1] = 0
        [Float2] = 1
        [Float3] = 2
        [Float4] = 3
        [Color] = 4
        [Unused] = 17
    End Enum

    ''' <summary>
    ''' Default is the only declaration method in this stub; Direct3D also defines
    ''' partial-derivative, cross, UV and lookup methods.
    ''' </summary>
    Public Enum DeclarationMethod
        [Default] = 0
    End Enum

    Public Enum DeclarationUsage
        [Position] = 0
        [BlendWeight] = 1
        [BlendIndices] = 2
        [Normal] = 3
        [PointSize] = 4
        [TextureCoordinate] = 5
        [Tangent] = 6
        [Binormal] = 7
        [PositionTransformed] = 9
        [Color] = 10
    End Enum

    Public Enum TransformType
        [View] = 2
        [Projection] = 3
        [Texture0] = 16
        [World] = 256
    End Enum

    <Flags()> _
    Public Enum FX
        [None] = 0
        [DoNotSaveState] = 1
        [DoNotSaveShaderState] = 2
    End Enum

    <Flags()> _
    Public Enum VertexFormats
        [None] = 0
        [Position] = 2
        [Transformed] = 4
        [Normal] = 16
        [PointSize] = 32
        [Diffuse] = 64
        [Specular] = 128
        [Texture1] = 256
    End Enum

End Namespace
