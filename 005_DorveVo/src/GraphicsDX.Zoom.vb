' Camera and projection control for a Direct3D view drawn in a PictureBox: mouse-drag orbiting of
' the eye around the focus, zoom to a dragged rectangle, zoom back to a saved state, and
' mouse-wheel zoom about the cursor, each in an orthographic path (m_OrthoView 3 or 4) or a
' perspective path. The zoom methods share one state: DXZoomWidth and DXZoomHeight give the
' frustum size, ZoomFactorX is DXZoomWidth divided by the control width, and DXProjection and
' DyProjection hold the view-centre shift as a fraction of the control size. Each zoom builds an
' off-centre projection from that state, hands it to ChangeProjection and writes the state back. A
' zoom-window call saves the state first, into ByRef arguments or the m_DXPrevious fields, so a
' matching zoom-previous call can rebuild it. Screen-space lists of point symbols and text
' placements are also prepared here after the camera moves.
Option Strict Off
Option Explicit On

Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D
Imports System.Math


Partial Public Class GraphicsDX
    Implements IDisposable

#Region " Camera Related Fields "

    ''' <summary>
    ''' Read by PerformDynamicRotation to choose between its two offset branches; both branches
    ''' compute the same eye-minus-focus offsets.
    ''' </summary>
    Private IsUserPlaneActive As Boolean

    ''' <summary>
    ''' Set to True by SetNewPresentParameter together with the windowed present parameters.
    ''' </summary>
    Private bWindowed As Boolean

    ''' <summary>
    ''' These five fields hold the zoom state that the three-argument PerformZoomWindow captures
    ''' just before it zooms. The parameterless PerformZoomPreviousOrtho and PerformZoomPrevious3D
    ''' read them to rebuild that projection.
    ''' </summary>
    Private m_DXPreviousCurrentDX As Single
    Private m_DXPreviousCurrentDY As Single
    Private m_DXPreviousHeight As Single
    Private m_DXPreviousWidth As Single
    Private m_DXPreviousZoomFactor As Single

    ''' <summary>
    ''' Filled by SetNewPresentParameter: windowed, copy swap effect, one back buffer sized to the
    ''' target's client area.
    ''' </summary>
    Private m_PresentParameters As Microsoft.DirectX.Direct3D.PresentParameters

#End Region


#Region " Camera Related Functions - public "

