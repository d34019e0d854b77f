' Renders a tree of graphics models through a Direct3D device: a flat grey hover pass, screen
' labels and point markers, texture-stage and light setup, and a multi-pass post-processing effect
' that ends by presenting the frame. Every per-model routine draws the model's own lines, meshes,
' triangles, texts or points, then recurses into m.GraphicsObjects.Models, so one call covers a
' whole subtree. The post effect needs InitializeDevicePostEffect to have run first, since that
' creates the device, viewport, effect and projection. m_Eye and m_Focus are the shared camera:
' they feed the view matrix, light direction and position, and the effect's camera and distance
' parameters.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Math
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.OleDb
Imports ZENLELIX.MathFunctions
Imports ZENLELIX.Geometry
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D
Imports ZENLELIX.GlobalFunctions.DrawingFunctions1

Partial Public Class GraphicsDX

    Implements IDisposable

#Region "DECLARATIONS"
    ' Graphics variables for using of DirectX Device
    Public WithEvents m_D3DDev As Microsoft.DirectX.Direct3D.Device
    ''' <summary>
    ''' Bound as stream source 0 in OneFrameRenderPostEffect, with the position, normal and diffuse
    ''' vertex format, just before Render() draws the scene.
    ''' </summary>
    Public vbSAFETriangle As Microsoft.DirectX.Direct3D.VertexBuffer
    ''' <summary>
    ''' InitializeFonts rebuilds all three fonts: fntOut from m_FontName and m_FontHeight, PointFont
    ''' as a fixed 20-point bold Arial, and sfntOut from m_SnapFontName and
    ''' FontSizeForSnapAndDrafting.
    ''' </summary>
    Dim fntOut As Microsoft.DirectX.Direct3D.Font
    Dim PointFont As Microsoft.DirectX.Direct3D.Font
    Dim sfntOut As Microsoft.DirectX.Direct3D.Font

    ''' <summary>
    ''' InitializeFonts keeps the last height and name here, so the main font can be rebuilt with
    ''' the same settings.
    ''' </summary>
    Dim m_FontHeight As Single
    Dim m_FontName As String
    Dim m_SnapFontName As String
    Dim lastFrameUpdate As Integer
    ''' <summary>
    ''' Camera position and target; DoLighting and OneFrameRenderPostEffect read them, while
    ''' ChangeView replaces the view matrix without touching them.
    ''' </summary>
    Dim m_Eye As Microsoft.DirectX.Vector3
    Dim m_Focus As Microsoft.DirectX.Vector3
    ''' <summary>
    ''' MyEffectSettings pushes effect parameters only when both this and PixelShaderSupported are
    ''' True.
    ''' </summary>
    Dim DXEdgeDetection As Boolean

    Dim m_StructureSize As StrStructureSize

    Dim PixelShaderSupported As Boolean

    'post processing variables
    Dim quad As Mesh
    ''' <summary>
    ''' Pass 0 writes target1 and target2 together. Pass 1 copies target1 into target3 and then
    ''' target2 back into target1. The composite pass reads target3 and target1.
    ''' </summary>
    Dim target1 As Texture
    Dim target2 As Texture
    Dim target3 As Texture
    ''' <summary>
    ''' Depth surface for every off-screen pass, used together with myViewport.
    ''' </summary>
    Dim TargetZ As Surface
    Dim myEffect As Effect
    Dim h_transformH As EffectHandle ' Handle to the transform parameter of the effect
    Dim h_worldH As EffectHandle ' Handle to the world parameter of the effect
    Dim h_cameraH As EffectHandle ' Handle to the camera parameter of the effect
    Dim h_distanceH As EffectHandle ' Handle to the distance parameter of the effect
    ''' <summary>
    ''' Input texture slots for effect passes 1 and 2, reassigned before each pass.
    ''' </summary>
    Dim h_texture1H As EffectHandle
    Dim h_texture2H As EffectHandle

    Dim myEffect2 As Effect
    Dim h_transformH2 As EffectHandle ' Handle to the transform parameter of the effect
    Dim h_worldH2 As EffectHandle ' Handle to the world parameter of the effect
    Dim h_lightDirectionH2 As EffectHandle
    Dim h_viewDirectionH2 As EffectHandle

    'private declarations for post processing
    Dim oldViewport As Viewport
    ''' <summary>
    ''' Sized to the target control in InitializeDevicePostEffect; the off-screen passes render with
    ''' it.
    ''' </summary>
    Dim myViewport As Viewport
    ''' <summary>
    ''' The device's own back buffer and depth surface, restored after each off-screen pass so the
    ''' final composite lands on screen.
    ''' </summary>
    Dim oldBackBuffer As Surface
    Dim oldDepthBuffer As Surface
    Dim technique2 As EffectHandle

    Dim m_GraphicsObjects As GraphicsModelCollection

    ''' <summary>
    ''' Per-scene model index ranges; with IsMultiFrame set, DrawGraphicsObjectsText uses
    ''' CurrentSceneNumber to choose which range of top-level models gets labels.
    ''' </summary>
    Dim sceneFrames() As udtSceneFrame
    Dim TotalSceneFrames As Integer
    Public IsMultiFrame As Boolean
    Dim CurrentSceneNumber As Integer

#Region "New Meshes"
    ''' <summary>
    ''' Draws a model and all its children with a uniform mid-grey material. Lines, triangles and
    ''' children use the world matrix a1, while each mesh uses its own stored matrix and material.
    ''' The world matrix is set back to a1 at the end, so the caller sees the transform it passed
    ''' in.
    ''' </summary>
    Private Sub OneFrameOneGraphicsObjectRenderMouseHover(ByVal m As GraphicsModel, ByVal a1 As Matrix)

        Dim m_Material As Material = New Material

        m_Material.Ambient = System.Drawing.Color.FromArgb(255, 128, 128, 128)
        m_Material.Diffuse = System.Drawing.Color.FromArgb(255, 128, 128, 128)
        m_Material.Specular = System.Drawing.Color.FromArgb(255, 128, 128, 128)
        m_Material.Emissive = System.Drawing.Color.FromArgb(255, 128, 128, 128)

        m_D3DDev.Material = m_Material


        '1. line objects
        If m.Lines.Vertices.Count > 0 Then

            ' With lighting off, line colours come from the per-vertex diffuse values. Lighting is
            ' switched back on afterwards, so it is always on when this block ends.
            m_D3DDev.RenderState.Lighting = False
            m_D3DDev.SetStreamSource(0, m.Lines.VBLines, 0)
            m_D3DDev.VertexFormat = D3DFVF_XYZ Or D3DFVF_DIFFUSE
            m_D3DDev.Transform.World = a1
            m_D3DDev.SetTexture(0, Nothing)
            ' Each pair of vertices forms one segment; 10 vertices give 5 lines.
            m_D3DDev.DrawPrimitives(PrimitiveType.LineList, 1, m.Lines.Vertices.Count / 2)


            m_D3DDev.RenderState.Lighting = True

        End If

        '2. Meshes
        If m.Meshes.Size > 0 Then
            Dim EachMesh As Mesh

            Dim JJ As Integer

            ' Culling is disabled so both faces of each mesh are drawn; it is not restored here.
            m_D3DDev.RenderState.CullMode = Cull.None
            For JJ = 0 To m.Meshes.Size - 1

                EachMesh = m.Meshes(JJ)


                m_D3DDev.Transform.World = m.Meshes.CurrentMatrix(JJ)
                m_D3DDev.SetTexture(0, Nothing)

                ' This replaces the grey hover material, so the triangles drawn below use the last
                ' mesh's material. Each child call sets grey again on entry.
                m_D3DDev.Material = m.Meshes.CurrentMaterial(JJ)

                m_D3DDev.RenderState.AntiAliasedLineEnable = True
                EachMesh.DrawSubset(0)


                ' Alpha blending is left off after any mesh is drawn.
                m_D3DDev.RenderState.AlphaBlendEnable = False

            Next '2. Meshes

        End If

        '3. triangles
        If m.Triangles.Vertices.Count > 0 Then

            m_D3DDev.SetStreamSource(0, m.Triangles.VBTriangles, 0)
            m_D3DDev.VertexFormat = D3DFVF_XYZ Or D3DFVF_NORMAL Or D3DFVF_DIFFUSE

            m_D3DDev.Transform.World = a1
            m_D3DDev.SetTexture(0, Nothing)
            ' Every three vertices form one triangle; 12 vertices give 4 triangles.
            m_D3DDev.DrawPrimitives(PrimitiveType.TriangleList, 1, m.Triangles.Vertices.Count / 3)
        End If

        Dim mM As GraphicsModel

        '4. recursive call for children
        For Each mM In m.GraphicsObjects.Models
            ' Children get the same a1, not a matrix combined with their parent's meshes.
            OneFrameOneGraphicsObjectRenderMouseHover(mM, a1)
        Next
        m_D3DDev.Transform.World = a1
    End Sub

#End Region



    ' Draw all text, snap code and point location code in graphics object
    Private Sub DrawGraphicsObjectsText()

        Dim mm As GraphicsModel
        Dim i As Integer

        ' In multi-frame mode only the current scene's models are labelled. Below TotalSceneFrames
        ' the range Start..End is inclusive (Start 4, End 7 gives models 4 to 7). At
        ' TotalSceneFrames the range runs from Start to the last model, and above it nothing is
        ' drawn. sceneFrames must have an entry at index TotalSceneFrames.
        If IsMultiFrame Then
            If CurrentSceneNumber < TotalSceneFrames Then
                For i = sceneFrames(CurrentSceneNumber).StartModelNumber To sceneFrames(CurrentSceneNumber).EndModelNumber
                    mm = m_GraphicsObjects.Models(i)
                    DrawOneGraphicsObjectTextNew(mm)
                    DrawOneGraphicsObjectPointNew(mm)
                Next
            ElseIf CurrentSceneNumber = TotalSceneFrames Then
                For i = sceneFrames(CurrentSceneNumber).StartModelNumber To m_GraphicsObjects.Models.Count - 1
                    mm = m_GraphicsObjects.Models(i)
                    DrawOneGraphicsObjectTextNew(mm)
                    DrawOneGraphicsObjectPointNew(mm)
                Next
            End If
        Else
            ' Every top-level model is visited, and each call recurses through its subtree.
            For Each mm In m_GraphicsObjects.Models
                DrawOneGraphicsObjectTextNew(mm)
                DrawOneGraphicsObjectPointNew(mm)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Projects each label's two endpoints and their midpoint into view coordinates, then draws the
    ''' text at the midpoint. The Static locals are shared with the recursive calls, but the
    ''' recursion only starts after this loop ends, so the parent's loop counter is not disturbed.
    ''' </summary>
    Private Sub DrawOneGraphicsObjectText(ByVal m As GraphicsModel)
        Static i As Integer
        Static myangle As Double
        Static fraction As Double
        Static quadrant As Boolean


        Dim CheckPointOK As Boolean
        Static TextOK As Boolean
        Static v_x1 As Double 'translated text location in view coordinate system
        Static v_y1 As Double
        Static v_z1 As Double
        Static v_x2 As Double
        Static v_y2 As Double
        Static v_z2 As Double
        Static v_x3 As Double 'middle point
        Static v_y3 As Double
        Static v_z3 As Double


        Dim DXText As GraphicsTextCollection.DXText
        Dim mM As GraphicsModel

        'now render the graphics

        For i = 0 To m.Texts.Size - 1
            CheckPointOK = False
            DXText = m.Texts(i)
            ' Empty labels are skipped before any projection work.
            If DXText.text = "" Then GoTo NextItemi

            'now do it with math
            TextOK = TransformGlobal2Local2D(DXText.x1, DXText.y1, DXText.z1, v_x1, v_y1, v_z1) And TransformGlobal2Local2D(DXText.x2, DXText.y2, DXText.z2, v_x2, v_y2, v_z2) And TransformGlobal2Local2D((DXText.x1 + DXText.x2) / 2, (DXText.y1 + DXText.y2) / 2, (DXText.z1 + DXText.z2) / 2, v_x3, v_y3, v_z3)

            ' TextOK is True only if all three projections succeed; And (unlike AndAlso) still
            ' runs all three calls.
            If TextOK Then CheckPointOK = True
            If CheckPointOK = False Then GoTo NextItemi
            ' A zero-length projected segment has no direction, so the text is drawn unrotated
            ' with its own alignment.
            quadrant = Sqrt((v_x2 - v_x1) ^ 2 + (v_y2 - v_y1) ^ 2) > 0
            If Not quadrant Then
                myangle = 0
                Try
                    DisplayText(DXText.text, v_x3, v_y3, DXText.color, myangle, DXText.align, DXText.verticalAlignment)
                Catch
                End Try

            Else
                ' myangle flips the y axis (Height − y2 − (Height − y1) equals y1 − y2), while
                ' fraction uses raw screen y. When myangle lies in (π, 1.5π] the drawn angle gains
                ' π, and in (π/2, π) it loses π, turning the label by half a turn.
                myangle = CalCulateAngle2(v_x2 - v_x1, m_D3DDev.Viewport.Height - v_y2 - (m_D3DDev.Viewport.Height - v_y1))
                fraction = CalCulateAngle2(v_x2 - v_x1, v_y2 - v_y1)
                If myangle > PI And myangle <= PI * 1.5 Then
                    fraction = fraction + PI
                ElseIf myangle > PI / 2 And myangle < PI Then
                    fraction = fraction - PI
                End If
                Try
                    ' Rotated labels are always centred horizontally and bottom-aligned on the
                    ' midpoint, whatever the label's own alignment.
                    DisplayText(DXText.text, v_x3, v_y3, DXText.color, fraction, "C"c, "B"c)
                Catch
                End Try

            End If

