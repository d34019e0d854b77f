' Stands in for Managed DirectX (Microsoft.DirectX.Direct3D): vertex and index buffers that keep their data,
' the vertex structs, the adapter manager and capabilities, and plain resource objects (textures, surfaces,
' effects, shaders, declarations) that hold what they are given.

Imports System.IO
Imports System.Runtime.InteropServices

Namespace Microsoft.DirectX.Direct3D

    Public Class CustomVertex

        <StructLayout(LayoutKind.Sequential)> _
        Public Structure PositionOnly
            Public X As Single, Y As Single, Z As Single
            Public Const Format As VertexFormats = VertexFormats.Position

            Public Sub New(ByVal xvalue As Single, ByVal yvalue As Single, ByVal zvalue As Single)
                X = xvalue : Y = yvalue : Z = zvalue
            End Sub
        End Structure

        <StructLayout(LayoutKind.Sequential)> _
        Public Structure PositionColored
            Public X As Single, Y As Single, Z As Single
            Public Color As Integer
            Public Const Format As VertexFormats = VertexFormats.Position Or VertexFormats.Diffuse

            Public Sub New(ByVal xvalue As Single, ByVal yvalue As Single, ByVal zvalue As Single, ByVal c As Integer)
                X = xvalue : Y = yvalue : Z = zvalue : Color = c
            End Sub

            Public Sub New(ByVal value As Vector3, ByVal c As Integer)
                Me.New(value.X, value.Y, value.Z, c)
            End Sub

            Public Property Position() As Vector3
                Get
                    Return New Vector3(X, Y, Z)
                End Get
                Set(ByVal value As Vector3)
                    X = value.X : Y = value.Y : Z = value.Z
                End Set
            End Property
        End Structure

        <StructLayout(LayoutKind.Sequential)> _
        Public Structure PositionNormal
            Public X As Single, Y As Single, Z As Single
            Public Nx As Single, Ny As Single, Nz As Single
            Public Const Format As VertexFormats = VertexFormats.Position Or VertexFormats.Normal

            Public Sub New(ByVal xvalue As Single, ByVal yvalue As Single, ByVal zvalue As Single, ByVal nxvalue As Single, ByVal nyvalue As Single, ByVal nzvalue As Single)
                X = xvalue : Y = yvalue : Z = zvalue : Nx = nxvalue : Ny = nyvalue : Nz = nzvalue
            End Sub
        End Structure

        <StructLayout(LayoutKind.Sequential)> _
        Public Structure PositionNormalColored
            Public X As Single, Y As Single, Z As Single
            Public Nx As Single, Ny As Single, Nz As Single
            Public Color As Integer
            Public Const Format As VertexFormats = VertexFormats.Position Or VertexFormats.Normal Or VertexFormats.Diffuse

            Public Sub New(ByVal xvalue As Single, ByVal yvalue As Single, ByVal zvalue As Single, ByVal nxvalue As Single, ByVal nyvalue As Single, ByVal nzvalue As Single, ByVal c As Integer)
                X = xvalue : Y = yvalue : Z = zvalue : Nx = nxvalue : Ny = nyvalue : Nz = nzvalue : Color = c
            End Sub

            Public Property Position() As Vector3
                Get
                    Return New Vector3(X, Y, Z)
                End Get
                Set(ByVal value As Vector3)
                    X = value.X : Y = value.Y : Z = value.Z
                End Set
            End Property

            Public Property Normal() As Vector3
                Get
                    Return New Vector3(Nx, Ny, Nz)
                End Get
                Set(ByVal value As Vector3)
                    Nx = value.X : Ny = value.Y : Nz = value.Z
                End Set
            End Property
        End Structure

        <StructLayout(LayoutKind.Sequential)> _
        Public Structure TransformedColored
            Public X As Single, Y As Single, Z As Single, Rhw As Single
            Public Color As Integer
            Public Const Format As VertexFormats = VertexFormats.Transformed Or VertexFormats.Diffuse

            Public Sub New(ByVal xvalue As Single, ByVal yvalue As Single, ByVal zvalue As Single, ByVal rhwvalue As Single, ByVal c As Integer)
                X = xvalue : Y = yvalue : Z = zvalue : Rhw = rhwvalue : Color = c
            End Sub
        End Structure
    End Class

    ''' <summary>Byte layout of a flexible vertex format (position first, then rhw, normal, diffuse, specular, texture pairs).</summary>
    Friend Class FvfLayout
        Public PositionSize As Integer, NormalOffset As Integer = -1, DiffuseOffset As Integer = -1, SpecularOffset As Integer = -1
        Public TextureOffset As Integer = -1, TextureCount As Integer, Stride As Integer

        Public Sub New(ByVal fvf As VertexFormats)
            Dim o As Integer = 0
            If (fvf And VertexFormats.Transformed) = VertexFormats.Transformed Then
                PositionSize = 16
            ElseIf (fvf And VertexFormats.Position) = VertexFormats.Position Then
                PositionSize = 12
            End If
            o = PositionSize
            If (fvf And VertexFormats.Normal) <> 0 Then NormalOffset = o : o += 12
            If (fvf And VertexFormats.PointSize) <> 0 Then o += 4
            If (fvf And VertexFormats.Diffuse) <> 0 Then DiffuseOffset = o : o += 4
            If (fvf And VertexFormats.Specular) <> 0 Then SpecularOffset = o : o += 4
            TextureCount = (CInt(fvf) >> 8) And &HF
            If TextureCount > 0 Then TextureOffset = o : o += 8 * TextureCount
            Stride = o
        End Sub
    End Class

    ''' <summary>Copies between typed arrays of blittable structs and their bytes.</summary>
    Friend Module BufferBytes
        Public Function ToBytes(ByVal data As Array) As Byte()
            If data Is Nothing OrElse data.Length = 0 Then Return New Byte() {}
            Dim size As Integer = Marshal.SizeOf(data.GetType().GetElementType()) * data.Length
            Dim b(size - 1) As Byte
            Dim h As GCHandle = GCHandle.Alloc(data, GCHandleType.Pinned)
            Try
                Marshal.Copy(h.AddrOfPinnedObject(), b, 0, size)
            Finally
                h.Free()
            End Try
            Return b
        End Function

        Public Function FromBytes(ByVal bytes As Byte(), ByVal elementType As Type, ByVal count As Integer) As Array
            Dim a As Array = Array.CreateInstance(elementType, count)
            CopyInto(bytes, a)
            Return a
        End Function

        Public Sub CopyInto(ByVal bytes As Byte(), ByVal target As Array)
            If target.Length = 0 Then Return
            Dim size As Integer = Math.Min(bytes.Length, Marshal.SizeOf(target.GetType().GetElementType()) * target.Length)
            Dim h As GCHandle = GCHandle.Alloc(target, GCHandleType.Pinned)
            Try
                Marshal.Copy(bytes, 0, h.AddrOfPinnedObject(), size)
            Finally
                h.Free()
            End Try
        End Sub

        Public Function VertexTypeFor(ByVal fvf As VertexFormats) As Type
            Select Case fvf
                Case CustomVertex.PositionNormalColored.Format : Return GetType(CustomVertex.PositionNormalColored)
                Case CustomVertex.PositionNormal.Format : Return GetType(CustomVertex.PositionNormal)
                Case CustomVertex.PositionColored.Format : Return GetType(CustomVertex.PositionColored)
                Case CustomVertex.PositionOnly.Format : Return GetType(CustomVertex.PositionOnly)
                Case CustomVertex.TransformedColored.Format : Return GetType(CustomVertex.TransformedColored)
                Case Else : Return Nothing
            End Select
        End Function
    End Module

    Public MustInherit Class Resource
        Implements IDisposable

        Private m_Disposed As Boolean
        Protected m_Device As Device

        Public ReadOnly Property Device() As Device
            Get
                Return m_Device
            End Get
        End Property

        Public ReadOnly Property Disposed() As Boolean
            Get
                Return m_Disposed
            End Get
        End Property

        Public Property Priority As Integer

        ''' <summary>
        ''' Disposing only sets the Disposed flag in this stub, whereas Managed DirectX also
        ''' releases the underlying Direct3D object.
        ''' </summary>
        Public Overridable Sub Dispose() Implements IDisposable.Dispose
            m_Disposed = True
        End Sub
    End Class

    ''' <summary>A stream over a buffer's bytes; Write takes structs, arrays of structs or bytes.</summary>
    Public Class GraphicsStream
        Inherits MemoryStream

        Public Sub New()
        End Sub

        Public Sub New(ByVal bytes As Byte())
            MyBase.Write(bytes, 0, bytes.Length)
            Position = 0
        End Sub

        Public Overloads Sub Write(ByVal value As Object)
            Dim a As Array = TryCast(value, Array)
            If a Is Nothing Then
                a = Array.CreateInstance(value.GetType(), 1)
                a.SetValue(value, 0)
            End If
            Dim b As Byte() = If(TypeOf value Is Byte(), CType(value, Byte()), ToBytes(a))
            MyBase.Write(b, 0, b.Length)
        End Sub

        Public Overloads Function Read(ByVal returnType As Type, ByVal ParamArray ranks As Integer()) As Object
            Dim n As Integer = If(ranks Is Nothing OrElse ranks.Length = 0, 1, ranks(0))
            Dim b(Marshal.SizeOf(returnType) * n - 1) As Byte
            MyBase.Read(b, 0, b.Length)
            Dim a As Array = FromBytes(b, returnType, n)
            Return If(ranks Is Nothing OrElse ranks.Length = 0, a.GetValue(0), a)
        End Function
    End Class

    ''' <summary>Typed data kept in memory. Lock hands out the data (or a copy in another element type,
    ''' written back on Unlock); Lock(offset, size, flags) gives a GraphicsStream over it.</summary>
    Public MustInherit Class DataBuffer
        Inherits Resource

        Protected m_Data As Array
        Private m_LockedCopy As Array
        Private m_LockedStream As GraphicsStream
        Private m_LockOffset As Integer

        Public ReadOnly Property Usage As Usage
        Public ReadOnly Property Pool As Pool

        Protected Sub New(ByVal elementType As Type, ByVal count As Integer, ByVal device As Device, ByVal usage As Usage, ByVal pool As Pool)
            m_Data = Array.CreateInstance(elementType, Math.Max(0, count))
            m_Device = device
            _Usage = usage
            _Pool = pool
        End Sub

        ''' <summary>The kept data (the array Lock hands out).</summary>
        Public Function GetData() As Array
            Return m_Data
        End Function

        Public ReadOnly Property SizeInBytes() As Integer
            Get
                Return Marshal.SizeOf(m_Data.GetType().GetElementType()) * m_Data.Length
            End Get
        End Property

        ''' <summary>
        ''' The offset and flags are ignored here and the whole kept array is returned, whereas
        ''' Managed DirectX locks the buffer starting at offsetToLock.
        ''' </summary>
        Public Function Lock(ByVal offsetToLock As Integer, ByVal flags As LockFlags) As Array
            Return m_Data
        End Function

        ''' <summary>
        ''' The stream holds a copy of every byte, positioned at offsetToLock, and sizeToLock and
        ''' flags are ignored; writes reach the data only on Unlock, which copies the whole stream
        ''' back.
        ''' </summary>
        Public Function Lock(ByVal offsetToLock As Integer, ByVal sizeToLock As Integer, ByVal flags As LockFlags) As GraphicsStream
            m_LockOffset = offsetToLock
            m_LockedStream = New GraphicsStream(ToBytes(m_Data))
            m_LockedStream.Position = offsetToLock
            Return m_LockedStream
        End Function

        Public Function Lock(ByVal offsetToLock As Integer, ByVal typeLock As Type, ByVal flags As LockFlags, ByVal ParamArray ranks As Integer()) As Array
            If typeLock Is m_Data.GetType().GetElementType() Then Return m_Data
            Dim n As Integer = If(ranks Is Nothing OrElse ranks.Length = 0, SizeInBytes \ Marshal.SizeOf(typeLock), ranks(0))
            m_LockedCopy = FromBytes(ToBytes(m_Data), typeLock, n)
            Return m_LockedCopy
        End Function

        Public Sub Unlock()
            If m_LockedCopy IsNot Nothing Then
                Dim b As Byte() = ToBytes(m_Data), c As Byte() = ToBytes(m_LockedCopy)
                Array.Copy(c, 0, b, 0, Math.Min(b.Length, c.Length))
                CopyInto(b, m_Data)
                m_LockedCopy = Nothing
            End If
            If m_LockedStream IsNot Nothing Then
                CopyInto(m_LockedStream.ToArray(), m_Data)
                m_LockedStream = Nothing
            End If
        End Sub

        ''' <summary>Replaces the whole data (used when a mesh is cloned).</summary>
        Friend Sub SetData(ByVal data As Array)
            m_Data = data
        End Sub
    End Class

    Public Class VertexBuffer
        Inherits DataBuffer

        Public ReadOnly Property VertexFormat As VertexFormats
        Public Event Created As EventHandler

        Public Sub New(ByVal typeVertexType As Type, ByVal numVerts As Integer, ByVal device As Device, ByVal usage As Usage, ByVal vertexFormat As VertexFormats, ByVal pool As Pool)
            MyBase.New(typeVertexType, numVerts, device, usage, pool)
            _VertexFormat = vertexFormat
            If device IsNot Nothing AndAlso pool = Pool.Default Then device.TrackDefaultPool(Me)
        End Sub

        ''' <summary>A buffer sized in bytes; its elements are the vertex struct of the format where one is known.</summary>
        Public Sub New(ByVal device As Device, ByVal sizeOfBufferInBytes As Integer, ByVal usage As Usage, ByVal vertexFormat As VertexFormats, ByVal pool As Pool)
            MyBase.New(If(VertexTypeFor(vertexFormat), GetType(Byte)), sizeOfBufferInBytes \ Marshal.SizeOf(If(VertexTypeFor(vertexFormat), GetType(Byte))), device, usage, pool)
            _VertexFormat = vertexFormat
        End Sub

        Public Sub RaiseCreated()
            RaiseEvent Created(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class IndexBuffer
        Inherits DataBuffer

        Public Sub New(ByVal typeIndexType As Type, ByVal numberIndices As Integer, ByVal device As Device, ByVal usage As Usage, ByVal pool As Pool)
            MyBase.New(typeIndexType, numberIndices, device, usage, pool)
        End Sub

        Public Function GetIndex(ByVal i As Integer) As Integer
            Return Convert.ToInt32(m_Data.GetValue(i))
        End Function
    End Class

    Public Structure VertexElement
        Public Stream As Short
        Public Offset As Short
        Public DeclarationType As DeclarationType
        Public DeclarationMethod As DeclarationMethod
        Public DeclarationUsage As DeclarationUsage
        Public UsageIndex As Byte

        Public Sub New(ByVal stream As Short, ByVal offset As Short, ByVal declType As DeclarationType, ByVal declMethod As DeclarationMethod, ByVal declUsage As DeclarationUsage, ByVal usageIndex As Byte)
            Me.Stream = stream : Me.Offset = offset : DeclarationType = declType
            DeclarationMethod = declMethod : DeclarationUsage = declUsage : Me.UsageIndex = usageIndex
        End Sub

        Public Shared ReadOnly VertexDeclarationEnd As New VertexElement(255, 0, DeclarationType.Unused, DeclarationMethod.Default, DeclarationUsage.Position, 0)
    End Structure

    Public Class VertexDeclaration
        Inherits Resource

        Public ReadOnly Property Elements As VertexElement()

        Public Sub New(ByVal device As Device, ByVal elements As VertexElement())
            m_Device = device
            _Elements = elements
        End Sub
    End Class

    ' ---- adapters and capabilities: one adapter that accepts the formats asked for ----

    Public Structure DisplayMode
        Public Width As Integer
        Public Height As Integer
        Public RefreshRate As Integer
        Public Format As Format
    End Structure

    Public Structure AdapterDetails
        Public Description As String
        Public DriverName As String
        Public DeviceName As String
    End Structure

    Public Class AdapterInformation
        Public ReadOnly Property Adapter As Integer

        Friend Sub New(ByVal adapter As Integer)
            _Adapter = adapter
        End Sub

        Public ReadOnly Property Information() As AdapterDetails
            Get
                Return New AdapterDetails With {.Description = "Managed DirectX stand-in (no rasteriser)", .DriverName = "none", .DeviceName = "stand-in"}
            End Get
        End Property

        ''' <summary>
        ''' The refresh rate is always 60 and the format always X8R8G8B8 here, and only the size
        ''' comes from the primary monitor, whereas Managed DirectX reports the adapter's actual
        ''' display mode.
        ''' </summary>
        Public ReadOnly Property CurrentDisplayMode() As DisplayMode
            Get
                Dim s As Size = SystemInformation.PrimaryMonitorSize
                Return New DisplayMode With {.Width = s.Width, .Height = s.Height, .RefreshRate = 60, .Format = Format.X8R8G8B8}
            End Get
        End Property
    End Class

    Public Class AdapterListCollection
        Implements IEnumerable

        ''' <summary>
        ''' Only one adapter, index 0, exists in this stub, whereas Managed DirectX lists every
        ''' adapter in the system.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As AdapterInformation
            Get
                If index <> 0 Then Throw New ArgumentOutOfRangeException("index")
                Return New AdapterInformation(0)
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return 1
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return New AdapterInformation() {Item(0)}.GetEnumerator()
        End Function
    End Class

    Public Structure DeviceCaps
        Public SupportsHardwareTransformAndLight As Boolean
        Public SupportsPureDevice As Boolean
    End Structure

    Public Structure RasterCaps
        Public SupportsDepthBias As Boolean
        Public SupportsSlopeScaleDepthBias As Boolean
    End Structure

    Public Structure StencilCaps
        Public SupportsTwoSided As Boolean
    End Structure

    Public Structure Caps
        Public DeviceCaps As DeviceCaps
        Public RasterCaps As RasterCaps
        Public StencilCaps As StencilCaps
        Public PixelShaderVersion As Version
        Public VertexShaderVersion As Version
        Public MaxTextureWidth As Integer
        Public MaxTextureHeight As Integer
    End Structure

    Public NotInheritable Class Manager
        Private Sub New()
        End Sub

        Public Shared ReadOnly Property Adapters() As AdapterListCollection
            Get
                Return New AdapterListCollection()
            End Get
        End Property

        ''' <summary>
        ''' The same fixed capabilities come back for any adapter and device type, whereas Managed
        ''' DirectX queries the device's real capabilities.
        ''' </summary>
        Public Shared Function GetDeviceCaps(ByVal adapter As Integer, ByVal deviceType As DeviceType) As Caps
            Return New Caps With { _
                .DeviceCaps = New DeviceCaps With {.SupportsHardwareTransformAndLight = True, .SupportsPureDevice = True}, _
                .RasterCaps = New RasterCaps With {.SupportsDepthBias = True, .SupportsSlopeScaleDepthBias = True}, _
                .StencilCaps = New StencilCaps With {.SupportsTwoSided = True}, _
                .PixelShaderVersion = New Version(2, 0), .VertexShaderVersion = New Version(2, 0), _
                .MaxTextureWidth = 4096, .MaxTextureHeight = 4096}
        End Function

        Public Shared Function CheckDepthStencilMatch(ByVal adapter As Integer, ByVal deviceType As DeviceType, ByVal adapterFormat As Format, ByVal renderTargetFormat As Format, ByVal depthStencilFormat As DepthFormat) As Boolean
            Return adapter = 0
        End Function

        ''' <summary>
        ''' This stub reports every format as supported on adapter 0 and none elsewhere, whereas
        ''' Managed DirectX checks whether the device supports the format for that usage and
        ''' resource type.
        ''' </summary>
        Public Shared Function CheckDeviceFormat(ByVal adapter As Integer, ByVal deviceType As DeviceType, ByVal adapterFormat As Format, ByVal usage As Usage, ByVal resourceType As ResourceType, ByVal checkFormat As Format) As Boolean
            Return adapter = 0
        End Function

        Public Shared Function CheckDeviceFormat(ByVal adapter As Integer, ByVal deviceType As DeviceType, ByVal adapterFormat As Format, ByVal usage As Usage, ByVal resourceType As ResourceType, ByVal checkFormat As DepthFormat) As Boolean
            Return adapter = 0
        End Function
    End Class

    ' ---- textures and surfaces: bitmaps in memory ----

    Public Class Surface
        Inherits Resource

        Public ReadOnly Property Width As Integer
        Public ReadOnly Property Height As Integer
        Public ReadOnly Property Format As Format
        Public ReadOnly Property Pool As Pool
        ''' <summary>The surface's pixels.</summary>
        Public ReadOnly Property Bitmap As Bitmap

        Public Sub New(ByVal device As Device, ByVal width As Integer, ByVal height As Integer, ByVal format As Format, ByVal pool As Pool)
            m_Device = device
            _Width = Math.Max(1, width) : _Height = Math.Max(1, height) : _Format = format : _Pool = pool
            _Bitmap = New Bitmap(_Width, _Height)
        End Sub

        Friend Sub New(ByVal device As Device, ByVal image As Bitmap)
            m_Device = device
            _Bitmap = image : _Width = image.Width : _Height = image.Height : _Format = Format.A8R8G8B8
        End Sub
    End Class

    Public MustInherit Class BaseTexture
        Inherits Resource
    End Class

    Public Class Texture
        Inherits BaseTexture

        Private ReadOnly m_Surface As Surface
        Public ReadOnly Property Usage As Usage
        Public ReadOnly Property Pool As Pool

        Public Sub New(ByVal device As Device, ByVal image As Bitmap, ByVal usage As Usage, ByVal pool As Pool)
            m_Device = device
            m_Surface = New Surface(device, image)
            _Usage = usage : _Pool = pool
        End Sub

        ''' <summary>
        ''' The numLevels argument is ignored and the texture keeps a single surface, so
        ''' GetSurfaceLevel returns that same surface for any level, unlike Managed DirectX, which
        ''' returns the requested mip level.
        ''' </summary>
        Public Sub New(ByVal device As Device, ByVal width As Integer, ByVal height As Integer, ByVal numLevels As Integer, ByVal usage As Usage, ByVal format As Format, ByVal pool As Pool)
            m_Device = device
            m_Surface = New Surface(device, width, height, format, pool)
            _Usage = usage : _Pool = pool
        End Sub

        Public Function GetSurfaceLevel(ByVal level As Integer) As Surface
            Return m_Surface
        End Function

        Public ReadOnly Property Bitmap() As Bitmap
            Get
                Return m_Surface.Bitmap
            End Get
        End Property
    End Class

    Public NotInheritable Class TextureLoader
        Private Sub New()
        End Sub

        ''' <summary>
        ''' The file is read through a GDI+ Bitmap, so only formats GDI+ decodes load here, whereas
        ''' Direct3D's texture loader also reads DDS and TGA files.
        ''' </summary>
        Public Shared Function FromFile(ByVal device As Device, ByVal srcFile As String) As Texture
            Using b As New Bitmap(srcFile)
                Return New Texture(device, New Bitmap(b), Usage.None, Pool.Managed)
            End Using
        End Function
    End Class

    Public NotInheritable Class SurfaceLoader
        Private Sub New()
        End Sub

        ''' <summary>Writes the surface's pixels to a file in the format asked for.</summary>
        Public Shared Sub Save(ByVal destFile As String, ByVal destFormat As ImageFileFormat, ByVal srcSurface As Surface)
            Dim f As Imaging.ImageFormat
            Select Case destFormat
                Case ImageFileFormat.Jpg : f = Imaging.ImageFormat.Jpeg
                Case ImageFileFormat.Png : f = Imaging.ImageFormat.Png
                Case Else : f = Imaging.ImageFormat.Bmp
            End Select
            srcSurface.Bitmap.Save(destFile, f)
        End Sub
    End Class

    ' ---- effects and shaders: the source text and the values set on them ----

    Public Class EffectHandle
        Public ReadOnly Name As String

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    Public Class Effect
        Inherits Resource

        Public ReadOnly Property SourceText As String
        ''' <summary>Every value set, by parameter name.</summary>
        Public ReadOnly Values As New Dictionary(Of String, Object)
        Public Property Technique As EffectHandle
        Public ReadOnly Property CurrentPass As Integer = -1
        Public ReadOnly Property InBegin As Boolean

        Private Sub New(ByVal device As Device, ByVal text As String)
            m_Device = device
            _SourceText = text
        End Sub

        ''' <summary>
        ''' The file is read as text and never compiled, so compilationErrors is always empty and
        ''' the defines, include, skip and flags arguments are ignored, unlike Managed DirectX,
        ''' which compiles the effect and reports its errors.
        ''' </summary>
        Public Shared Function FromFile(ByVal device As Device, ByVal sourceDataFile As String, ByVal preprocessorDefines As Object, ByVal includeFile As Object, ByVal skipConstants As String, ByVal flags As ShaderFlags, ByVal pool As Object, ByRef compilationErrors As String) As Effect
            compilationErrors = ""
            Return New Effect(device, File.ReadAllText(sourceDataFile))
        End Function

        Public Function GetTechnique(ByVal index As Integer) As EffectHandle
            Return New EffectHandle("technique" & index)
        End Function

        ''' <summary>
        ''' A handle is made for any name without a lookup, whereas Managed DirectX returns Nothing
        ''' for a parameter the effect does not declare.
        ''' </summary>
        Public Function GetParameter(ByVal parameter As EffectHandle, ByVal name As String) As EffectHandle
            Return New EffectHandle(name)
        End Function

        Public Sub SetValue(ByVal parameter As EffectHandle, ByVal value As Object)
            Values(parameter.Name) = value
        End Sub

        ''' <summary>
        ''' Nothing happens here, whereas Managed DirectX pushes the changed parameter values to the
        ''' device.
        ''' </summary>
        Public Sub CommitChanges()
        End Sub

        ''' <summary>
        ''' One pass is reported for any technique, whereas Managed DirectX returns the number of
        ''' passes in the current technique.
        ''' </summary>
        Public Function Begin(ByVal flags As FX) As Integer
            _InBegin = True
            Return 1
        End Function

        Public Sub BeginPass(ByVal pass As Integer)
            _CurrentPass = pass
        End Sub

        Public Sub EndPass()
            _CurrentPass = -1
        End Sub

        Public Sub [End]()
            _InBegin = False
        End Sub
    End Class

    Public Class ConstantTable
        Implements IDisposable

        Public ReadOnly Property SourceText As String
        Public ReadOnly Values As New Dictionary(Of String, Object)

        Public Sub New(ByVal text As String)
            _SourceText = text
        End Sub

        Public Function GetConstant(ByVal constant As EffectHandle, ByVal name As String) As EffectHandle
            Return New EffectHandle(name)
        End Function

        Public Sub SetValue(ByVal device As Device, ByVal effectHandle As EffectHandle, ByVal value As Object)
            Values(effectHandle.Name) = value
        End Sub

        ''' <summary>
        ''' The stored values are cleared here, whereas Managed DirectX sets each constant to the
        ''' default value declared in the shader.
        ''' </summary>
        Public Sub SetDefaults(ByVal device As Device)
            Values.Clear()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public NotInheritable Class ShaderLoader
        Private Sub New()
        End Sub

        ''' <summary>Reads the shader source; the stream returned holds its text, the table its constants.</summary>
        Public Shared Function CompileShaderFromFile(ByVal sourceFile As String, ByVal functionName As String, ByVal defines As Object, ByVal includeFile As Object, ByVal profile As String, ByVal flags As ShaderFlags, ByRef compilationErrors As String, ByRef constantTable As ConstantTable) As GraphicsStream
            Dim text As String = File.ReadAllText(sourceFile)
            compilationErrors = ""
            constantTable = New ConstantTable(text)
            Return New GraphicsStream(System.Text.Encoding.UTF8.GetBytes(text))
        End Function
    End Class

    Public Class VertexShader
        Inherits Resource

        Public ReadOnly Property Code As Byte()

        Public Sub New(ByVal device As Device, ByVal functionCode As GraphicsStream)
            m_Device = device
            _Code = functionCode.ToArray()
        End Sub
    End Class

    Public Class PixelShader
        Inherits Resource

        Public ReadOnly Property Code As Byte()

        Public Sub New(ByVal device As Device, ByVal functionCode As GraphicsStream)
            m_Device = device
            _Code = functionCode.ToArray()
        End Sub
    End Class

End Namespace