#Region " Rotation Function "

    ''' <summary>
    ''' Orbits the eye around FocusPosition at a fixed distance. The eye-minus-focus offset is
    ''' turned into an azimuth Phi from its X and Y parts and a polar angle Theta from Z against the
    ''' XY length. The mouse movement since mouse-down then shifts both angles, the eye is rebuilt
    ''' from spherical coordinates, and the resulting view goes to ChangeView. A drag across the
    ''' full control width or height turns the view by PI/2.
    ''' </summary>
    Public Function PerformDynamicRotation(ByVal picDX As PictureBox, ByVal EX As Integer, ByVal EY As Integer, ByVal MouseDownX As Double, ByVal MouseDownY As Double) As Boolean

        Dim vEye As Vector3 = EyePosition

        'calculate new eye with current focus based on mouse down position and mouse current pos.

        Dim R_EF As Double = Math.Sqrt((vEye.X - FocusPosition.X) ^ 2 + (vEye.Y - FocusPosition.Y) ^ 2 + (vEye.Z - FocusPosition.Z) ^ 2)

        Dim Theta_Angle As Double

        Dim Phi_new_angle As Double

        Dim old_theta_angle As Double

        Dim XDistanceFromFocustoEyeProjected As Double
        Dim YDistanceFromFocustoEyeProjected As Double
        Dim ZDistanceFromFocustoEye As Double

        Dim XUserPlaneDistance As Double
        Dim YUserPlaneDistance As Double
        Dim ZUserPlaneDistance As Double

        Dim ReturningValue As Boolean

        Dim Re As Double

        If IsUserPlaneActive = True Then

            XUserPlaneDistance = -FocusPosition.X + vEye.X
            YUserPlaneDistance = -FocusPosition.Y + vEye.Y
            ZUserPlaneDistance = -FocusPosition.Z + vEye.Z
            XDistanceFromFocustoEyeProjected = XUserPlaneDistance
            YDistanceFromFocustoEyeProjected = YUserPlaneDistance
            ZDistanceFromFocustoEye = ZUserPlaneDistance

        Else

            XDistanceFromFocustoEyeProjected = vEye.X - FocusPosition.X
            YDistanceFromFocustoEyeProjected = vEye.Y - FocusPosition.Y
            ZDistanceFromFocustoEye = vEye.Z - FocusPosition.Z

        End If

        ' Re is the length of the offset projected on the XY plane. Together with the Z offset it
        ' gives the polar angle.
        Re = Math.Sqrt(XDistanceFromFocustoEyeProjected ^ 2 + YDistanceFromFocustoEyeProjected ^ 2)

        Theta_Angle = 0

        Try
            Theta_Angle = Math.Acos(ZDistanceFromFocustoEye / R_EF)
        Catch e As Exception
            Phi_new_angle = Phi_new_angle
        End Try
        old_theta_angle = Theta_Angle
        Phi_new_angle = CalCulateAngle2(XDistanceFromFocustoEyeProjected, YDistanceFromFocustoEyeProjected)
        Theta_Angle = CalCulateAngle2(ZDistanceFromFocustoEye, Re)
        old_theta_angle = Theta_Angle


        ' For example, with a control 800 wide and the mouse moved 200 pixels left of the down
        ' point, (MouseDownX - EX) is 200, so Phi grows by 200/800*PI/2 = PI/8. Moving the mouse
        ' down lowers Theta in the same proportion of the control height.
        Phi_new_angle = Phi_new_angle + (MouseDownX - EX) / picDX.Width * PI / 2
        Theta_Angle = Theta_Angle - (EY - MouseDownY) / picDX.Height * PI / 2

        ' A Theta at or below -PI is replaced by the negated pre-drag angle. Since Cos(-t) =
        ' Cos(t) and Abs(Sin(-t)) = Abs(Sin(t)), that places the eye exactly where the pre-drag
        ' Theta would.
        If Theta_Angle <= -(PI) Then
            Theta_Angle = -old_theta_angle
        End If

        If Theta_Angle >= (PI) Then
            Phi_new_angle = Phi_new_angle
        End If

        If IsUserPlaneActive = True Then

            ' This is the spherical-to-Cartesian step. Abs(Sin(Theta)) keeps the XY direction set
            ' by Phi alone, even when Theta is negative or beyond PI. For example, R_EF 10, Theta
            ' PI/2 and Phi 0 put the eye at focus + (10, 0, 0).
            XDistanceFromFocustoEyeProjected = R_EF * Abs(Sin(Theta_Angle)) * Cos(Phi_new_angle)
            YDistanceFromFocustoEyeProjected = R_EF * Abs(Sin(Theta_Angle)) * Sin(Phi_new_angle)
            ZDistanceFromFocustoEye = R_EF * Cos(Theta_Angle)
            vEye.X = FocusPosition.X + XDistanceFromFocustoEyeProjected
            vEye.Y = FocusPosition.Y + YDistanceFromFocustoEyeProjected
            vEye.Z = FocusPosition.Z + ZDistanceFromFocustoEye
        Else


            'calculate views vectors based on new eye position
            vEye.X = FocusPosition.X + R_EF * Abs(Sin(Theta_Angle)) * Cos(Phi_new_angle)

            vEye.Y = FocusPosition.Y + R_EF * Abs(Sin(Theta_Angle)) * Sin(Phi_new_angle)

            vEye.Z = FocusPosition.Z + R_EF * Cos(Theta_Angle)
        End If

        Dim EyeTemp As Vector3 = vEye

        Dim FocusTemp As Vector3 = FocusPosition

        Dim Mvtemp As New Matrix

        ' The view matrix comes from the new eye and the unchanged focus, and it is applied before
        ' EyePosition is updated.
        Mvtemp = LookAt(EyeTemp, FocusTemp)

        ChangeView(Mvtemp)

        EyePosition = vEye
        FocusPosition = FocusPosition
        Return ReturningValue
    End Function

    '*****use an specific screen point for 2d dynamic rotation*****
    Public Function DynamicRotationAtSpecificScreenPoint(ByVal picDX As PictureBox, _
                                                         ByVal EX As Integer, _
                                                         ByVal EY As Integer, _
                                                         ByVal MouseDownX As Double, _
                                                         ByVal MouseDownY As Double, _
                                                         ByVal ScreenEx As Integer, _
                                                         ByVal ScreenEy As Integer _
                                                        ) As Boolean
        ' Runs the same orbit math as PerformDynamicRotation, but only when m_OrthoView is 0; any
        ' other view returns False at once. It builds the view with LookAtRH and an explicit up
        ' vector, then re-sorts only the 3D objects for the new eye.
        If m_OrthoView <> 0 Then
            Return False '*****now do not use the ortho rotation for moving pan in vector control.
        End If

        Dim R_EF As Double

        'for the current screen point
        '-------------------------------
        'get the camera position
        Dim vEye As Vector3 = EyePosition
        Dim vFocus As Vector3 = FocusPosition

        'determine the distance between Eye and Focus
        R_EF = Math.Sqrt((vEye.X - vFocus.X) ^ 2 + (vEye.Y - vFocus.Y) ^ 2 + (vEye.Z - vFocus.Z) ^ 2)

        Dim dx As Double = vEye.X - vFocus.X
        Dim dy As Double = vEye.Y - vFocus.Y
        Dim dz As Double = vEye.Z - vFocus.Z

        Dim RHypotenuse As Double = Math.Sqrt((dx) ^ 2 + (dy) ^ 2)


        Dim Theta_Angle As Double = 0

        Try
            ' The Acos result is overwritten by the CalCulateAngle2 value below, which is what the
            ' drag offsets are applied to.
            Theta_Angle = Math.Acos(dz / R_EF)
        Catch e As Exception
        End Try
        Dim old_theta_angle As Double = Theta_Angle
        Dim Phi_new_angle As Double = CalCulateAngle2(CDbl(vEye.X - vFocus.X), CDbl(vEye.Y - vFocus.Y))
        Theta_Angle = CalCulateAngle2(dz, RHypotenuse)
        old_theta_angle = Theta_Angle

        Phi_new_angle = Phi_new_angle + (MouseDownX - EX) / picDX.Width * PI / 2
        Theta_Angle = Theta_Angle - (EY - MouseDownY) / picDX.Height * PI / 2

        If Theta_Angle <= -(PI) Then
            Theta_Angle = -old_theta_angle
        End If

        If Theta_Angle >= (PI) Then
            Phi_new_angle = Phi_new_angle
        End If

        'Using the spherical system conversion formulas
        vEye.X = vFocus.X + R_EF * Abs(Sin(Theta_Angle)) * Cos(Phi_new_angle)
        vEye.Y = vFocus.Y + R_EF * Abs(Sin(Theta_Angle)) * Sin(Phi_new_angle)
        vEye.Z = vFocus.Z + R_EF * Cos(Theta_Angle)

        'now rotate the model around the current screen point
        '----------------------------------------------------
        'distance between the eyes are alwasy constant

        'first, put the camera toward the screen point to rotate.

        '*****get up direction vector
        Dim VUp As Vector3
        ' The method has already returned for every non-zero m_OrthoView, so the Z-up vector is
        ' the one used here.
        If m_OrthoView = 3 Then
            VUp = New Vector3(0, 1, 0) 'x normal plane
        Else
            VUp = New Vector3(0, 0, 1) 'y normal plane
        End If
        Dim Mvtemp As New Matrix

        ' LookAtRH is right-handed, matching the OrthoOffCenterRH and PerspectiveOffCenterRH
        ' projections that the zoom methods build.
        Mvtemp = Matrix.LookAtRH(vEye, vFocus, VUp)
        ChangeView(Mvtemp)

        EyePosition = vEye
        FocusPosition = vFocus

        ' Runs after EyePosition and FocusPosition are stored. It passes True for 3D and False for
        ' 2D, so text placements are not rebuilt by a rotation.
        PrepareSortedList(True, False)
    End Function

    ''' <summary>
    ''' Each flag independently selects a rebuild. The 3D list is sorted by m_GraphicsObjects
    ''' against the m_Eye coordinates, and the 2D list comes from PrepareTextPointList. With both
    ''' flags False nothing happens.
    ''' </summary>
    Public Function PrepareSortedList(ByVal Sort3DObjects As Boolean, ByVal Sort2DObjects As Boolean) As Boolean
        '*****Transforming screen coordinate matrix

        If Sort3DObjects = True Then
            'prepare 3d data list
            m_GraphicsObjects.PrepareSortedList(m_Eye.X, m_Eye.Y, m_Eye.Z)
        End If
        If Sort2DObjects = True Then
            'prepare 2d data list
            PrepareTextPointList()

        End If
    End Function

    '*****prepare temporary triangle list for one point symbol object
    Private Function PrepareOnePointList(ByVal m As GraphicsModel) As Boolean
        ' Turns every point of model m into a small filled hexagon in screen space, then recurses
        ' into the child models depth-first. Each point is projected once, and six triangles fan
        ' out from the projected centre at its projected depth.
        Dim nVertex As Integer
        Dim ii As Integer
        Dim vertexNum As Integer
        ' Only half of this value is used as the hexagon radius, so its corners lie 3 pixels from
        ' the centre.
        Dim radius As Double = 6

        Dim item As GraphicsPointCollection.DX2dPoint

        For nVertex = 0 To m.Points.Size - 1
            item = m.Points.Item(nVertex)

            '*****project 2d coordinate from real world to screen
            Dim xpscreenP As Double
            Dim ypscreenP As Double
            Dim zpscreenP As Double
            TransformRealToScreen(item.x1, item.y1, item.z1, xpscreenP, ypscreenP, zpscreenP)

            ' Triangle ii uses the centre plus the corners at angles (ii-1)*60 and ii*60 degrees.
            ' For ii = 1 those corners are (x+3, y) and (x+1.5, y+2.598), and ii = 6 closes the
            ' ring at 360 degrees.
            vertexNum = 6
            Dim firstx As Double = xpscreenP
            Dim firsty As Double = ypscreenP
            Dim firstz As Double = zpscreenP
            For ii = 1 To vertexNum
                Dim xp1screen As Double = xpscreenP + (radius / 2) * Cos((2 * PI / vertexNum) * (ii - 1))
                Dim yp1screen As Double = ypscreenP + (radius / 2) * Sin((2 * PI / vertexNum) * (ii - 1))
                Dim zp1screen As Double = zpscreenP
                Dim xp2screen As Double = xpscreenP + (radius / 2) * Cos((2 * PI / vertexNum) * ii)
                Dim yp2screen As Double = ypscreenP + (radius / 2) * Sin((2 * PI / vertexNum) * ii)
                Dim zp2screen As Double = zpscreenP
                DXAddOneTempTriangleScreen(firstx, firsty, firstz, _
                xp1screen, yp1screen, zp1screen, _
                xp2screen, yp2screen, zp2screen, _
                item.color, _
                True, _
                False)
            Next
        Next
        For Each M2 As GraphicsModel In m.GraphicsObjects.Models
            PrepareOnePointList(M2)
        Next

    End Function

    '*****prepare temporary box data list for one text object
    Private Function PrepareOneTextList(ByVal m As GraphicsModel) As Boolean
        ' For each text of model m, copies the stored entry, projects its start, end and midpoint,
        ' and computes an on-screen anchor and angle through SetDisplayStuff. The updated copy
        ' replaces the stored entry, and the same work is then done for child models.
        Dim nVertex As Integer

        Dim IsValid As Boolean

        Dim IsVisibile As Boolean
        For nVertex = 0 To m.Texts.Size - 1
            IsVisibile = False
            IsValid = False

            ' textITem is filled field by field from the stored entry; only SetDisplayStuff
            ' changes it before it is written back.
            Dim textITem As GraphicsTextCollection.DXText
            textITem.text = m.Texts.Item(nVertex).text
            textITem.x1 = m.Texts.Item(nVertex).x1
            textITem.y1 = m.Texts.Item(nVertex).y1
            textITem.z1 = m.Texts.Item(nVertex).z1
            textITem.x2 = m.Texts.Item(nVertex).x2
            textITem.y2 = m.Texts.Item(nVertex).y2
            textITem.z2 = m.Texts.Item(nVertex).z2

            textITem.Size = m.Texts.Item(nVertex).Size
            textITem.color = m.Texts.Item(nVertex).color
            textITem.angle = m.Texts.Item(nVertex).angle
            textITem.align = m.Texts.Item(nVertex).align
            textITem.verticalAlignment = m.Texts.Item(nVertex).verticalAlignment
            textITem.Sx3 = m.Texts.Item(nVertex).Sx3
            textITem.Sy3 = m.Texts.Item(nVertex).Sy3

            textITem.aAngle = m.Texts.Item(nVertex).aAngle
            textITem.check = m.Texts.Item(nVertex).check
            textITem.check2 = m.Texts.Item(nVertex).check2

            ' This reads as (text = "") = False, so only non-empty texts are projected. An empty
            ' text is written back unchanged, without display data.
            If textITem.text = "" = False Then
                Dim x1, x2, y1, y2 As Double
                Dim xc, yc As Double
                Dim z1, z2, zc As Double
                ' AndAlso skips the later transforms once one fails. A text is visible only when
                ' the start, end and midpoint all transform, and the midpoint (xc, yc) becomes its
                ' anchor.
                If TransformGlobal2Local2D(textITem.x1, textITem.y1, textITem.z1, x1, y1, z1) = True AndAlso _
                TransformGlobal2Local2D(textITem.x2, textITem.y2, textITem.z2, x2, y2, z2) AndAlso _
                TransformGlobal2Local2D((textITem.x1 + textITem.x2) / 2, (textITem.y1 + textITem.y2) / 2, (textITem.z1 + textITem.z2) / 2, _
                                        xc, yc, zc) = True Then
                    IsVisibile = True
                    ' A segment whose start and end land on the same screen point is visible but
                    ' not valid, so it is placed at angle 0.
                    If Sqrt(((x2 - x1) ^ 2) + ((y2 - y1) ^ 2)) > 0 Then
                        IsValid = True
                    End If
                End If
                If IsVisibile = True Then

                    Dim aAngle As Double

                    If IsValid = False Then

                        aAngle = 0

                        ' A failure inside SetDisplayStuff is swallowed, leaving the copy as it
                        ' was copied from the stored entry.
                        Try
                            textITem.SetDisplayStuff(xc, yc, aAngle, IsVisibile, IsValid)
                        Catch
                        End Try
                    Else

                        Dim tempAngle As Double
                        ' (Height - y2) - (Height - y1) equals y1 - y2, so tempAngle is measured
                        ' with the vertical axis flipped, while aAngle uses raw screen y. Since
                        ' 2*PI*3/4 is 1.5*PI, a tempAngle in (PI, 1.5*PI] adds PI to aAngle and
                        ' one in (PI/2, PI) subtracts PI. A tempAngle of exactly PI/2 or PI, or
                        ' above 1.5*PI, leaves aAngle unchanged.
                        tempAngle = CalCulateAngle2((x2 - x1), ((m_D3DDev.Viewport.Height - y2) - (m_D3DDev.Viewport.Height - y1)))
                        aAngle = CalCulateAngle2((x2 - x1), (y2 - y1))

                        If tempAngle > Math.PI And tempAngle <= 2 * Math.PI * 3 / 4 Then
                            aAngle = aAngle + Math.PI
                        ElseIf tempAngle > Math.PI / 2 And tempAngle < Math.PI Then
                            aAngle = aAngle - Math.PI
                        End If

                        Try
                            textITem.SetDisplayStuff(xc, yc, aAngle, IsVisibile, IsValid)

                        Catch
                        End Try
                    End If
                End If
            End If

            ' The entry at nVertex is removed and the updated copy is added under the same index,
            ' so the stored text receives the display values computed above.
            m.Texts.RemoveText(nVertex)
            m.Texts.AddText(nVertex, textITem)
        Next

        For Each M2 As GraphicsModel In m.GraphicsObjects.Models
            PrepareOneTextList(M2)
        Next

    End Function


