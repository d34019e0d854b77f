' Wraps three Direct3D shading setups: a toon vertex shader with a shade texture, a paired vertex
' and pixel shader, and an effect-file pipeline. Each shader class compiles HLSL from a relative
' file path when it is constructed and caches its constant handles. ShaderInEffect later pushes
' matrices, a normalized light direction and a color to the device. The effect class is driven as
' BeginPass, DrawMesh, EndPass, then End. Each class releases its Direct3D objects in Dispose,
' which swallows exceptions.
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D

''' <summary>
''' Build once per device, then call ShaderInEffect before each draw, since it binds the shader,
''' texture stage 0 and every constant.
''' </summary>
Public Class ZENLELIXVertexShader2
    'hlsl shader
    Dim toonShader As VertexShader
    Dim code As GraphicsStream
    Dim errMsg As String
    Dim toonConstTable As ConstantTable
    Dim WorldViewHandle, WorldViewProjHandle, ColorHandle, LightDirHandle As EffectHandle
    Dim ShadeTex As Texture

    'Outline shader
    Dim MeshOutlines As clsSilhouetteEdges()
    Dim OutlineShader As VertexShader
    Dim OutlineConstTable As ConstantTable
    Dim OutlineWorldViewHandle, OutlineProjHandle As EffectHandle


    Public Sub New(ByVal dev As Device)
        ' Compiles entry point Main in toon.txt for vertex shader model 1.1 and fills
        ' toonConstTable, whose constants are looked up below by their HLSL names.
        code = ShaderLoader.CompileShaderFromFile("toon.txt", "Main", Nothing, _
                                Nothing, "vs_1_1", 0, errMsg, toonConstTable)

        toonShader = New VertexShader(dev, code)
        'get handles
        WorldViewHandle = toonConstTable.GetConstant(Nothing, "WorldViewMatrix")
        WorldViewProjHandle = toonConstTable.GetConstant(Nothing, "WorldViewProjMatrix")
        ColorHandle = toonConstTable.GetConstant(Nothing, "Color")
        LightDirHandle = toonConstTable.GetConstant(Nothing, "LightDirection")


        'Create the toon shading texture (1 pixel wide)
        ShadeTex = TextureLoader.FromFile(dev, "toonshade.bmp")


        ' The bytecode stream is not needed once toonShader has been created from it, so it is
        ' freed before the variable is reused for the outline program.
        code.Dispose()
        ' This outline bytecode is compiled with debug information and stays open in code until
        ' Dispose.
        code = ShaderLoader.CompileShaderFromFile("outline.txt", "Main", Nothing, _
                                Nothing, "vs_1_1", ShaderFlags.Debug, errMsg, OutlineConstTable)
        'get handles
        OutlineWorldViewHandle = OutlineConstTable.GetConstant(Nothing, "WorldViewMatrix")
        OutlineProjHandle = OutlineConstTable.GetConstant(Nothing, "ProjMatrix")

        'Set shader defaults
        toonConstTable.SetDefaults(dev)
        OutlineConstTable.SetDefaults(dev)
    End Sub

    Public Sub ShaderInEffect(ByVal dev As Device, ByVal view As Matrix, ByVal world As Matrix, ByVal projection As Matrix, ByVal light As Vector3, ByVal Color As Vector4)

        Dim WVMatrix, WVPMatrix As Matrix
        Dim lightDir As Vector3

        dev.VertexShader = toonShader

        ' Stage 0 holds the shade texture, with linear magnification and minification and point
        ' mip selection.
        dev.SetSamplerState(0, SamplerStageStates.MagFilter, TextureFilter.Linear)


        dev.SetSamplerState(0, SamplerStageStates.MinFilter, TextureFilter.Linear)
        dev.SetSamplerState(0, SamplerStageStates.MipFilter, TextureFilter.Point)
        dev.SetTexture(0, ShadeTex)

        ' Managed DirectX multiplies row vectors, so world applies first, then view, then
        ' projection; reversing the product would transform in the wrong order.
        WVMatrix = world * view
        WVPMatrix = world * view * projection
        toonConstTable.SetValue(dev, WorldViewHandle, WVMatrix)
        toonConstTable.SetValue(dev, WorldViewProjHandle, WVPMatrix)
        'normalize the light vector
        lightDir = New Vector3(light.X, light.Y, light.Z)
        lightDir.Normalize()
        toonConstTable.SetValue(dev, LightDirHandle, New Vector4(lightDir.X, lightDir.Y, lightDir.Z, 0.0F))
        toonConstTable.SetValue(dev, ColorHandle, Color)
    End Sub

    Public Sub ShaderinEffect2(ByVal msh As Mesh, ByVal dev As Device, ByVal view As Matrix, ByVal world As Matrix, ByVal projection As Matrix, ByVal light As Vector3, ByVal Color As Vector4)
    End Sub
    ''' <summary>
    ''' Each field is released only if it is set, so a partly constructed instance can still be
    ''' disposed; exceptions are swallowed.
    ''' </summary>
    Public Sub Dispose()
        Try
            If Not toonShader Is Nothing Then
                toonShader.Dispose()
            End If

            If Not ShadeTex Is Nothing Then
                ShadeTex.Dispose()
            End If

            If Not toonConstTable Is Nothing Then
                toonConstTable.Dispose()
            End If
            'Dispose of outline shader pieces
            If Not OutlineConstTable Is Nothing Then
                OutlineConstTable.Dispose()
            End If
            If Not OutlineShader Is Nothing Then
                OutlineShader.Dispose()
            End If
            'Dispose of code (compiled shders)
            If Not code Is Nothing Then
                code.Dispose()
            End If

        Catch ex As Exception

        End Try
    End Sub

