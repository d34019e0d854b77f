Imports ZENLELIX.ZENLELIXModel
Imports Microsoft.DirectX.Direct3D
Imports System.Runtime.InteropServices
Imports Microsoft.DirectX
Imports System.Math
Partial Public Class GraphicsDX : Implements IDisposable
    ''' <summary>
    ''' Zooms the current view one step about the existing pan offset. A negative Increment
    ''' multiplies m_ZoomFactor by 1.05, which widens the window and so zooms out; any other value
    ''' divides by 1.05, which zooms in. For example, 0.2 becomes 0.21 or about 0.1905. Any
    ''' exception inside the Try is swallowed, but a frame is still rendered and True is returned.
    ''' </summary>
    Public Function DXZoomInOrOut(ByVal Width As Integer, ByVal Height As Integer, ByVal Increment As Integer) As Boolean
        Try
            Dim marg As Double
            Dim MaxDimension As Double
            Dim ZoomScaleFactor As Double
            If Increment < 0 Then
                ZoomScaleFactor = marg * 1.05
                m_ZoomFactor = CSng(m_ZoomFactor * 1.05)
            Else
                ZoomScaleFactor = marg / 1.05
                m_ZoomFactor = CSng(m_ZoomFactor / 1.05)
            End If
            Dim l As Single
            Dim r As Single
            Dim t As Single
            Dim b As Single
            Dim near As Single
            Dim dist As Single
            Dim pMatrix As Matrix
            Dim DXInitial As Single
            Dim DYInitial As Single
            Dim ZoomFactorTemp As Double
            Dim FocusPointTemp As Double
            Dim Eye As Vector3
            Dim Focus As Vector3
            Dim vMatrix As Matrix
            ' The window edges below come from the new zoom factor and the stored pan offset. With
            ' Width 500, a factor of 0.21 and m_DX 0, l is -52.5 and r is 52.5. A nonzero m_DX
            ' slides both edges by m_DX * Width * factor.
            ZoomFactorTemp = m_ZoomFactor
            ' The returned value becomes the far clipping distance. The near distance is read back
            ' through the ByRef argument.
            marg = GetSuitableEyeDistanceFromFocus(near)
            DXInitial = m_DX
            DYInitial = m_DY
            l = CSng(-Width / 2.0# * ZoomFactorTemp - DXInitial * Width * ZoomFactorTemp)
            r = CSng(Width / 2.0# * ZoomFactorTemp - DXInitial * Width * ZoomFactorTemp)
            t = CSng(Height / 2.0# * ZoomFactorTemp + DYInitial * Height * ZoomFactorTemp)
            b = CSng(-Height / 2.0# * ZoomFactorTemp + DYInitial * Height * ZoomFactorTemp)
            ' View codes 3 and 4, and a zero aperture angle, select an orthographic projection.
            ' Every other case is perspective. The same test recurs throughout this class.
            If m_OrthoView = 3 Or m_OrthoView = 4 Or m_AperAngle = 0 Then
                pMatrix = Matrix.OrthoOffCenterRH(l, r, b, t, near, marg)
            Else
                pMatrix = Matrix.PerspectiveOffCenterRH(l, r, b, t, near, marg)
            End If
            ChangeProjection(pMatrix)
            ' The pan offsets are written back unchanged, so a zoom never shifts the pan.
            m_DX = DXInitial
            m_DY = DYInitial
            ' The zoom factor is re-derived from the window width in units per pixel of rTarget2.
            ' It matches the stepped value only when Width equals rTarget2's width.
            m_ZoomFactor = (-l + r) / rTarget2.Width
            ' Setting the initial factor equal to the current one makes the zoom-equality test in
            ' DXGetDisplayLimits pass right after this call.
            m_InitialZoomFactor = m_ZoomFactor
            m_ZoomHeight = rTarget2.Height * m_ZoomFactor
            m_ZoomWidth = rTarget2.Width * m_ZoomFactor
        Catch ex As Exception
        End Try
        oneFrameRender()
        Return True
    End Function

    Private Function CalculatePMatrixForFullZoom(ByRef pMatrix As Matrix, ByRef picDX As PictureBox, ByRef initialDistance As Double, ByRef dist As Single, ByRef l As Single, ByRef r As Single, ByRef t As Single, ByRef b As Single, ByRef near As Single) As Boolean
        ' The far plane is taken from GetSuitableEyeDistanceFromFocus, and near is filled through
        ' its ByRef argument before the window helpers run. GetProjectionMatrixForOrtho only
        ' replaces near when it is still 0.
        dist = GetSuitableEyeDistanceFromFocus(near)
        If m_OrthoView = 3 Or m_OrthoView = 4 Or m_AperAngle = 0 Then
            GetProjectionMatrixForOrtho(picDX, l, r, t, b, near)


            ' In the orthographic case the window comes from the structure extents fitted to the
            ' control. In the perspective case it comes from GetProjectionMatrixValuesFor3D.
            pMatrix = Matrix.OrthoOffCenterRH(l, r, b, t, near, dist)
        Else
            GetProjectionMatrixValuesFor3D(picDX.Height, picDX.Width, l, r, t, b, near)

            pMatrix = Matrix.PerspectiveOffCenterRH(l, r, b, t, near, dist)
        End If

        ' The zoom state is derived from the fitted window. With l -50, r 50 and a control 500
        ' pixels wide, the factor is 0.2 units per pixel. A height of 400 then gives a zoom height
        ' of 80. The function returns False by default.
        m_ZoomFactor = (-l + r) / picDX.Width
        m_ZoomHeight = picDX.Height * m_ZoomFactor
        m_ZoomWidth = picDX.Width * m_ZoomFactor
    End Function

    Public Function DXStoreDisplayLimits() As Boolean

        ' The flag is set before the snapshot is taken; DxGetStoreDisplayLimits returns data only
        ' once it is set. The stored Ymax goes into the tt slot and Ymin into the bb slot,
        ' matching DXGetDisplayLimits' parameter order.
        m_Stored = True
        DXGetDisplayLimits(m_StoredMarginFact, m_StoredXmin, m_StoredXMax, m_StoredYmax, m_StoredYmin, m_StoredPlanAngle, m_StoredElevAngle)

    End Function

    Public Function DxGetStoreDisplayLimits(ByRef mf As Double, ByRef xmin As Double, ByRef xmax As Double, ByRef ymin As Double, ByRef ymax As Double, ByRef PlanAngle As Double, ByRef ElevAngle As Double) As Boolean

        ' Before any store, the outputs are left untouched and the default False is returned. Note
        ' that the angles come from the current m_PlanAngle and m_ElevAngle fields, not from the
        ' stored ones.
        If m_Stored Then
            mf = m_StoredMarginFact
            xmin = m_StoredXmin
            ymin = m_StoredYmin
            xmax = m_StoredXMax
            ymax = m_StoredYmax
            PlanAngle = m_PlanAngle
            ElevAngle = m_ElevAngle
            Return True
        End If

    End Function

    ''' <summary>
    ''' Reports the visible window in model units, a margin factor and, for plan views, the view
    ''' angles in degrees. When the zoom is unchanged and the view has not been panned, the stored
    ''' display extents are reported with m_MarginFact. Otherwise the window is rebuilt from the
    ''' zoom and pan state and MarginFact is 0.
    ''' </summary>
    Public Function DXGetDisplayLimits(ByRef MarginFact As Double, ByRef ll As Double, ByRef rr As Double, ByRef tt As Double, ByRef bb As Double, ByRef PlanAngle As Double, ByRef ElevAngle As Double) As Boolean
        Dim DXInitial As Double
        Dim DYInitial As Double

        Dim pd3ddev As System.Windows.Forms.PictureBox
        pd3ddev = rTarget2
        Dim l As Double
        Dim r As Double
        Dim t As Double
        Dim b As Double
        Dim near As Double = 0
        Dim far As Double
        Dim ScreenCenterX As Double
        Dim ScreenCenterY As Double
        Dim mindimension As Double
        far = pd3ddev.Width
        mindimension = pd3ddev.Height
        ' ScreenCenterX is half the control width, so the subtraction in the next lines is zero.
        ' DXInitial and DYInitial therefore equal DXProjection and DyProjection, rounded to
        ' Single.
        ScreenCenterX = (near + far) / 2.0#
        ScreenCenterY = (near + mindimension) / 2.0#

        Dim DistToMinDimension As Double
        Dim ZoomFactorTemp As Double
        Dim FocusPointTemp As Single
        Dim Eye As Vector3
        Dim Focus As Vector3
        Dim dist As Single
        Dim ZoomScaleFactor As Double
        Dim pMatrix As Matrix
        Dim vMatrix As Matrix
        Dim MaxDimension As Double
        ZoomFactorTemp = ZoomFactorX
        DXInitial = CSng((DXProjection * pd3ddev.Width - (ScreenCenterX - pd3ddev.Width / 2.0#)) / pd3ddev.Width)
        DYInitial = CSng((DyProjection * pd3ddev.Height - (ScreenCenterY - pd3ddev.Height / 2.0#)) / pd3ddev.Height)
        Dim IsItPan As Boolean
        If m_OrthoView = 3 Or m_OrthoView = 4 Or m_AperAngle = 0 Then
            ' The orthographic window is centred on the pan offset, scaled by ZoomFactorX, then
            ' shifted by the centre of the stored display extents.
            l = CSng(-pd3ddev.Width / 2.0# * ZoomFactorTemp - DXInitial * pd3ddev.Width * ZoomFactorTemp)
            r = CSng(pd3ddev.Width / 2.0# * ZoomFactorTemp - DXInitial * pd3ddev.Width * ZoomFactorTemp)
            t = CSng(pd3ddev.Height / 2.0# * ZoomFactorTemp + DYInitial * pd3ddev.Height * ZoomFactorTemp)
            b = CSng(-pd3ddev.Height / 2.0# * ZoomFactorTemp + DYInitial * pd3ddev.Height * ZoomFactorTemp)
            l = l + (m_DisplayXmax + m_DisplayXmin) / 2.0#
            r = r + (m_DisplayXmax + m_DisplayXmin) / 2.0#
            t = t + (m_DisplayYmax + m_DisplayYmin) / 2.0#
            b = b + (m_DisplayYmax + m_DisplayYmin) / 2.0#
        Else
            ' A view counts as panned unless both projection offsets are within 1e-6 of the
            ' offsets recorded after the last full view.
            IsItPan = True
            If Abs(DXProjection - m_IniPanX) < 0.000001 AndAlso Abs(DyProjection - m_IniPanY) < 0.000001 Then
                IsItPan = False
            End If
            ' The value written back through the argument becomes the divisor dist used to rescale
            ' the window in the following steps.
            GetSuitableEyeDistanceFromFocus(dist)
            Dim Dist3D As Double
            Dist3D = CameraDistance()
            Dim r3D As Double
            Dim l3D As Double
            Dim t3D As Double
            Dim b3D As Double
            ZoomFactorTemp = ZoomFactorX
            DXInitial = DXProjection
            DYInitial = DyProjection
            l3D = CSng(-pd3ddev.Width / 2.0# * ZoomFactorTemp - DXInitial * ZoomFactorTemp * pd3ddev.Width)
            r3D = CSng(pd3ddev.Width / 2.0# * ZoomFactorTemp - DXInitial * ZoomFactorTemp * pd3ddev.Width)
            t3D = CSng(pd3ddev.Height / 2.0# * ZoomFactorTemp + DyProjection * ZoomFactorTemp * pd3ddev.Height)
            b3D = CSng(-pd3ddev.Height / 2.0# * ZoomFactorTemp + DyProjection * ZoomFactorTemp * pd3ddev.Height)

            Dim ScreenCenterX3D As Double
            Dim ScreenCenterY3D As Double
            Dim Width3D As Double
            Dim Height3D As Double
            ScreenCenterX3D = (l3D + r3D) / 2.0#
            ScreenCenterY3D = (t3D + b3D) / 2.0#
            Width3D = r3D - l3D
            Height3D = t3D - b3D
            ' The centre minus half the width gives back the original edge, so each edge is simply
            ' multiplied by Dist3D / dist. For example, with edges -10 and 10, Dist3D 50 and dist
            ' 5, the window becomes -100 to 100. The focus point is then subtracted.
            l3D = (ScreenCenterX3D - Width3D / 2.0#) * Dist3D / dist
            r3D = (ScreenCenterX3D + Width3D / 2.0#) * Dist3D / dist
            b3D = (ScreenCenterY3D - Height3D / 2.0#) * Dist3D / dist
            t3D = (ScreenCenterY3D + Height3D / 2.0#) * Dist3D / dist
            l = l3D - m_FocusPointX
            r = r3D - m_FocusPointX
            b = b3D - m_FocusPointY
            t = t3D - m_FocusPointY
        End If
        ll = l
        rr = r
        tt = t
        bb = b
        ' The stored extents are reported only when a margin factor exists and the zoom factor is
        ' within 0.001 of its initial value. IsItPan stays False in the orthographic branch, so
        ' orthographic views rely on the zoom test alone.
        If m_MarginFact <> 0 And Abs(m_InitialZoomFactor - m_ZoomFactor) < 0.001 Then
            If Not IsItPan Then
                ll = m_DisplayXmin
                rr = m_DisplayXmax
                tt = m_DisplayYmax
                bb = m_DisplayYmin
                MarginFact = m_MarginFact
            Else
                MarginFact = 0
            End If
        Else
            MarginFact = 0
        End If
        ' Angles are reported for plan views only; every other view reports 0 and 0.
        If m_OrthoView = [eView].vSOPlan Then
            FindPlanAndElevAngleinRadians(PlanAngle, ElevAngle)
            ' Atan2 returns values in (-π, π], so negative plan angles are wrapped into [0, 2π).
            If PlanAngle < 0 Then
                PlanAngle = PlanAngle + 2 * PI
            End If
            ' Looking straight up or down, the horizontal part of the eye vector is near zero and
            ' its plan angle carries no meaning. The stored m_PlanAngle, which is in radians, is
            ' used instead.
            If Abs(ElevAngle - PI / 2) < AngleTol Or Abs(ElevAngle - -PI / 2) < AngleTol Then
                PlanAngle = m_PlanAngle
            End If
            PlanAngle = PlanAngle * 180 / PI
            ElevAngle = ElevAngle * 180 / PI
        Else
            PlanAngle = 0
            ElevAngle = 0
        End If
    End Function
    ''' <summary>
    ''' Gives the current eye direction in degrees. The plan angle is in [0, 360) and the elevation
    ''' is in [-90, 90]. For example, an eye lying along -Y from the focus gives atan2(-1, 0) =
    ''' -π/2. Wrapping adds 2π, which is 270 degrees.
    ''' </summary>
    Public Function GetPlanAndElevAngleinDegrees(ByRef PlanAngle As Double, ByRef ElevAngle As Double) As Boolean
        FindPlanAndElevAngleinRadians(PlanAngle, ElevAngle)
        If PlanAngle < 0 Then
            PlanAngle = PlanAngle + 2 * PI
        End If
        PlanAngle = PlanAngle * 180 / PI
        ElevAngle = ElevAngle * 180 / PI
        Return True
    End Function
    ''' <summary>
    ''' Both angles describe the vector from the focus to the eye. Plan is its direction in the XY
    ''' plane, measured from +X. Elevation is asin of its Z share of the length. When eye and focus
    ''' coincide, both come out as 0 rather than NaN.
    ''' </summary>
    Private Function FindPlanAndElevAngleinRadians(ByRef OutPlan As Double, ByRef OutElev As Double) As Boolean
        Dim xy As Double
        Dim AbsVector As Double
        AbsVector = Sqrt((m_Eye.X - m_Focus.X) ^ 2 + (m_Eye.Y - m_Focus.Y) ^ 2 + (m_Eye.Z - m_Focus.Z) ^ 2)
        xy = Sqrt((m_Eye.X - m_Focus.X) ^ 2 + (m_Eye.Y - m_Focus.Y) ^ 2)
        Dim Dx As Double
        Dim dy As Double
        Dim dz As Double
        Dx = (m_Eye.X - m_Focus.X)
        dy = (m_Eye.Y - m_Focus.Y)
        dz = (m_Eye.Z - m_Focus.Z)
        If Dx <> 0 Or dy <> 0 Then
            OutPlan = Math.Atan2(dy, Dx)
        Else
            OutPlan = 0
        End If
        If AbsVector > 0 Then
            OutElev = Math.Asin(dz / AbsVector)
        Else
            OutElev = 0
        End If
        Return True
    End Function


    ''' <summary>
    ''' Projects the eight corners of the structure's bounding box through the device's current
    ''' viewport and transforms, and keeps the smallest and largest screen depth. Index 0 of each
    ''' array is not filled. LocalInvisible never becomes True, so every corner is counted and the
    ''' first seeds both limits.
    ''' </summary>
    Private Function GetScreenDepthLimitsFromModelStructure(ByRef NearZ As Single, ByRef FarZ As Single, ByVal w As Integer, ByVal h As Integer) As Boolean
        Dim i As Integer
        Dim LocalInvisible As Boolean
        Dim Screenx As Single, ScreenY As Single, ZScreen As Single
        Dim Dummy As Boolean
        Dim NumPoints As Integer
        Dim xx(8) As Double
        Dim yy(8) As Double
        Dim zz(8) As Double
        xx(1) = m_StructureSize.xMin : yy(1) = m_StructureSize.yMin : zz(1) = m_StructureSize.zMin
        xx(2) = m_StructureSize.xMax : yy(2) = m_StructureSize.yMin : zz(2) = m_StructureSize.zMin
        xx(3) = m_StructureSize.xMax : yy(3) = m_StructureSize.yMax : zz(3) = m_StructureSize.zMin
        xx(4) = m_StructureSize.xMin : yy(4) = m_StructureSize.yMax : zz(4) = m_StructureSize.zMin
        xx(5) = m_StructureSize.xMin : yy(5) = m_StructureSize.yMin : zz(5) = m_StructureSize.zMax
        xx(6) = m_StructureSize.xMax : yy(6) = m_StructureSize.yMin : zz(6) = m_StructureSize.zMax
        xx(7) = m_StructureSize.xMax : yy(7) = m_StructureSize.yMax : zz(7) = m_StructureSize.zMax
        xx(8) = m_StructureSize.xMin : yy(8) = m_StructureSize.yMax : zz(8) = m_StructureSize.zMax

        NumPoints = 0
        LocalInvisible = False
        For i = 1 To 8


            LocalInvisible = False
            Dim pout As Vector3 = New Vector3(0, 0, 0)

            pout.X = xx(i) : pout.Y = yy(i) : pout.Z = zz(i)
            ' Project uses whatever viewport, projection, view and world transforms the device
            ' holds now, so the result depends on when this is called.
            pout.Project(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)

            If Not LocalInvisible Then
                NumPoints = NumPoints + 1
                If NumPoints = 1 Then
                    NearZ = pout.Z
                    FarZ = pout.Z
                Else

                    If pout.Z < NearZ Then
                        NearZ = pout.Z
                    End If
                    If pout.Z > FarZ Then
                        FarZ = pout.Z
                    End If
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Returns the pixel rectangle enclosing the projected structure. Because ucs is fixed False
    ''' and npts is 0, the path that runs is the final one, which projects the eight bounding-box
    ''' corners.
    ''' </summary>
    Private Function GetStructureScreenBound(ByRef xmin As Double, ByRef xmax As Double, ByRef ymin As Double, ByRef ymax As Double) As Boolean
        Dim NumPoints As Integer = 0
        Dim LocalInvisible As Boolean
        Dim Dummy As Boolean
        Dim i As Integer
        Dim npts As Integer = 0
        Dim xx(8) As Double
        Dim yy(8) As Double
        Dim zz(8) As Double
        Dim ucs As Boolean = False
        If ucs Then
            cSapDataStructures.GetBoundingBoxLimits(xx, yy, zz)
            For i = 1 To 8


                LocalInvisible = False
                Dim pout As Vector3 = New Vector3(0, 0, 0)

                pout.X = xx(i) : pout.Y = yy(i) : pout.Z = zz(i)
                pout.Project(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)

                ' The first projected point seeds all four limits; later points only widen them.
                NumPoints = NumPoints + 1
                If NumPoints = 1 Then
                    xmin = pout.X
                    xmax = pout.X
                    ymin = pout.Y
                    ymax = pout.Y
                Else

                    If pout.X < xmin Then
                        xmin = pout.X
                    End If
                    If pout.X > xmax Then
                        xmax = pout.X
                    End If
                    If pout.Y < ymin Then
                        ymin = pout.Y
                    End If
                    If pout.Y > ymax Then
                        ymax = pout.Y
                    End If

                End If
            Next
        Else
            Dim Screenx As Single, ScreenY As Single, ZScreen As Single
            Dim vx As Double, vy As Double, vz As Double
            If npts > 0 Then
                For i = 1 To npts
                    Dim pout As Vector3 = New Vector3(0, 0, 0)
                    Call cSapDataStructures.GetOnePointObjectCoordinates(i, vx, vy, vz)
                    pout.X = vx : pout.Y = vy : pout.Z = vz
                    pout.Project(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)

                    NumPoints = NumPoints + 1
                    If NumPoints = 1 Then
                        xmin = pout.X
                        xmax = pout.X
                        ymin = pout.Y
                        ymax = pout.Y
                    Else

                        If pout.X < xmin Then
                            xmin = pout.X
                        End If
                        If pout.X > xmax Then
                            xmax = pout.X
                        End If
                        If pout.Y < ymin Then
                            ymin = pout.Y
                        End If
                        If pout.Y > ymax Then
                            ymax = pout.Y
                        End If

                    End If
                Next
            Else

                xx(1) = m_StructureSize.xMin : yy(1) = m_StructureSize.yMin : zz(1) = m_StructureSize.zMin
                xx(2) = m_StructureSize.xMax : yy(2) = m_StructureSize.yMin : zz(2) = m_StructureSize.zMin
                xx(3) = m_StructureSize.xMax : yy(3) = m_StructureSize.yMax : zz(3) = m_StructureSize.zMin
                xx(4) = m_StructureSize.xMin : yy(4) = m_StructureSize.yMax : zz(4) = m_StructureSize.zMin
                xx(5) = m_StructureSize.xMin : yy(5) = m_StructureSize.yMin : zz(5) = m_StructureSize.zMax
                xx(6) = m_StructureSize.xMax : yy(6) = m_StructureSize.yMin : zz(6) = m_StructureSize.zMax
                xx(7) = m_StructureSize.xMax : yy(7) = m_StructureSize.yMax : zz(7) = m_StructureSize.zMax
                xx(8) = m_StructureSize.xMin : yy(8) = m_StructureSize.yMax : zz(8) = m_StructureSize.zMax
                ' The eight corners are all min/max combinations of the structure extents, so
                ' their projections bound the whole box on screen.
                For i = 1 To 8
                    Dim pout As Vector3 = New Vector3(0, 0, 0)

                    pout.X = xx(i) : pout.Y = yy(i) : pout.Z = zz(i)
                    pout.Project(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)

                    NumPoints = NumPoints + 1
                    If NumPoints = 1 Then
                        xmin = pout.X
                        xmax = pout.X
                        ymin = pout.Y
                        ymax = pout.Y
                    Else

                        If pout.X < xmin Then
                            xmin = pout.X
                        End If
                        If pout.X > xmax Then
                            xmax = pout.X
                        End If
                        If pout.Y < ymin Then
                            ymin = pout.Y
                        End If
                        If pout.Y > ymax Then
                            ymax = pout.Y
                        End If

                    End If


                Next i
            End If
        End If
    End Function
    ''' <summary>
    ''' Unprojects a screen point, given as pixel coordinates plus depth, back to model space and
    ''' grows the min/max box to include it. The caller must seed the six limits, for example from a
    ''' first point or from opposite extremes.
    ''' </summary>
    Private Function ModifyDisplayLimitsForScreenPoint(ByVal inX As Single, ByVal InY As Single, ByVal InZ As Single, ByRef xMin As Double, ByRef xMax As Double, ByRef yMin As Double, ByRef yMax As Double, ByRef zMin As Double, ByRef zMax As Double) As Boolean
        Dim pout As Vector3 = New Vector3(0, 0, 0)

        pout.X = inX : pout.Y = InY : pout.Z = InZ
        pout.Unproject(m_D3DDev.Viewport, m_D3DDev.Transform.Projection, m_D3DDev.Transform.View, m_D3DDev.Transform.World)

        If pout.X < xMin Then
            xMin = pout.X
        End If
        If pout.Y < yMin Then
            yMin = pout.Y
        End If
        If pout.Z < zMin Then
            zMin = pout.Z
        End If
        If pout.X > xMax Then
            xMax = pout.X
        End If
        If pout.Y > yMax Then
            yMax = pout.Y
        End If
        If pout.Z > zMax Then
            zMax = pout.Z
        End If
        Return True
    End Function

    Private Sub GetProjectionMatrixForOrtho(ByVal picDX As Control, ByRef l As Single, ByRef r As Single, ByRef t As Single, ByRef b As Single, ByRef near As Single)
        Dim dwidth As Double
        Dim dheight As Double
        ' For a control with zero width or height, the window outputs are left unchanged and
        ' m_PixelxPerUnit is not updated.
        If picDX.Height > 0 And picDX.Width > 0 Then

            ' Every view branch below uses the same X and Y extents of the structure.
            dwidth = m_StructureSize.xMax - m_StructureSize.xMin
            dheight = m_StructureSize.yMax - m_StructureSize.yMin
            If m_OrthoView = [eView].vSOTrimetric Then

                dwidth = m_StructureSize.xMax - m_StructureSize.xMin
                dheight = m_StructureSize.yMax - m_StructureSize.yMin

            ElseIf m_OrthoView = [eView].vS3d Then

                dwidth = m_StructureSize.xMax - m_StructureSize.xMin
                dheight = m_StructureSize.yMax - m_StructureSize.yMin

            Else

                dwidth = m_StructureSize.xMax - m_StructureSize.xMin
                dheight = m_StructureSize.yMax - m_StructureSize.yMin
            End If
            Dim topRightx As Double
            Dim TopRightY As Double
            Dim BottomLeftX As Double
            Dim BottomLeftY As Double
            ' The raw window is the structure size centred on the origin.
            ' AdjustViewLimitsWithRespectToScreenSize then produces the final l, r, t and b.
            BottomLeftX = -dwidth / 2
            topRightx = dwidth / 2
            BottomLeftY = -dheight / 2
            TopRightY = dheight / 2

            Call AdjustViewLimitsWithRespectToScreenSize(picDX.Width, picDX.Height, topRightx, BottomLeftX, TopRightY, BottomLeftY, l, r, t, b)
            ' The pixel scale is the control width over the window width. For example, 500 pixels
            ' over 100 units gives 5 pixels per unit.
            m_PixelxPerUnit = (picDX.Width) / (r - l)
        End If
        ' A zero near distance is replaced by 0.1; a nonzero value passed in is kept.
        If near = 0 Then
            near = 0.1
        End If
    End Sub


    ''' <summary>
    ''' Fits the whole structure in view, animating from the current view. The previous eye, focus
    ''' and pan are handed back to the caller, the target camera and window are computed, and the
    ''' animation runs. Only then are the final eye, focus and projection committed and the pan
    ''' reset.
    ''' </summary>
    Public Function PerformFullView(ByRef DXPreviousCurrentDX As Double, ByRef DXPreviousCurrentDY As Double, ByRef DXPreviousEye As Vector3, ByRef DXPreviousFocus As Vector3, ByRef initialDistance As Double, ByRef picDX As PictureBox) As Boolean


        Dim DoAnimation As Boolean = True
        'Save the prev view values for animation
        DXPreviousCurrentDX = m_DX
        ' These saved values are the animation start and are also returned to the caller through
        ' ByRef.
        DXPreviousCurrentDY = m_DY
        DXPreviousEye = m_Eye
        DXPreviousFocus = m_Focus

        Dim picDXWidth As Single
        Dim CurEye As New Vector3
        Dim CurFocus As New Vector3
        Dim CurDist As Single
        Dim Cur_near As Single
        Dim CurProjMatrix As Matrix
        Dim PrevL As Single
        Dim PrevR As Single
        Dim PrevT As Single
        Dim PrevB As Single
        Dim PrevDist As Single

        ' This also rewrites DXProjection and DyProjection from the current window.
        FindCurrentDistLRTB(picDX, PrevL, PrevR, PrevT, PrevB, PrevDist)

        Dim CurL As Single
        Dim CurR As Single
        Dim CurT As Single
        Dim CurB As Single
        Dim cur_ViewMatrix As Matrix
        ' Computes the target view matrix, eye and focus before the projection is built from them.
        CalCulateEyeAndFocusPositionsForFullZoom(cur_ViewMatrix, CurEye, CurFocus, initialDistance)

        CalculatePMatrixForFullZoom(CurProjMatrix, picDX, initialDistance, CurDist, CurL, CurR, CurT, CurB, Cur_near)

        If DoAnimation Then
            ' Animate drives ChangeProjection, ChangeView and rendering itself. The final state
            ' set below overrides its last interpolated frame.
            Animate(DXPreviousEye, DXPreviousFocus, CurEye, CurFocus, PrevL, PrevR, PrevT, PrevB, PrevDist, CurDist, CurL, CurR, CurT, CurB, Cur_near)
        End If

        m_Eye = CurEye
        m_Focus = CurFocus
        ChangeProjection(CurProjMatrix)

        'Reset Pan
        m_DX = 0
        ' Pan is cleared before the view is applied, so the fitted window is centred.
        m_DY = 0
        ChangeView(cur_ViewMatrix)
        oneFrameRender()

        Return True

    End Function
    ''' <summary>
    ''' Fits the whole structure in view on rTarget2. The previous view is kept in fields rather
    ''' than returned. In perspective, a pan then centres the structure's projected box in the
    ''' control.
    ''' </summary>
    Public Function PerformFullView(ByRef initialDistance As Double, Optional ByVal DoAnimation As Boolean = True) As Boolean


        'Save the prev view values for animation
        m_DXPreviousCurrentDX = m_DX
        ' These fields hold the view that existed before the fit.
        m_DXPreviousCurrentDY = m_DY
        m_DXPreviousEye = m_Eye
        m_DXPreviousFocus = m_Focus

        Dim picDXWidth As Single
        Dim CurEye As New Vector3
        Dim CurFocus As New Vector3
        Dim CurDist As Single
        Dim Cur_near As Single
        Dim CurProjMatrix As Matrix
        Dim PrevL As Single
        Dim PrevR As Single
        Dim PrevT As Single
        Dim PrevB As Single
        Dim PrevDist As Single


        FindCurrentDistLRTB(rTarget2, PrevL, PrevR, PrevT, PrevB, PrevDist)

        Dim CurL As Single
        Dim CurR As Single
        Dim CurT As Single
        Dim CurB As Single
        Dim cur_ViewMatrix As Matrix
        CalCulateEyeAndFocusPositionsForFullZoom(cur_ViewMatrix, CurEye, CurFocus, initialDistance)

        CalculatePMatrixForFullZoom(CurProjMatrix, rTarget2, initialDistance, CurDist, CurL, CurR, CurT, CurB, Cur_near)


        m_Eye = CurEye
        m_Focus = CurFocus


        ' The projection and view must be applied before GetStructureScreenBound, because that
        ' routine projects through the device's current transforms.
        ChangeProjection(CurProjMatrix)


        ChangeView(cur_ViewMatrix)
        Dim DXAux As Single
        Dim DYAux As Single
        Dim xmin As Double
        Dim ymin As Double
        Dim xmax As Double
        Dim ymax As Double
        If m_OrthoView = 3 Or m_OrthoView = 4 Or m_AperAngle = 0 Then
            ' In orthographic mode the fitted window is already centred, so every pan offset and
            ' its recorded baseline is zeroed.
            DXProjection = 0
            DyProjection = 0
            m_iniDx = 0 : m_iniDy = 0
            m_IniPanX = 0
            m_IniPanY = 0

        Else
            GetStructureScreenBound(xmin, xmax, ymin, ymax)
            Dim screenX As Double
            Dim screenY As Double
            ' The pan is the offset from the control centre to the centre of the projected box.
            ' For example, box x from 100 to 300 in a 500-pixel control gives 200 - 250 = -50
            ' pixels.
            screenX = (xmin + xmax) / 2.0# - rTarget2.Width / 2.0#
            screenY = (ymin + ymax) / 2.0# - rTarget2.Height / 2.0#
            PerformPan(rTarget2, 0, 0, screenX, screenY, DXAux, DYAux)
            m_iniDx = CurR - DXAux
            m_iniDy = CurT - DYAux
            ' These become the baseline that DXGetDisplayLimits compares against to tell whether
            ' the view has since been panned.
            m_IniPanX = DXProjection
            m_IniPanY = DyProjection
        End If

        oneFrameRender()
        Return True
    End Function

    ''' <summary>
    ''' Moves linearly from the previous camera and window to the new ones in DASH_LINE_LENGTH steps
    ''' of about 100 ms each. A frame is drawn only when the step number advances. Eye, focus, the
    ''' four window edges and the far distance are all interpolated by the same fraction, i /
    ''' DASH_LINE_LENGTH.
    ''' </summary>
    Public Function Animate(ByVal PrevEye As Vector3, ByVal PrevFocus As Vector3, ByVal CurEye As Vector3, ByVal CurFocus As Vector3, ByVal PrevDist As Single, ByVal PrevL As Single, ByVal PrevR As Single, ByVal PrevT As Single, ByVal PrevB As Single, ByVal CurDist As Single, ByVal CurL As Single, ByVal CurR As Single, ByVal CurT As Single, ByVal CurB As Single, ByVal near As Single) As Boolean
        Dim i As Integer
        Dim DashLineLengthLocal As Integer
        DashLineLengthLocal = DASH_LINE_LENGTH
        i = 0
        Dim j As Integer
        Dim Elapsed As Integer
        Dim ini_time1 As Integer
        ini_time1 = Environment.TickCount
        Dim CoordFact As Single
        Dim NodeCoordFact As Single
        Dim BeamCoordFact As Single
        Dim FrameCoordFact As Single
        Dim slablocalect As Single
        Dim ObjectFact As Single
        Dim TempCoordLength As Single
        Dim TempLoadFact As Single
        Dim TempDispFact As Single
        Dim CurR2 As Single
        Dim CurL2 As Single
        Dim CurT2 As Single
        Dim CurB2 As Single
        Dim projMatrix As Matrix
        Dim TempDist As Single
        Dim TempL As Single
        Dim TempR As Single
        Dim TempT As Single
        Dim TempB As Single
        Dim TempNear As Single
        j = 0
        ' The flag is held True while the loop renders and cleared once it ends.
        CheckTimeWhileRendering = True
        While i <= DashLineLengthLocal - 1
            Elapsed = Environment.TickCount - ini_time1
            'Must Use 100 as it corresponds with Delaystep
            i = CInt(Elapsed / (100)) + 1

            ' j remembers the last step drawn, so a step is not re-rendered while the clock stays
            ' within it.
            If j < i Then
                j = i


                Dim ViewMatrix As Matrix
                Dim TempEye As Vector3 = New Vector3(PrevEye.X + (CurEye.X - PrevEye.X) / DashLineLengthLocal * i, PrevEye.Y + (CurEye.Y - PrevEye.Y) / DashLineLengthLocal * i, PrevEye.Z + (CurEye.Z - PrevEye.Z) / DashLineLengthLocal * i)

                Dim TempFocus As Vector3 = New Vector3(PrevFocus.X + (CurFocus.X - PrevFocus.X) / DashLineLengthLocal * i, PrevFocus.Y + (CurFocus.Y - PrevFocus.Y) / DashLineLengthLocal * i, PrevFocus.Z + (CurFocus.Z - PrevFocus.Z) / DashLineLengthLocal * i)
                ViewMatrix = New Matrix


                ViewMatrix = LookAt(TempEye, TempFocus)


                TempL = PrevL + (CurL - PrevL) / DashLineLengthLocal * i
                TempR = PrevR + (CurR - PrevR) / DashLineLengthLocal * i
                TempT = PrevT + (CurT - PrevT) / DashLineLengthLocal * i
                TempB = PrevB + (CurB - PrevB) / DashLineLengthLocal * i
                TempDist = PrevDist + (CurDist - PrevDist) / DashLineLengthLocal * i

                If m_OrthoView = 3 Or m_OrthoView = 4 Or m_AperAngle = 0 Then
                    ' Orthographic frames use a fixed near plane of 0.1. Perspective frames use
                    ' the near distance passed in.
                    projMatrix = Matrix.OrthoOffCenterRH(TempL, TempR, TempB, TempT, 0.1, TempDist)
                Else
                    projMatrix = Matrix.PerspectiveOffCenterRH(TempL, TempR, TempB, TempT, near, TempDist)
                End If
                ChangeProjection(projMatrix)
                ChangeView(ViewMatrix)
                oneFrameRender()

            End If

            Elapsed = Environment.TickCount
        End While
        CheckTimeWhileRendering = False


    End Function


    ''' <summary>
    ''' This overload with camera vectors and apertures has no body, so it returns False without
    ''' changing the view.
    ''' </summary>
    Public Function Animate(ByVal ipw As Integer, ByVal PrevEye As Vector3, ByVal PrevFocus As Vector3, ByVal PrevCamera As Vector3, ByVal PrevAper As Double, ByVal CurEye As Vector3, ByVal CurFocus As Vector3, ByVal CurCamera As Vector3, ByVal CurAper As Double, ByVal PrevDist As Single, ByVal PrevL As Single, ByVal PrevR As Single, ByVal PrevT As Single, ByVal PrevB As Single, ByVal CurDist As Single, ByVal CurL As Single, ByVal CurR As Single, ByVal CurT As Single, ByVal CurB As Single) As Boolean

    End Function
    ''' <summary>
    ''' Rebuilds the current projection window from the zoom and pan state, then re-derives
    ''' DXProjection and DyProjection from that window. The far distance comes from
    ''' GetSuitableEyeDistanceFromFocus.
    ''' </summary>
    Public Function FindCurrentDistLRTB(ByRef picDX As PictureBox, ByRef dist As Single, ByRef l As Single, ByRef r As Single, ByRef t As Single, ByRef b As Single) As Boolean
        Dim near As Single
        dist = GetSuitableEyeDistanceFromFocus(near)
        Dim ZoomFactorTemp As Double
        Dim DXAux As Single
        Dim DYAux As Single
        If m_OrthoView = 3 Or m_OrthoView = 4 Or m_AperAngle = 0 Then
            ZoomFactorTemp = ZoomFactorX
            ' Multiplying and then dividing by the same size leaves DXAux equal to DXProjection. A
            ' control of zero size would make this NaN.
            DXAux = CSng(DXProjection * picDX.Width / picDX.Width)
            DYAux = CSng(DyProjection * picDX.Height / picDX.Height)
            l = CSng(-picDX.Width / 2.0# * ZoomFactorTemp - DXAux * picDX.Width * ZoomFactorTemp)
            r = CSng(picDX.Width / 2.0# * ZoomFactorTemp - DXAux * picDX.Width * ZoomFactorTemp)
            t = CSng(picDX.Height / 2.0# * ZoomFactorTemp + DYAux * picDX.Height * ZoomFactorTemp)
            b = CSng(-picDX.Height / 2.0# * ZoomFactorTemp + DYAux * picDX.Height * ZoomFactorTemp)
        Else
            ZoomFactorTemp = ZoomFactorX
            DXAux = CSng(DXProjection * picDX.Width / picDX.Width)
            DYAux = CSng(DyProjection * picDX.Height / picDX.Height)
            Dim a As Single
            Dim b2 As Single
            ' The perspective window size comes from the stored zoom width and height. The pan
            ' shift still uses ZoomFactorX.
            a = m_ZoomWidth
            b2 = m_ZoomHeight
            Dim tanb2theta As Double
            l = CSng(-a / 2 - DXAux * ZoomFactorTemp * picDX.Width)
            r = CSng(a / 2 - DXAux * ZoomFactorTemp * picDX.Width)
            t = CSng(b2 / 2 + DYAux * ZoomFactorTemp * picDX.Height)
            b = CSng(-b2 / 2 + DYAux * ZoomFactorTemp * picDX.Height)

        End If
        ' The pan offset is recovered as the window centre over the window width. For example,
        ' with W 500, zoom 0.2 and DX 0.1, l is -60 and r is 40, so -(-20)/2/100 gives back 0.1.
        ' In the orthographic case this always round-trips.
        DXProjection = -(l + r) / 2 / (r - l)
        DyProjection = (t + b) / 2 / (t - b)
        Return True

    End Function
    ''' <summary>
    ''' Builds a right-handed look-at matrix. The up direction comes from the current view type
    ''' through GetCameraVector.
    ''' </summary>
    Private Function LookAt(ByVal V1 As Vector3, ByVal V2 As Vector3) As Matrix
        Dim camera As Vector3
        camera = GetCameraVector()
        'lookat for ortho
        Return Matrix.LookAtRH(V1, V2, camera)

    End Function
    Private Function LookAt(ByVal Eyex As Single, ByVal EyeY As Single, ByVal EyeZ As Single, ByVal FocusX As Single, ByVal FocusY As Single, ByVal FocusZ As Single) As Matrix

        Dim camera As Vector3
        camera = GetCameraVector()
        Dim EYE As Vector3 = New Vector3(Eyex, EyeY, EyeZ)
        Dim at As Vector3 = New Vector3(FocusX, FocusY, FocusZ)
        Return Matrix.LookAtRH(EYE, at, camera)
    End Function
    ''' <summary>
    ''' Same as the other overloads, but the caller supplies the up vector directly.
    ''' </summary>
    Private Function LookAt(ByVal V1 As Vector3, ByVal V2 As Vector3, ByVal V3 As Vector3) As Matrix

        Return Matrix.LookAtRH(V1, V2, V3)

    End Function


    ''' <summary>
    ''' Chooses the up vector for the view matrix. Trimetric and 3D views use +Y. Other views use
    ''' global +Z unless a user plane is active. Plan views looking exactly straight up or down use
    ''' a horizontal vector instead, because Z would be parallel to the line of sight.
    ''' </summary>
    Function GetCameraVector() As Vector3

        Dim camera As Vector3 : Dim cameraelev As Double : Dim cameraplan As Double

        If m_OrthoView = [eView].vSOTrimetric Or m_OrthoView = [eView].vS3d Or IsUserPlaneWithAxes Then
            If Not IsUserPlaneWithAxes Then camera = New Vector3(0.0, 1.0, 0.0)
        Else
            If Not IsUserPlaneActive Then
                camera = New Vector3(0.0, 0.0, 1.0)     'Z global axis
            End If

            If m_OrthoView = [eView].vSOPlan Then
                If GetPlanAndElevAngleinDegrees(cameraplan, cameraelev) Then
                    ' The test needs the elevation to be exactly ±90 degrees. The up vector then
                    ' points along m_PlanAngle + π in the XY plane.
                    If cameraelev = 90 Or cameraelev = -90 Then
                        Dim VectorAngle As Double = m_PlanAngle + PI
                        camera = New Vector3(Cos(VectorAngle), Sin(VectorAngle), 0)
                    End If
                End If
            End If

        End If
        Return camera
    End Function

    ''' <summary>
    ''' Unpacks an integer colour whose lowest byte is red, middle byte green and high part blue.
    ''' For example, 3*65536 + 2*256 + 1 = 197121 gives red 1, green 2 and blue 3. Tfactor becomes
    ''' alpha. If FromArgb throws, for instance on a component above 255, Nothing is returned.
    ''' </summary>
    Public Function ConvertIntegerToColor(ByVal InColor As Integer, Optional ByVal Tfactor As Integer = 255) As System.Drawing.Color
        Dim CustomColor As System.Drawing.Color


        Dim i As Boolean
        Dim Rr As Integer
        Dim IniViewVector As Integer
        Dim OutR, OutG, OutB As Integer
        Dim Temp As Double


        CustomColor = Nothing
        Try
            ' Rr holds the high part, which is passed to FromArgb as blue. OutG holds the low
            ' byte, which is passed as red.
            Rr = (Math.Abs(Int(InColor / 256 / 256)))
            Temp = Math.Abs(InColor) - Rr * 256 * 256

            If Temp < 0 Then Temp = 0
            IniViewVector = (Math.Abs(Int(Temp / 256)))
            OutG = (Math.Abs(Int(Temp - IniViewVector * 256)))
            CustomColor = System.Drawing.Color.FromArgb(Tfactor, OutG, IniViewVector, Rr)
        Catch ex As Exception
            Return CustomColor
        End Try
        ConvertIntegerToColor = CustomColor

    End Function
    ''' <summary>
    ''' For a vector (xDiff, yDiff), returns its angle in [0, 2π) by taking the Atan magnitude and
    ''' placing it in the right quadrant. For example, (-1, 1) gives Atan(-1) = -π/4, so the result
    ''' is π - π/4 = 3π/4.
    ''' </summary>
    Public Function CalCulateAngle2(ByVal xDiff As Double, ByVal yDiff As Double) As Double

        Dim Angle As Double

        Dim Unit As Double
        'Outputs an angle between 0 and 2*PI
        'Given difference between x and y values  in x and y direction
        Unit = Math.PI
        If xDiff = 0 Then


            If yDiff >= 0 Then
                Angle = Unit / 2
            Else
                Angle = Unit / 2 * 3
            End If
        End If

        ' When both differences are zero, the earlier π/2 is overwritten here, so (0, 0) yields 0.
        If yDiff = 0 Then

            If xDiff >= 0 Then
                Angle = 0
            Else
                Angle = Unit
            End If
        End If
        If xDiff <> 0 And yDiff <> 0 Then

            Angle = Math.Atan(yDiff / xDiff)
            If xDiff > 0 And yDiff > 0 Then Angle = Math.Abs(Angle)
            If xDiff < 0 And yDiff > 0 Then Angle = Unit - Math.Abs(Angle)
            If xDiff < 0 And yDiff < 0 Then Angle = Unit + Math.Abs(Angle)
            If xDiff > 0 And yDiff < 0 Then Angle = 2 * Unit - Math.Abs(Angle)

        End If
        CalCulateAngle2 = Angle


    End Function

    ''' <summary>
    ''' Empties the handle line, text and area collections by zeroing their counts and shrinking the
    ''' arrays to a single slot. ReDim Preserve keeps the 0..8 first dimension of the
    ''' two-dimensional arrays. DXHandleAreas is reallocated without Preserve, so its contents are
    ''' cleared.
    ''' </summary>
    Public Function DXInitializeHandleLinesAndTexts() As Boolean
        DXNumberHandleLines = 0

        ReDim Preserve DXHandleLines(8, 0)
        DXNumberHandleTexts = 0
        ReDim Preserve DXHandleTexts(0)
        ReDim Preserve DXHandleTextsCoord(8, 0)
        DXNumberHandleAreas = 0

        ReDim DXHandleAreas(0)

    End Function

End Class