#Region " Pan Function "
    ''' <summary>
    ''' For views 3 and 4, computes the orthographic bounds from the current pan shift. With a width
    ''' of 800 and DXProjection 0.1, left is -400 - 80 = -480 and right is 400 - 80 = 320.
    ''' </summary>
    Public Function PerformPanEnd(ByVal PicDx As PictureBox) As Boolean
        Dim bDone As Boolean

        Dim fZoom As Double

        fZoom = ZoomFactorX

        'Get View information for orthographic view
        If m_OrthoView = 3 Or m_OrthoView = 4 Then
            'y up
            Dim DX As Single
            Dim DY As Single
            Dim left As Single
            Dim right As Single
            Dim top As Single
            Dim bottom As Single

            DX = DXProjection
            DY = DyProjection

            left = (-PicDx.Width / 2) - (DX * PicDx.Width)
            right = (PicDx.Width / 2) - (DX * PicDx.Width)
            top = (PicDx.Height / 2) + (DY * PicDx.Height)
            bottom = (-PicDx.Height / 2) + (DY * PicDx.Height)
        End If

    End Function

#End Region

#Region " ZoomWindow Function "
    '
    ' Zoom Window
    '
    Public Function PerformZoomWindow(ByVal picDx As PictureBox, ByVal EX As Integer, ByVal EY As Integer, ByRef DXPreviousHeight As Single, ByRef DXPreviousWidth As Single, ByRef DxPreviousZoomFactor As Single, ByRef DXPreviousCurrentDX As Single, ByRef DXPreviousCurrentDY As Single) As Boolean
        ' Zooms to the rectangle between the drag start (WindowX1, WindowY1) and the mouse-up
        ' point (EX, EY). The current zoom state is written into the ByRef arguments for a later
        ' PerformZoomPrevious call. After normalising, X2 and y2 are the left and top edges, x1
        ' and Y1 are the width and height, and MyWidth and MyHeight are the right and bottom
        ' edges. Visual Basic names are case-insensitive, so Y1 and y1 are one variable.
        Dim MyWidth As Integer
        Dim MyHeight As Integer

        'Point 1 is always the upper left hand corner
        'Point 2 is always the bottom right hand corner

        'The window is divided into point 1  and 2 on the screen
        'These are WindowX1 and WindowY1 for point 1; EX and EY for point 2
        'The 2 and 1 points are not always where they need to be
        'The window can be dragged to the right of the graphic area or dragged down
        'This could make the point 1 to the right or below the mouse up point (EX, EY)

        'Given a set of 2 points, x1  wiil always be the smallest and x2 will always be the larger

        Dim X2 As Integer
        Dim y2 As Integer
        Dim x1 As Integer
        Dim Y1 As Integer


        Dim DX As Single
        Dim DY As Single


        X2 = WindowX1

        y2 = WindowY1
        ' For example, with WindowX1 300 and EX 100, X2 becomes 100, the width x1 becomes 200 and
        ' the right edge MyWidth becomes 300. Dragging the other way gives the same values.
        If EX < X2 Then
            X2 = EX
            x1 = WindowX1 - X2
            MyWidth = WindowX1
        Else
            x1 = EX - X2
            MyWidth = EX
        End If

        If EY < y2 Then
            y2 = EY
            Y1 = WindowY1 - y2
            MyHeight = WindowY1
        Else
            Y1 = EY - y2
            MyHeight = EY
        End If

        ' Boxes no larger than DASH_LINE_LENGTH in either direction are ignored. The function then
        ' reaches End Function without a Return, so it yields False and changes nothing.
        If (x1 > DASH_LINE_LENGTH And y1 > DASH_LINE_LENGTH) Then

            ' The smaller side is grown to match the control's aspect ratio, keeping the box
            ' centred. For example, with a control 800x600 and a box 200x100 spanning y 50 to 150,
            ' 600/800*200 = 150 exceeds 100. The height becomes 150, the top becomes 100 - 75 = 25
            ' and the bottom becomes 175.
            If ((picDx.Height / picDx.Width) * (x1) > y1) Then
                'picDX width is bigger than the length of the window 
                'find the middle of the dragged box
                y1 = (picDx.Height / picDx.Width) * (x1)
                y2 = (CDbl(y2) + CDbl(MyHeight)) / 2 - CDbl(y1) / 2
                MyHeight = y2 + y1
            Else
                x1 = (picDx.Width / picDx.Height) * (y1)
                X2 = (CDbl(X2) + CDbl(MyWidth)) / 2 - CDbl(x1) / 2
                MyWidth = X2 + x1
            End If
            Dim DXZoomHeight2 As Double
            DXZoomHeight2 = DXZoomHeight()

            ' The state is saved before the zoom changes it. Passing these same values to
            ' PerformZoomPreviousOrtho or PerformZoomPrevious3D rebuilds the current view.
            DXPreviousHeight = DXZoomHeight()
            DXPreviousWidth = DXZoomWidth()
            DxPreviousZoomFactor = ZoomFactorX()
            DXPreviousCurrentDX = DXProjection
            DXPreviousCurrentDY = DyProjection
            ' The callee's parameters receive the left, top, right and bottom edges, followed by
            ' the width and height of the adjusted box.
            If m_OrthoView = 3 Or m_OrthoView = 4 Then
                PerformZoomWindowOrtho(picDx, X2, y2, MyWidth, MyHeight, x1, y1, True)
            Else
                PerformZoomWindow3D((picDx), (X2), (y2), MyWidth, MyHeight, x1, y1, True)
            End If


            Return True
        End If

    End Function

    Public Function PerformZoomWindow(ByVal picDx As PictureBox, ByVal EX As Integer, ByVal EY As Integer) As Boolean
        ' Works like the ByRef overload, except that the pre-zoom state is saved in the
        ' m_DXPrevious fields, which the parameterless zoom-previous methods read.
        Dim MyWidth As Integer
        Dim MyHeight As Integer

        'Point 1 is always the upper left hand corner
        'Point 2 is always the bottom right hand corner

        'The window is divided into point 1  and 2 on the screen
        'These are WindowX1 and WindowY1 for point 1; EX and EY for point 2
        'The 2 and 1 points are not always where they need to be
        'The window can be dragged to the right of the graphic area or dragged down
        'This could make the point 1 to the right or below the mouse up point (EX, EY)

        'Given a set of 2 points, x1  wiil always be the smallest and x2 will always be the larger

        Dim X2 As Integer
        Dim y2 As Integer
        Dim x1 As Integer
        Dim Y1 As Integer

        Dim DX As Single
        Dim DY As Single

        X2 = WindowX1
        y2 = WindowY1
        If EX < X2 Then
            X2 = EX
            x1 = WindowX1 - X2
            MyWidth = WindowX1
        Else
            x1 = EX - X2
            MyWidth = EX
        End If

        If EY < y2 Then
            y2 = EY
            Y1 = WindowY1 - y2
            MyHeight = WindowY1
        Else
            Y1 = EY - y2
            MyHeight = EY
        End If

        If (x1 > DASH_LINE_LENGTH And y1 > DASH_LINE_LENGTH) Then

            If ((picDx.Height / picDx.Width) * (x1) > y1) Then
                'picDX width is bigger than the length of the window 
                'find the middle of the dragged box
                y1 = (picDx.Height / picDx.Width) * (x1)
                y2 = (CDbl(y2) + CDbl(MyHeight)) / 2 - CDbl(y1) / 2
                MyHeight = y2 + y1
            Else
                x1 = (picDx.Width / picDx.Height) * (y1)
                X2 = (CDbl(X2) + CDbl(MyWidth)) / 2 - CDbl(x1) / 2
                MyWidth = X2 + x1
            End If
            Dim DXZoomHeight2 As Double

            DXZoomHeight2 = DXZoomHeight()

            m_DXPreviousHeight = DXZoomHeight()

            m_DXPreviousWidth = DXZoomWidth()

            m_DXPreviousZoomFactor = ZoomFactorX()
            m_DXPreviousCurrentDX = DXProjection

            m_DXPreviousCurrentDY = DyProjection
            If m_OrthoView = 3 Or m_OrthoView = 4 Then

                PerformZoomWindowOrtho(picDx, X2, y2, MyWidth, MyHeight, x1, y1, True)
            Else

                PerformZoomWindow3D((picDx), (X2), (y2), MyWidth, MyHeight, x1, y1, True)
            End If


            Return True
        End If

    End Function

    Private Function PerformZoomWindowOrtho(ByVal PicDx As PictureBox, _
                                        ByVal x1 As Double, _
                                        ByVal y1 As Double, _
                                        ByVal x2 As Double, _
                                        ByVal y2 As Double, _
                                        ByVal w As Double, _
                                        ByVal h As Double, _
                                        ByVal DoAnimation As Boolean _
                                        ) As Boolean
        ' Builds an orthographic frustum that shows the given pixel box across the whole control.
        ' fact, the current ZoomFactorX, converts pixels to view units, so the new frustum is
        ' w*fact wide. The names are crossed: cx1 and Cy2 hold the control centre, while cx2 and
        ' cy1 hold the box centre. Since names are case-insensitive, cx2 and Cx2 are one variable.
        Dim cx1, cy1 As Double
        Dim Dx_Dy As Single
        Dim fact As Double
        fact = ZoomFactorX


        Dim Eye, Focus As Vector3
        Dim far As Single
        Dim left As Single
        Dim right As Single
        Dim top As Single
        Dim bottom As Single
        Dim Near As Single
        Dim Cx2 As Double
        Dim Cy2 As Double


        'get view information to save it in case it is needed for previous zoom
        Dim nFar, nLeft, nBottom, nRight, nTop As Single

        ' The current frustum bounds are captured as the starting frame for Animate. In the
        ' orthographic path, the Near value returned beside far is not used in the matrix, which
        ' has a fixed near plane of 0.1.
        FindCurrentDistLRTB(PicDx, nLeft, nBottom, nRight, nTop, nFar)
        Eye = m_Eye
        Focus = m_Focus

        far = GetSuitableEyeDistanceFromFocus(Near)


        'calculate dx and dy
        cx1 = PicDx.Width / 2
        Cy2 = PicDx.Height / 2

        cx2 = (x1 + x2) / 2
        cy1 = (y1 + y2) / 2

        ' The new shift is the old one minus the box centre's offset from the control centre, as a
        ' fraction of the width. For example, with a width of 800, DXProjection 0 and a box centre
        ' at x 500, Dx_Dy is -100/800 = -0.125. The frustum then moves 100*fact to the right.
        Dx_Dy = (DXProjection * PicDx.Width - (cx2 - cx1)) / PicDx.Width

        Dim Dx_Dy2 As Single
        Dx_Dy2 = (DyProjection * PicDx.Height - (cy1 - Cy2)) / PicDx.Height
        left = -w / 2 * fact - Dx_Dy * PicDx.Width * fact

        right = w / 2 * fact - Dx_Dy * PicDx.Width * fact

        top = h / 2 * fact + Dx_Dy2 * PicDx.Height * fact
        bottom = -h / 2 * fact + Dx_Dy2 * PicDx.Height * fact


        Dim t As Matrix

        t = Microsoft.DirectX.Matrix.OrthoOffCenterRH(left, right, bottom, top, 0.1, far)
        If DoAnimation Then
            ' Eye and focus are passed as both start and end, so only the frustum bounds differ
            ' between the frames given to Animate. The final projection is applied after the
            ' animation.
            Animate(Eye, Focus, Eye, Focus, nLeft, nBottom, nRight, nTop, nFar, far, left, right, top, bottom, Near)
        End If
        ChangeProjection(t)
        DXZoomHeight = h * fact
        DXZoomWidth = w * fact


        ' The shifts are rescaled by old over new zoom factor so that
        ' DXProjection*Width*ZoomFactorX keeps the same view-unit offset. That is the form the
        ' zoom-previous and wheel methods use to rebuild left and right.
        ZoomFactorX = w * fact / PicDx.Width
        DXProjection = Dx_Dy * fact / ZoomFactorX
        DyProjection = Dx_Dy2 * fact / ZoomFactorX

        Dx_Dy = Dx_Dy * fact / ZoomFactorX
        Dx_Dy2 = Dx_Dy2 * fact / ZoomFactorX
        fact = ZoomFactorX
    End Function

    ''' <summary>
    ''' Returns True when the requested size differs from the current device viewport in either
    ''' dimension, and False when both match. No projection or device state is changed here.
    ''' </summary>
    Public Function PerformAdjustmentForProjectMatrixDueToChangeInViewPort(ByVal NewHeight As Integer, ByVal NewWidth As Integer) As Boolean
        Dim CurrentWidth As Integer = m_D3DDev.Viewport.Width
        Dim CurrentHeight As Integer
        Dim TargetWidth As Integer
        Dim TargetHeight As Integer

        CurrentHeight = m_D3DDev.Viewport.Height
        TargetWidth = NewWidth
        TargetHeight = NewHeight

        If Abs(NewHeight - CurrentHeight) = 0 And Abs(NewWidth - CurrentWidth) = 0 Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Only prepares and stores the parameters; no device is created or reset here. The back-buffer
    ''' format follows adapter 0's current display mode, and the size uses ClientSize, which leaves
    ''' out the control's border. PresentInterval.Immediate presents without waiting for the
    ''' vertical retrace.
    ''' </summary>
    Private Function SetNewPresentParameter(ByVal Target As PictureBox) As Boolean
        Dim NewParameters As New Microsoft.DirectX.Direct3D.PresentParameters()
        NewParameters.Windowed = True
        bWindowed = True
        NewParameters.SwapEffect = SwapEffect.Copy
        NewParameters.BackBufferCount = 1
        NewParameters.BackBufferFormat = Manager.Adapters(0).CurrentDisplayMode.Format
        NewParameters.BackBufferWidth = Target.ClientSize.Width
        NewParameters.BackBufferHeight = Target.ClientSize.Height
        NewParameters.PresentationInterval = PresentInterval.Immediate
        m_PresentParameters = NewParameters
    End Function

    Private Function PerformZoomWindow3D(ByVal PicDx As PictureBox, _
                                                   ByVal x1 As Double, _
                                                   ByVal y1 As Double, _
                                                   ByVal x2 As Double, _
                                                   ByVal y2 As Double, _
                                                   ByVal w As Double, _
                                                   ByVal h As Double, _
                                                   ByVal doanimation As Boolean _
                                                   ) As Boolean
        ' The perspective counterpart of PerformZoomWindowOrtho, using the same offset and
        ' rescaling math. The near distance comes from GetSuitableEyeDistanceFromFocus. The
        ' centres and shifts are measured with rTarget2's Width and Height, while the frustum
        ' bounds are scaled by PicDx's.
        Dim Cx1, Cy1 As Double
        Dim dxdy As Single
        Dim Fact As Double
        Fact = ZoomFactorX


        Dim Eye, Focus As Vector3
        Dim Far As Single
        Dim left As Single
        Dim right As Single
        Dim top As Single
        Dim bottom As Single
        Dim near As Single
        Dim Cx2 As Double
        Dim Cy2 As Double

        Dim Nfar, NLeft, NBottom, NRight, NTop As Single

        FindCurrentDistLRTB(PicDx, NLeft, NBottom, NRight, NTop, Nfar)
        Eye = m_Eye
        Focus = m_Focus

        Far = GetSuitableEyeDistanceFromFocus(near)

        Cx1 = rTarget2.Width / 2
        Cy2 = rTarget2.Height / 2

        Cx2 = (x1 + x2) / 2
        Cy1 = (y1 + y2) / 2

        dxdy = (DXProjection * rTarget2.Width - (Cx2 - Cx1)) / rTarget2.Width
        Dim dxdy2 As Single
        dxdy2 = (DyProjection * rTarget2.Height - (Cy1 - Cy2)) / rTarget2.Height
        left = -w / 2 * fact - dxdy * PicDx.Width * fact
        right = w / 2 * fact - dxdy * PicDx.Width * fact
        top = h / 2 * fact + dxdy2 * PicDx.Height * fact
        bottom = -h / 2 * fact + dxdy2 * PicDx.Height * fact

        Dim t As Matrix

        ' PerspectiveOffCenterRH takes these bounds with the near and far distances from
        ' GetSuitableEyeDistanceFromFocus, so a perspective zoom also depends on the current
        ' structure size and camera distance.
        t = Microsoft.DirectX.Matrix.PerspectiveOffCenterRH(left, right, bottom, top, near, Far)
        If doanimation Then
            Animate(Eye, Focus, Eye, Focus, NLeft, NBottom, NRight, NTop, Nfar, Far, left, right, top, bottom, near)
        End If
        ChangeProjection(t)


        DXZoomHeight = h * fact
        DXZoomWidth = w * fact

        ZoomFactorX = w * fact / rTarget2.Width
        DXProjection = dxdy * fact / ZoomFactorX
        DyProjection = dxdy2 * fact / ZoomFactorX
        dxdy = dxdy * fact / ZoomFactorX
        dxdy2 = dxdy2 * fact / ZoomFactorX
        fact = ZoomFactorX

    End Function