End Class

''' <summary>
''' Pairs a vertex and a pixel shader: the vertex table takes the transform, the world matrix and
''' the light direction, and the pixel table takes the color.
''' </summary>
Public Class ZENLELIXVertexShader1
    Dim vShader As VertexShader
    Dim pShader As PixelShader
    Dim code As GraphicsStream
    Dim errMsg As String
    Dim vertexTable As ConstantTable
    Dim pixelTable As ConstantTable
    Dim h_WVP As EffectHandle
    Dim h_World As EffectHandle
    Dim h_lightDirection As EffectHandle
    Dim h_skinColor As EffectHandle
    Public Sub New(ByVal dev As Device)

        code = ShaderLoader.CompileShaderFromFile("vertexShader.txt", "VSMain", Nothing, _
                                Nothing, "vs_1_1", 0, errMsg, vertexTable)

        vShader = New VertexShader(dev, code)

        'get handles
        h_WVP = vertexTable.GetConstant(Nothing, "WVP")
        h_lightDirection = vertexTable.GetConstant(Nothing, "lightDirection")
        h_World = vertexTable.GetConstant(Nothing, "world")

        code.Dispose()
        ' PSMain is compiled for pixel shader model 1.1 into pixelTable; this stream is released
        ' in Dispose.
        code = ShaderLoader.CompileShaderFromFile("pixelShader.txt", "PSMain", Nothing, _
                                Nothing, "ps_1_1", 0, errMsg, pixelTable)

        pShader = New PixelShader(dev, code)

        'get handles
        h_skinColor = pixelTable.GetConstant(Nothing, "skinColor")

    End Sub

    ''' <summary>
    ''' Binds both shaders and fills their constants; call it before drawing with this pair and
    ''' again whenever world, view, projection, light or color change.
    ''' </summary>
    Public Sub ShaderInEffect(ByVal dev As Device, ByVal view As Matrix, ByVal world As Matrix, ByVal projection As Matrix, ByVal light As Vector3, ByVal Color As Vector4)
        dev.VertexShader = vShader
        dev.PixelShader = pShader
        Dim lightDir As Vector3

        Dim WVP As Matrix
        WVP = world * view * projection
        vertexTable.SetValue(dev, h_WVP, WVP)
        vertexTable.SetValue(dev, h_World, world)

        'normalize the light vector
        lightDir = New Vector3(light.X, light.Y, light.Z)
        lightDir.Normalize()
        vertexTable.SetValue(dev, h_lightDirection, New Vector4(lightDir.X, lightDir.Y, lightDir.Z, 0.0F))
        pixelTable.SetValue(dev, h_skinColor, Color)

    End Sub

    Public Sub Dispose()
        Try

            If Not vShader Is Nothing Then
                vShader.Dispose()
            End If
            If Not pShader Is Nothing Then
                pShader.Dispose()
            End If
            If Not vertexTable Is Nothing Then
                vertexTable.Dispose()
            End If
            If Not pixelTable Is Nothing Then
                pixelTable.Dispose()
            End If
            If Not code Is Nothing Then
                code.Dispose()
            End If

        Catch ex As Exception

        End Try
    End Sub