NextItemi:
        Next i

        For Each mM In m.GraphicsObjects.Models
            DrawOneGraphicsObjectText(mM)
        Next
    End Sub

    ''' <summary>
    ''' Draws labels from screen positions and angles already stored in each DXText (Sx3, Sy3,
    ''' aAngle). Labels whose check flag is False are skipped, and check2 chooses forced
    ''' centre-bottom alignment over the label's own.
    ''' </summary>
    Private Sub DrawOneGraphicsObjectTextNew(ByVal m As GraphicsModel)
        Static i As Integer

        Dim DXText As GraphicsTextCollection.DXText
        Dim mM As GraphicsModel

        For i = 0 To m.Texts.Size - 1
            DXText = m.Texts(i)
            If DXText.text = "" Then GoTo NextItemi
            If DXText.check = True Then
                If Not DXText.check2 Then
                    Try
                        ' Exceptions from DisplayText are swallowed, so one failing label does not
                        ' stop the rest of the model or its children.
                        DisplayText(DXText.text, DXText.Sx3, DXText.Sy3, DXText.color, DXText.aAngle, DXText.align, DXText.verticalAlignment)
                    Catch
                    End Try

                Else
                    Try
                        DisplayText(DXText.text, DXText.Sx3, DXText.Sy3, DXText.color, DXText.aAngle, "C"c, "B"c)
                    Catch
                    End Try

                End If
            End If

NextItemi:
        Next i


        For Each mM In m.GraphicsObjects.Models
            DrawOneGraphicsObjectTextNew(mM)
        Next
    End Sub

    ''' <summary>
    ''' Draws every point whose check flag is set as one marker character, centred both ways on its
    ''' stored screen position (sx, sy) with depth sz, then recurses into children.
    ''' </summary>
    Private Sub DrawOneGraphicsObjectPointNew(ByVal m As GraphicsModel)
        Static i As Integer


        Dim punto As String
        Dim mM As GraphicsModel
        punto = Chr(149)

        'now render the points on frame
        For i = 0 To m.Points.Size - 1
            Dim MyPoint As GraphicsPointCollection.DX2dPoint = m.Points(i)
            If MyPoint.check Then
                Try

                    DisplayTextForPoint(punto, MyPoint.sx, MyPoint.sy, MyPoint.sz, MyPoint.color, 0, "C"c, "C"c)

                Catch
                End Try
            End If
        Next

        For Each mM In m.GraphicsObjects.Models
            DrawOneGraphicsObjectPointNew(mM)
        Next
    End Sub



    ''' <summary>
    ''' The numeric SetTextureStageState calls are partly overridden below. The net effect is that
    ''' stage 0 outputs the texture colour alone, with texture coordinates generated from the
    ''' camera-space reflection vector.
    ''' </summary>
    Public Sub SetMetallicTextureParameters()


        m_D3DDev.SetTextureStageState(0, TextureStageStates.ColorOperation, 8)

        m_D3DDev.SetTextureStageState(0, TextureStageStates.ColorArgument1, 2)
        m_D3DDev.SetTextureStageState(0, TextureStageStates.ColorArgument2, 1)

        m_D3DDev.SamplerState(0).MinFilter = TextureFilter.Linear
        m_D3DDev.SamplerState(0).MagFilter = TextureFilter.Linear

        m_D3DDev.SamplerState(0).AddressU = TextureAddress.Mirror
        m_D3DDev.SamplerState(0).AddressV = TextureAddress.MirrorOnce
        m_D3DDev.SamplerState(0).AddressW = TextureAddress.Clamp

        ' This replaces the colour operation set numerically at the top, so the result is no
        ' longer combined with diffuse.
        m_D3DDev.TextureState(0).ColorOperation = TextureOperation.SelectArg1
        m_D3DDev.TextureState(0).ColorArgument1 = TextureArgument.TextureColor

        ' Coordinates come from the per-vertex reflection vector instead of the mesh's UVs, so the
        ' mapped texture moves with the view direction.
        m_D3DDev.TextureState(0).TextureCoordinateIndex = TextureCoordinateIndex.CameraSpaceReflectionVector


        ' A four-component texture transform is enabled, so the device's texture matrix for stage
        ' 0 is applied to the generated coordinates.
        m_D3DDev.TextureState(0).TextureTransform = TextureTransform.Count4
    End Sub

    ''' <summary>
    ''' Sets the same stage-0 and sampler states as SetMetallicTextureParameters, so either method
    ''' fully replaces the other's setup. Here the mesh's own UVs are used unchanged, addressing
    ''' wraps, and the texture is modulated by diffuse.
    ''' </summary>
    Public Sub SetNonMetallicTexturePamateters()

        m_D3DDev.SetTextureStageState(0, TextureStageStates.ColorOperation, 8)

        m_D3DDev.SetTextureStageState(0, TextureStageStates.ColorArgument1, 2)
        m_D3DDev.SetTextureStageState(0, TextureStageStates.ColorArgument2, 1)

        m_D3DDev.SamplerState(0).MinFilter = TextureFilter.Linear
        m_D3DDev.SamplerState(0).MagFilter = TextureFilter.Linear

        m_D3DDev.SamplerState(0).AddressU = TextureAddress.Wrap
        m_D3DDev.SamplerState(0).AddressV = TextureAddress.Wrap
        m_D3DDev.SamplerState(0).AddressW = TextureAddress.Wrap

        m_D3DDev.TextureState(0).ColorArgument1 = TextureArgument.TextureColor
        m_D3DDev.TextureState(0).ColorArgument2 = TextureArgument.Diffuse
        m_D3DDev.TextureState(0).ColorOperation = TextureOperation.Modulate

        m_D3DDev.TextureState(0).TextureCoordinateIndex = TextureCoordinateIndex.PassThru
        m_D3DDev.TextureState(0).TextureTransform = TextureTransform.Disable

    End Sub

    ''' <summary>
    ''' Resets the world matrix to identity and aims directional light 0 from the eye toward the
    ''' focus. Perspective views get a darker ambient plus point light 1 at the eye; in orthographic
    ''' mode light 1 is left as it was.
    ''' </summary>
    Public Sub DoLighting()
        Dim NewMatrix As Microsoft.DirectX.Matrix = Matrix.Identity

        ' Focus minus eye; for eye (0,0,10) and focus (0,0,0), distance is 10 and the direction is
        ' (0,0,−1).
        Dim vecDir As New Microsoft.DirectX.Vector3(-(m_Eye.X - m_Focus.X), -(m_Eye.Y - m_Focus.Y), -(m_Eye.Z - m_Focus.Z))
        Dim distance As Single = vecDir.Length
        vecDir.Normalize()

        m_D3DDev.Transform.World = NewMatrix
        m_D3DDev.RenderState.Lighting = True 'inside user control

        m_D3DDev.Lights(0).Enabled = True
        m_D3DDev.Lights(0).Type = LightType.Directional
        If m_OrthoView Then
            m_D3DDev.Lights(0).Ambient = System.Drawing.Color.FromArgb(255, 128, 128, 128)
            m_D3DDev.Lights(0).Diffuse = System.Drawing.Color.FromArgb(255, 128, 128, 128)
            m_D3DDev.Lights(0).Specular = System.Drawing.Color.FromArgb(255, 128, 128, 128)
            m_D3DDev.Lights(0).Direction = vecDir
        Else
            m_D3DDev.Lights(0).Ambient = System.Drawing.Color.FromArgb(255, 64, 64, 64)
            m_D3DDev.Lights(0).Diffuse = System.Drawing.Color.FromArgb(255, 128, 128, 128)
            m_D3DDev.Lights(0).Specular = System.Drawing.Color.FromArgb(255, 128, 128, 128)
            m_D3DDev.Lights(0).Direction = vecDir
        End If

        If m_OrthoView = False Then

            m_D3DDev.Lights(1).Enabled = True
            m_D3DDev.Lights(1).Type = LightType.Point
            m_D3DDev.Lights(1).Position = New Vector3(m_Eye.X, m_Eye.Y, m_Eye.Z)
            ' The range is twice the structure diagonal, and the check below lifts it to at least
            ' 1.1× the eye–focus distance. With diagonal 10 and distance 25, the range becomes
            ' 27.5, not 20. Cone angles and falloff only affect spot lights; Attenuation0 = 1
            ' gives constant intensity within range.
            m_D3DDev.Lights(1).Range = m_StructureSize.GetDiagonal * 2
            m_D3DDev.Lights(1).InnerConeAngle = 0.5
            m_D3DDev.Lights(1).OuterConeAngle = 1
            m_D3DDev.Lights(1).Falloff = 1
            m_D3DDev.Lights(1).Attenuation0 = 1

            'safty check
            If m_D3DDev.Lights(1).Range < distance * 1.1 Then m_D3DDev.Lights(1).Range = distance * 1.1
        End If

    End Sub

    ' Set custom settings for my effect.
    Private Function MyEffectSettings() As Boolean
        ' When both flags are set, pushes world×view×projection and the current world matrix into
        ' the effect. CommitChanges makes the new values reach a pass that is already active. No
        ' return value is assigned, so it returns the default False on every path.
        Dim myworld As Microsoft.DirectX.Matrix = Matrix.Identity
        If DXEdgeDetection And PixelShaderSupported Then
            myworld = m_D3DDev.Transform.World
            myEffect.SetValue(h_transformH, m_D3DDev.Transform.World * m_D3DDev.Transform.View * m_D3DDev.Transform.Projection)

            myEffect.SetValue(h_worldH, myworld)

            myEffect.CommitChanges()

        End If
    End Function
    ''' <summary>
    ''' Runs one post-processed frame through four effect passes inside a single Begin/End. Pass 0
    ''' draws the scene into target1 and target2. Pass 1 runs twice over a full-screen quad, turning
    ''' target1 into target3 and target2 into target1. Pass 2 composites target3 and target1 onto
    ''' the real back buffer, and the frame is then presented.
    ''' </summary>
    Public Sub OneFrameRenderPostEffect()

        Dim camara As Vector4 ' the camara vector is a (vec4) in the effects file
        Dim distancia As Single 'the distance is a float in the effects file

        Dim myworld As Matrix = Matrix.Identity

        ' Check and save the old and new values
        If oldBackBuffer IsNot Nothing Then oldBackBuffer.Dispose()
        If oldDepthBuffer IsNot Nothing Then oldDepthBuffer.Dispose()
        oldBackBuffer = m_D3DDev.GetBackBuffer(0, 0, BackBufferType.Mono)
        oldDepthBuffer = m_D3DDev.DepthStencilSurface
        oldViewport = m_D3DDev.Viewport

        ' Draw the objects that will be affected by the effect
        m_D3DDev.RenderState.AntiAliasedLineEnable = True


        myEffect.Begin(FX.None)

        oldViewport = m_D3DDev.Viewport

        ' Multiple render targets: pass 0 writes target1 at index 0 and target2 at index 1, with
        ' slots 2 and 3 unbound. It uses TargetZ and myViewport so the off-screen size matches.
        SetTextureTarget(0, target1)
        SetTextureTarget(1, target2)
        m_D3DDev.SetRenderTarget(2, Nothing)
        m_D3DDev.SetRenderTarget(3, Nothing)
        m_D3DDev.DepthStencilSurface = TargetZ

        m_D3DDev.Viewport = myViewport
        m_D3DDev.BeginScene()
        m_D3DDev.Clear(ClearFlags.ZBuffer Or ClearFlags.Target, System.Drawing.Color.White.ToArgb(), 1.0F, 0)

        myworld = m_D3DDev.Transform.World
        camara.X = m_Eye.X
        camara.Y = m_Eye.Y
        camara.Z = m_Eye.Z
        camara.W = 1

        ' Same eye-to-focus length that DoLighting computes; eye (3,4,0) with focus at the origin
        ' gives 5.
        distancia = Sqrt((m_Eye.X - m_Focus.X) ^ 2 + (m_Eye.Y - m_Focus.Y) ^ 2 + (m_Eye.Z - m_Focus.Z) ^ 2)
        ' The world matrix is read here, before it is set to identity below, so the shader
        ' receives the transform that was current on entry.
        myEffect.SetValue(h_transformH, m_D3DDev.Transform.World * m_D3DDev.Transform.View * m_D3DDev.Transform.Projection)
        myEffect.SetValue(h_worldH, myworld)
        myEffect.SetValue(h_cameraH, camara)
        myEffect.SetValue(h_distanceH, distancia)

        ' Call CommitChanges() to make sure the values are saved
        myEffect.CommitChanges()

        myEffect.BeginPass(0)

        Dim DontMove As Matrix = Matrix.Identity

        m_D3DDev.SetStreamSource(0, vbSAFETriangle, 0)
        m_D3DDev.VertexFormat = D3DFVF_XYZ Or D3DFVF_NORMAL Or D3DFVF_DIFFUSE

        m_D3DDev.Transform.World = DontMove
        m_D3DDev.SetTexture(0, Nothing)
        m_D3DDev.RenderState.AlphaBlendEnable = True
        ' Everything Render draws while pass 0 is active goes into target1 and target2.
        Render() 'draw the graphics objects
        m_D3DDev.RenderState.AlphaBlendEnable = False

        ' The lights and identity world set here apply to draws issued after this point, not to
        ' the scene just rendered.
        DoLighting() ' called by render state

        myEffect.EndPass()
        m_D3DDev.EndScene()
        m_D3DDev.Viewport = oldViewport

        ' The original back buffer and depth surface are restored so that the next
        ' SetTextureTarget swaps from a known state.
        m_D3DDev.SetRenderTarget(0, oldBackBuffer)
        m_D3DDev.SetRenderTarget(1, Nothing)
        m_D3DDev.SetRenderTarget(2, Nothing)
        m_D3DDev.SetRenderTarget(3, Nothing)
        m_D3DDev.DepthStencilSurface = oldDepthBuffer

        'draw black version
        oldViewport = m_D3DDev.Viewport

        ' First run of pass 1: reads target1 and writes target3, which was cleared to black.
        SetTextureTarget(0, target3)
        m_D3DDev.SetRenderTarget(1, Nothing)
        m_D3DDev.SetRenderTarget(2, Nothing)
        m_D3DDev.SetRenderTarget(3, Nothing)
        m_D3DDev.DepthStencilSurface = TargetZ
        m_D3DDev.Viewport = myViewport
        m_D3DDev.BeginScene()
        m_D3DDev.Clear(ClearFlags.ZBuffer Or ClearFlags.Target, System.Drawing.Color.Black.ToArgb(), 1.0F, 0)
        myEffect.SetValue(h_texture1H, target1)
        myEffect.CommitChanges()
        myEffect.BeginPass(1)
        quad.DrawSubset(0)
        myEffect.EndPass()
        m_D3DDev.EndScene()
        m_D3DDev.Viewport = oldViewport
        m_D3DDev.SetRenderTarget(0, oldBackBuffer)
        m_D3DDev.SetRenderTarget(1, Nothing)
        m_D3DDev.SetRenderTarget(2, Nothing)
        m_D3DDev.SetRenderTarget(3, Nothing)
        m_D3DDev.DepthStencilSurface = oldDepthBuffer

        'draw white version
        oldViewport = m_D3DDev.Viewport

        ' Second run of pass 1: reads target2 and writes into target1, overwriting pass 0's
        ' output, which target3 has already consumed.
        SetTextureTarget(0, target1)
        m_D3DDev.SetRenderTarget(1, Nothing)
        m_D3DDev.SetRenderTarget(2, Nothing)
        m_D3DDev.SetRenderTarget(3, Nothing)
        m_D3DDev.DepthStencilSurface = TargetZ
        m_D3DDev.Viewport = myViewport
        m_D3DDev.BeginScene()
        m_D3DDev.Clear(ClearFlags.ZBuffer Or ClearFlags.Target, System.Drawing.Color.Black.ToArgb(), 1.0F, 0)

        myEffect.SetValue(h_texture1H, target2)
        myEffect.CommitChanges()
        myEffect.BeginPass(1)

        quad.DrawSubset(0)

        myEffect.EndPass()
        m_D3DDev.EndScene()

        m_D3DDev.Viewport = oldViewport
        m_D3DDev.SetRenderTarget(0, oldBackBuffer)
        m_D3DDev.SetRenderTarget(1, Nothing)
        m_D3DDev.SetRenderTarget(2, Nothing)
        m_D3DDev.SetRenderTarget(3, Nothing)
        m_D3DDev.DepthStencilSurface = oldDepthBuffer

        'composite
        m_D3DDev.Clear(ClearFlags.ZBuffer Or ClearFlags.Target, 0, 1.0F, 0)
        m_D3DDev.BeginScene()

        myEffect.SetValue(h_texture1H, target3)
        myEffect.SetValue(h_texture2H, target1)


        myEffect.BeginPass(2)

        quad.DrawSubset(0)

        myEffect.EndPass()

        ' End closes the effect opened before pass 0; EndScene and PresentDevice follow, so the
        ' composite reaches the screen.
        myEffect.End()

        m_D3DDev.EndScene()

        PresentDevice()


    End Sub

    ''' <summary>
    ''' Binds mip level 0 of a texture as a render target. Disposing the local Surface releases only
    ''' this method's reference, while the device holds the one it was given.
    ''' </summary>
    Private Sub SetTextureTarget(ByVal index As Integer, ByVal tex As Texture)
        Using s As Surface = tex.GetSurfaceLevel(0)
            m_D3DDev.SetRenderTarget(index, s)
        End Using
    End Sub

    ''' <summary>
    ''' Replaces the view matrix only; m_Eye and m_Focus, which lighting and the effect still use,
    ''' are not updated.
    ''' </summary>
    Public Sub ChangeView(ByVal inMatrix As Matrix)
        m_D3DDev.Transform.View = inMatrix
    End Sub

    ''' <summary>
    ''' Builds the same matrix as Scaling × RotationX × RotationY × RotationZ × Translation in
    ''' Direct3D's row-vector order, with angles in radians. With all angles 0 and every scale 2,
    ''' the result is a diagonal of 2s with the position in row 4. M14, M24 and M34 stay at the
    ''' structure's default 0.
    ''' </summary>
    Public Sub moveObj(ByVal scalaX As Single, ByVal scalaY As Single, ByVal scalaZ As Single, ByVal angleX As Single, ByVal angleY As Single, ByVal angleZ As Single, ByVal posX As Single, ByVal posY As Single, ByVal posZ As Single)
        'build matrix directly. version for Managed DirectX
        Dim mTransf As Matrix
        Dim cx As Single = Cos(angleX)
        Dim cy As Single = Cos(angleY)
        Dim cz As Single = Cos(angleZ)
        Dim sx As Single = Sin(angleX)
        Dim sy As Single = Sin(angleY)
        Dim sz As Single = Sin(angleZ)

        mTransf.M11 = scalaX * cy * cz

        mTransf.M12 = scalaX * cy * sz

        mTransf.M13 = -(scalaX * sy)

        mTransf.M21 = -(scalaY * cx * sz) + (scalaY * sx * sy * cz)

        mTransf.M22 = (scalaY * cx * cz) + (scalaY * sx * sy * sz)

        mTransf.M23 = scalaY * sx * cy

        mTransf.M31 = scalaZ * sx * sz + (scalaZ * cx * sy * cz)

        mTransf.M32 = -(scalaZ * sx * cz) + (scalaZ * cx * sy * sz)

        mTransf.M33 = scalaZ * cx * cy


        mTransf.M41 = posX

        mTransf.M42 = posY

        mTransf.M43 = posZ

        mTransf.M44 = 1
        m_D3DDev.SetTransform(Direct3D.TransformType.World, mTransf)


    End Sub

    ''' <summary>
    ''' Needs hardware adapter 0 to report pixel shader version 2 or higher; otherwise it shows a
    ''' message and returns the default False. It then creates the device, sizes the viewport,
    ''' captures the default surfaces, creates the effect and geometry, and sets the view,
    ''' projection and fonts.
    ''' </summary>
    Private Function InitializeDevicePostEffect(ByVal Target As System.Windows.Forms.Control, ByVal win As PresentParameters) As Boolean
        Dim fc As Single
        Dim deviceCaps As Caps
        Dim RhoZ As Single
        Dim RhoX As Single
        Dim StringDirectionFormat As Drawing.StringFormat
        Dim FieldOfView As Double
        deviceCaps = Manager.GetDeviceCaps(0, DeviceType.Hardware)
        If deviceCaps.PixelShaderVersion.Major < 2 Then
            MsgBox("Graphics card does not support pixel shader version 2.0.")
            Exit Function
        End If


        createDevice(0, 0, 32, Target.Handle, True)

        ' Only MaxZ, Width and Height are set; X, Y and MinZ keep the structure's default 0.
        myViewport.MaxZ = 1
        myViewport.Width = Target.Width
        myViewport.Height = Target.Height


        oldBackBuffer = m_D3DDev.GetBackBuffer(0, 0, BackBufferType.Mono)
        oldDepthBuffer = m_D3DDev.DepthStencilSurface
        CreateEffect()

        loadGeometry()
        m_D3DDev.Transform.View = LookAt(m_Eye, m_Focus)


        FieldOfView = PI / 4
        ' RhoX = 1/tan(π/8) ≈ 2.414. For 800×600, fc = 1.811, so l,r = ∓0.552 and bo,t = ∓0.414.
        ' Recomputing RhoX from fc gives back the original value.
        RhoX = 1.0 / Tan(FieldOfView / 2.0)
        fc = RhoX * Target.Height / Target.Width
        RhoX = fc * Target.Width / Target.Height

        Dim l As Single = -1.0 / fc
        Dim r As Single
        Dim t As Single
        Dim bo As Single
        r = 1.0 / fc
        t = 1.0 / RhoX
        bo = -1.0 / RhoX

        ' fc is reused here as the far plane, and RhoZ is passed as the near plane to
        ' PerspectiveOffCenterRH.
        fc = GetSuitableEyeDistanceFromFocus(RhoZ)
        m_D3DDev.Transform.Projection = Matrix.PerspectiveOffCenterRH(l, r, bo, t, RhoZ, fc)
        m_D3DDev.Transform.World = Matrix.Identity


        InitializeFonts(m_FontHeight, m_FontName)


        StringDirectionFormat = New Drawing.StringFormat()
        StringDirectionFormat.Alignment = Drawing.StringAlignment.Center
        StringDirectionFormat.LineAlignment = Drawing.StringAlignment.Center


        ' Start time taken from the system tick count.
        lastFrameUpdate = Environment.TickCount() ' reset start time
        Return True

    End Function

    ' Initialize the fonts object.
    Public Function InitializeFonts(ByVal FontHeight As Single, ByVal FontName As String) As Boolean
        ' Each existing Direct3D font is disposed before being replaced. The System.Drawing fonts
        ' are needed only while constructing their Direct3D counterparts, so Using releases them
        ' straight away.
        m_FontHeight = FontHeight
        m_FontName = FontName
        If fntOut IsNot Nothing Then fntOut.Dispose()
        If PointFont IsNot Nothing Then PointFont.Dispose()
        If sfntOut IsNot Nothing Then sfntOut.Dispose()
        Using sysFont As New Drawing.Font(FontName, m_FontHeight, Drawing.FontStyle.Bold)
            fntOut = New Direct3D.Font(m_D3DDev, sysFont)
        End Using
        Using sysFont As New Drawing.Font("Arial", 20, Drawing.FontStyle.Bold)
            PointFont = New Direct3D.Font(m_D3DDev, sysFont)
        End Using

        Using sysFont As New Drawing.Font(m_SnapFontName, FontSizeForSnapAndDrafting, Drawing.FontStyle.Bold)
            sfntOut = New Direct3D.Font(m_D3DDev, sysFont)
        End Using


    End Function

#End Region

    ''' <summary>
    ''' Loads shader2.fx from the application's startup folder, selects technique 0, and looks up
    ''' four top-level parameters by name. Compile messages go into effectCompileErrors, which is
    ''' not examined here.
    ''' </summary>
    Private Sub CreateEffect2()
        ' Compile the effect file from the disk.
        Dim effectCompileErrors As String ' This will store any errors that are found
        myEffect2 = Effect.FromFile(m_D3DDev, Application.StartupPath + "\shader2.fx", Nothing, Nothing, "", ShaderFlags.None, Nothing, effectCompileErrors)

        ' Set the technique to use inside the .fx file
        technique2 = myEffect2.GetTechnique(0)

        myEffect2.Technique = technique2

        ' Get the handles of all the parameters and get the actual EffectHandle
        ' by passing a null value to the second parameter

        h_transformH2 = myEffect2.GetParameter(Nothing, "transform")
        h_worldH2 = myEffect2.GetParameter(Nothing, "world")

        h_lightDirectionH2 = myEffect2.GetParameter(Nothing, "LightDirection")
        h_viewDirectionH2 = myEffect2.GetParameter(Nothing, "ViewDirection")

    End Sub


End Class