#End Region

#Region " ZoomPrevious Function "
    ''' <summary>
    ''' Rebuilds an orthographic projection from a saved width, height, zoom factor and shift, then
    ''' restores ZoomFactorX as the saved width over the control width. The ByRef arguments are only
    ''' read, so calling again reapplies the same saved view.
    ''' </summary>
    Public Function PerformZoomPreviousOrtho(ByVal picDx As PictureBox, ByRef DXPreviousHeight As Single, ByRef DXPreviousWidth As Single, ByRef DxPreviousZoomFactor As Single, ByRef DXPreviousCurrentDX As Single, ByRef DXPreviousCurrentDY As Single) As Boolean
        Dim Near As Single
        Dim Top As Single
        Dim left As Single
        Dim Bottom As Single
        Dim right As Single
        Dim far As Single
        far = GetSuitableEyeDistanceFromFocus(Near)
        Dim fact As Double
        Dim DX As Single
        Dim Dy As Single
        fact = DxPreviousZoomFactor

        DX = DXPreviousCurrentDX
        Dy = DXPreviousCurrentDY

        Dim Hfar As Single
        Dim Wfar As Single
        Wfar = DXPreviousWidth
        Hfar = DXPreviousHeight
        ' The saved shift and its saved zoom factor form a matched pair. DX*Width*fact is
        ' therefore the same view-unit offset the saved view had.
        left = -Wfar / 2 - DX * picDx.Width * fact
        right = Wfar / 2 - DX * picDx.Width * fact
        Top = Hfar / 2 + Dy * picDx.Height * fact
        Bottom = -Hfar / 2 + Dy * picDx.Height * fact

        Dim Tempt As Matrix
        Tempt = Matrix.OrthoOffCenterRH(left, right, Bottom, Top, 0.1, far)
        ChangeProjection(Tempt)

        DXZoomHeight = Hfar
        DXZoomWidth = Wfar
        ZoomFactorX = Wfar / picDx.Width

        DXProjection = DX
        DyProjection = Dy

    End Function

    ''' <summary>
    ''' Same as the ByRef overload, but it reads the m_DXPrevious fields filled by the
    ''' three-argument PerformZoomWindow and measures with rTarget2.
    ''' </summary>
    Public Function PerformZoomPreviousOrtho() As Boolean
        Dim Near As Single
        Dim Top As Single
        Dim left As Single
        Dim Bottom As Single
        Dim right As Single
        Dim far As Single
        far = GetSuitableEyeDistanceFromFocus(Near)

        Dim fact As Double
        Dim DX As Single
        Dim Dy As Single
        fact = m_DXPreviousZoomFactor

        DX = m_DXPreviousCurrentDX
        Dy = m_DXPreviousCurrentDY

        Dim Hfar As Single
        Dim Wfar As Single
        Wfar = m_DXPreviousWidth
        Hfar = m_DXPreviousHeight
        left = -Wfar / 2 - DX * rTarget2.Width * fact
        right = Wfar / 2 - DX * rTarget2.Width * fact
        Top = Hfar / 2 + Dy * rTarget2.Height * fact

        Bottom = -Hfar / 2 + Dy * rTarget2.Height * fact

        Dim Tempt As Matrix

        Tempt = Matrix.OrthoOffCenterRH(left, right, Bottom, Top, 0.1, far)

        ChangeProjection(Tempt)

        DXZoomHeight = Hfar
        DXZoomWidth = Wfar
        ZoomFactorX = Wfar / rTarget2.Width

        DXProjection = DX

        DyProjection = Dy

    End Function

    ''' <summary>
    ''' The perspective version of the saved-state restore, using the near distance returned by
    ''' GetSuitableEyeDistanceFromFocus.
    ''' </summary>
    Public Function PerformZoomPrevious3D(ByVal picDx As PictureBox, ByRef DXPreviousHeight As Single, ByRef DXPreviousWidth As Single, ByRef DxPreviousZoomFactor As Single, ByRef DXPreviousCurrentDX As Single, ByRef DXPreviousCurrentDY As Single) As Boolean
        Dim Near As Single
        Dim Top As Single
        Dim left As Single
        Dim Bottom As Single
        Dim right As Single
        Dim far As Single
        far = GetSuitableEyeDistanceFromFocus(Near)
        Dim fact As Double
        Dim DX As Single
        Dim Dy As Single
        fact = DxPreviousZoomFactor

        DX = DXPreviousCurrentDX
        Dy = DXPreviousCurrentDY

        Dim Hfar As Single
        Dim Wfar As Single
        Wfar = DXPreviousWidth
        Hfar = DXPreviousHeight
        left = -Wfar / 2 - DX * picDx.Width * fact
        right = Wfar / 2 - DX * picDx.Width * fact
        Top = Hfar / 2 + Dy * picDx.Height * fact
        Bottom = -Hfar / 2 + Dy * picDx.Height * fact

        Dim Tempt As Matrix
        Tempt = Matrix.PerspectiveOffCenterRH(left, right, Bottom, Top, Near, far)
        ChangeProjection(Tempt)

        DXZoomHeight = Hfar
        DXZoomWidth = Wfar
        ZoomFactorX = Wfar / picDx.Width

        DXProjection = DX
        DyProjection = Dy

    End Function

    ''' <summary>
    ''' The perspective restore from the m_DXPrevious fields, measured with rTarget2.
    ''' </summary>
    Public Function PerformZoomPrevious3D() As Boolean
        Dim Near As Single
        Dim Top As Single
        Dim left As Single
        Dim Bottom As Single
        Dim right As Single
        Dim far As Single
        far = GetSuitableEyeDistanceFromFocus(Near)

        Dim fact As Double
        Dim DX As Single
        Dim Dy As Single
        fact = m_DXPreviousZoomFactor

        DX = m_DXPreviousCurrentDX
        Dy = m_DXPreviousCurrentDY

        Dim Hfar As Single
        Dim Wfar As Single
        Wfar = m_DXPreviousWidth
        Hfar = m_DXPreviousHeight
        left = -Wfar / 2 - DX * rTarget2.Width * fact
        right = Wfar / 2 - DX * rTarget2.Width * fact
        Top = Hfar / 2 + Dy * rTarget2.Height * fact
        Bottom = -Hfar / 2 + Dy * rTarget2.Height * fact

        Dim Tempt As Matrix
        Tempt = Matrix.PerspectiveOffCenterRH(left, right, Bottom, Top, Near, far)
        ChangeProjection(Tempt)

        DXZoomHeight = Hfar
        DXZoomWidth = Wfar
        ZoomFactorX = Wfar / rTarget2.Width

        DXProjection = DX
        DyProjection = Dy
    End Function


    'get suitable camera distance fro focus according to the model size and current 
    'aperture angle and move the camera to that point

    Public Function GetSuitableEyeDistanceFromFocus(ByRef NearDistance As Single) As Single
        ' Returns a far distance and sets NearDistance from CameraDistance and the structure
        ' diagonal. Far is CameraDistance plus ten diagonals, and near is CameraDistance minus
        ' two-thirds of a diagonal. For example, a distance of 100 and a diagonal of 30 give near
        ' 80 and far 400.
        Dim far As Single

        far = m_StructureSize.GetDiagonal()
        NearDistance = CameraDistance() - (2 * m_StructureSize.GetDiagonal() / 3)

        '*****new code to resolve perspective bug
        far = CameraDistance() + m_StructureSize.GetDiagonal() * 10
        ' An empty structure (diagonal 0) would leave near equal to far. Near is instead set to
        ' half of far and far is multiplied by 100, so a distance of 50 gives near 25 and far
        ' 5000.
        If m_StructureSize.GetDiagonal() = 0 Then
            NearDistance = far / 2
            far = far * 100
        End If
        '*****end new code

        If Abs(far - NearDistance) < 0.0000001 Then
            NearDistance = far / 2
        End If
        Dim tempFar As Single

        tempFar = far
        ' Orthographic views and a zero aperture angle always get the fixed near distance of 0.1.
        If (m_OrthoView = 3 Or m_OrthoView = 4 Or m_AperAngle = 0) Then
            NearDistance = 0.1 '*****change to the fixed near distance
        End If

        Return tempFar
    End Function

    ''' <summary>
    ''' Reduces to InMaxDist / inCameraDistance. For example, inputs 10, 100 and 500 give 10/100*500
    ''' = 50, then 50/10 = 5. Any exception yields 1.
    ''' </summary>
    Public Function CalculateFarEndFactor(ByVal InHeight As Double, ByVal inCameraDistance As Double, ByVal InMaxDist As Double) As Double

        Try
            CalculateFarEndFactor = InHeight / inCameraDistance * InMaxDist
            CalculateFarEndFactor = CalculateFarEndFactor / InHeight
        Catch
            CalculateFarEndFactor = 1
        End Try

    End Function