End Class

''' <summary>
''' Wraps a loaded Effect; callers run BeginPass, one or more DrawMesh calls, EndPass, then End,
''' following the Direct3D effect protocol.
''' </summary>
Public Class ZENLELIXEffect1

    Public eff1 As Effect

    Dim h_LightPosition As EffectHandle
    Dim h_EyePosition As EffectHandle

    Dim h_matView As EffectHandle
    Dim h_matViewProjection As EffectHandle

    Dim h_toonTex As EffectHandle

    Dim decl As VertexDeclaration

    Dim technique As EffectHandle

    'Just for the sake of convenience
    Dim mat As Material
    Dim tex As Texture

    Dim h_ambient As EffectHandle
    Dim h_diffuse As EffectHandle
    Dim h_emissive As EffectHandle
    Dim h_specular As EffectHandle
    Dim h_specularPower As EffectHandle


    'Specific to this mateiral
    Dim Ambient As Vector4
    Dim Diffuse As Vector4
    Dim Specular As Vector4
    Dim Emissive As Vector4
    Dim specularPower As Single
    ''' <summary>
    ''' Begin(0) starts the effect with default state saving, then pass 0 of the current technique
    ''' is opened; EndPass and End must follow in that order.
    ''' </summary>
    Public Function BeginPass(ByVal SelectedPass As Integer) As Boolean
        'Opens the effects pipeline
        'SelectedPass is an integer-value indicating which pass is to be rendered
        eff1.Begin(0)

        'Begins the said pass
        eff1.BeginPass(0)

    End Function

    ''' <summary>
    ''' Uses the material and texture stored in this object; DrawSubset(0) draws attribute subset 0.
    ''' </summary>
    Public Function DrawMesh(ByRef dev As Device, ByVal msh As Mesh) As Boolean
        'Assign material
        dev.Material = mat

        'Assign texture 
        dev.SetTexture(0, tex)

        'Draw msh
        msh.DrawSubset(0)

    End Function

    ''' <summary>
    ''' Texture stage 0 keeps whatever texture was bound last.
    ''' </summary>
    Public Function DrawMesh(ByRef dev As Device, ByVal msh As Mesh, ByVal mat As Material) As Boolean
        'Assign material
        dev.Material = mat

        'Draw msh
        msh.DrawSubset(0)

    End Function

    ''' <summary>
    ''' Must come after the DrawMesh calls of a pass and before End.
    ''' </summary>
    Public Function EndPass() As Boolean
        eff1.EndPass()
    End Function

    Public Function [End]() As Boolean
        eff1.End()
    End Function

    Private Function CreateTexture2D(ByRef dev As Device, ByVal filename As String) As Texture

        Return TextureLoader.FromFile(dev, filename)

    End Function

    ''' <summary>
    ''' Loads an effect file and makes its first technique current, also storing that handle in
    ''' technique; errmsg receives the compiler messages.
    ''' </summary>
    Private Function EffectDX(ByRef dev As Device, ByVal pathFile As String, ByRef errmsg As String) As Effect
        Dim e As Effect

        'Load from file
        e = Effect.FromFile(dev, pathFile, Nothing, _
                            Nothing, "", 0, Nothing, errmsg)


        'Assign Technique 
        technique = e.GetTechnique(0)
        e.Technique = technique


        Return e

    End Function

    ''' <summary>
    ''' Releases the effect, texture and vertex declaration if they are present; exceptions are
    ''' swallowed.
    ''' </summary>
    Public Sub Dispose()
        Try
            'Dispose of effect object
            If Not eff1 Is Nothing Then
                eff1.Dispose()
            End If

            If Not tex Is Nothing Then
                tex.Dispose()
            End If

            If Not decl Is Nothing Then
                decl.Dispose()
            End If


        Catch ex As Exception

        End Try
    End Sub

End Class