#End Region

#Region " ZoomWheel Function "
    ''' <summary>
    ''' Scales the orthographic view extent by fact (below 1 zooms in) while keeping the view point
    ''' under the cursor (EX, EY) fixed. For example, with a width of 800, EX 600, ZoomFactorX 1 and
    ''' fact 0.5, x_offset is 200*0.5 - 200 = -100, so the frustum runs from -100 to 300. Pixel 600
    ''' shows view x 200 both before and after.
    ''' </summary>
    Public Function PerformZoomWheelInOrthoMode(ByVal fact As Double, ByVal EX As Double, ByVal EY As Double) As Boolean
        Dim tCurrWidth As Double
        Dim tCurrHeight As Double
        Dim near As Single
        Dim Top As Single
        Dim left As Single
        Dim Bottom As Single
        Dim right As Single
        Dim far As Single
        Dim Projx As Double
        Dim Projy As Double
        Dim PicCX2 As Double
        Dim PicCY2 As Double

        Dim newfactor As Double
        Dim x_offset As Double
        Dim y_offset As Double

        newfactor = ZoomFactorX
        'Get the center of the picturebox to help find the x and y offsets
        PicCX2 = rTarget2.Width / 2
        PicCY2 = rTarget2.Height / 2

        'Get suitable distance from the focus
        far = GetSuitableEyeDistanceFromFocus(near)


        'Find the DX and DY adjustments based on the current projections
        Projx = (DXProjection * rTarget2.Width) / rTarget2.Width
        Projy = (DyProjection * rTarget2.Height) / rTarget2.Height

        'Calculate the current width and height
        tCurrWidth = rTarget2.Width * fact
        tCurrHeight = rTarget2.Height * fact


        'calculate x and y offsets
        x_offset = (EX - (rTarget2.Width / 2)) * fact * newfactor - ((EX - (rTarget2.Width / 2)) * newfactor)
        y_offset = (EY - (rTarget2.Height / 2)) * fact * newfactor - ((EY - (rTarget2.Height / 2)) * newfactor)

        'Calculate coordinated for translation matrix
        left = -tCurrWidth / 2 * newfactor - Projx * rTarget2.Width * newfactor - x_offset
        right = tCurrWidth / 2 * newfactor - Projx * rTarget2.Width * newfactor - x_offset
        ' Screen y grows downward while the top bound is the upper edge, so y_offset is added here
        ' where x_offset is subtracted.
        Top = (tCurrHeight / 2) * newfactor + Projy * rTarget2.Height * newfactor + y_offset
        Bottom = -tCurrHeight / 2 * newfactor + Projy * rTarget2.Height * newfactor + y_offset

        'Build the domain mode: new bottom, top, right left --- pic top, bottom, pic left, pic right
        Dim temptransform As Matrix


        temptransform = Matrix.OrthoOffCenterRH(left, right, Bottom, Top, 0.1, far)

        Projx = Projx
        Projy = Projy

        'Apply the domain model
        ChangeProjection(temptransform)

        '
        'Set all of the new information for the current projection matrix
        '
        DXZoomHeight = tCurrHeight * newfactor
        DXZoomWidth = tCurrWidth * newfactor

        ' The new ZoomFactorX is the old one times fact. DXProjection is set so that
        ' -DXProjection*Width*ZoomFactorX equals the new frustum centre, the form the other zoom
        ' methods rebuild from.
        ZoomFactorX = (tCurrWidth * newfactor) / rTarget2.Width

        DXProjection = (Projx * newfactor / ZoomFactorX) + (x_offset / rTarget2.Width) / ZoomFactorX
        DyProjection = (Projy * newfactor / ZoomFactorX) + (y_offset / rTarget2.Height) / ZoomFactorX

        Projx = Projx * newfactor / ZoomFactorX
        Projy = Projy * newfactor / ZoomFactorX
        newfactor = ZoomFactorX
    End Function

    ''' <summary>
    ''' The perspective version of the cursor-anchored wheel zoom, using the same offsets. The near
    ''' and far distances come from GetSuitableEyeDistanceFromFocus.
    ''' </summary>
    Public Function PerformZoomWheelIn3D(ByVal fact As Double, ByVal EX As Double, ByVal EY As Double) As Boolean
        Dim tCurrWidth As Double
        Dim tCurrHeight As Double
        Dim near As Single
        Dim Top As Single
        Dim left As Single
        Dim Bottom As Single
        Dim right As Single
        Dim far As Single
        Dim Projx As Double
        Dim Projy As Double
        Dim PicCX2 As Double
        Dim PicCY2 As Double

        Dim newfactor As Double
        Dim x_offset As Double
        Dim y_offset As Double

        newfactor = ZoomFactorX
        'Get the center of the picturebox to help find the x and y offsets
        PicCX2 = rTarget2.Width / 2
        PicCY2 = rTarget2.Height / 2

        'Get suitable distance from the focus
        far = GetSuitableEyeDistanceFromFocus(near)

        'Find the DX and DY adjustments based on the current projections
        Projx = (DXProjection * rTarget2.Width) / rTarget2.Width
        Projy = (DyProjection * rTarget2.Height) / rTarget2.Height

        'Calculate the current width and height
        tCurrWidth = rTarget2.Width * fact
        tCurrHeight = rTarget2.Height * fact


        'calculate x and y offsets
        x_offset = (EX - (rTarget2.Width / 2)) * fact * newfactor - ((EX - (rTarget2.Width / 2)) * newfactor)
        y_offset = (EY - (rTarget2.Height / 2)) * fact * newfactor - ((EY - (rTarget2.Height / 2)) * newfactor)

        'Calculate coordinated for translation matrix
        left = -tCurrWidth / 2 * newfactor - Projx * rTarget2.Width * newfactor - x_offset
        right = tCurrWidth / 2 * newfactor - Projx * rTarget2.Width * newfactor - x_offset
        Top = (tCurrHeight / 2) * newfactor + Projy * rTarget2.Height * newfactor + y_offset
        Bottom = -tCurrHeight / 2 * newfactor + Projy * rTarget2.Height * newfactor + y_offset

        'Build the domain mode: new bottom, top, right left --- pic top, bottom, pic left, pic right
        Dim tempTransform As Matrix
        tempTransform = Matrix.PerspectiveOffCenterRH(left, right, Bottom, Top, near, far)

        Projx = Projx
        Projy = Projy

        'Apply the domain model
        ChangeProjection(tempTransform)

        '
        'Set all of the new information for the current projection matrix
        '
        DXZoomHeight = tCurrHeight * newfactor
        DXZoomWidth = tCurrWidth * newfactor

        ZoomFactorX = (tCurrWidth * newfactor) / rTarget2.Width
        DXProjection = (Projx * newfactor / ZoomFactorX) + (x_offset / rTarget2.Width) / ZoomFactorX
        DyProjection = (Projy * newfactor / ZoomFactorX) + (y_offset / rTarget2.Height) / ZoomFactorX

        Projx = Projx * newfactor / ZoomFactorX
        Projy = Projy * newfactor / ZoomFactorX
        newfactor = ZoomFactorX
    End Function
#End Region
#End Region
#Region " Camera Related Functions - private "

#End Region

#End Region


#Region " Class Related Functions - public "


#End Region

#Region " Class Related Functions - private "


#End Region

End Class
