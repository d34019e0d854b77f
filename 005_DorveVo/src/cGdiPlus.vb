' Draws a model window's picture box with GDI+: it fits a model extent into the box, keeps
' per-window scale and limit values, and offers line, arc, polygon, gradient and text routines
' that turn model coordinates into pixels. StartGDIPlusGraphics scales the window, rebuilds its
' back bitmap and two buffered-graphics objects, and paints the background. The drawing routines
' then paint into whichever buffer GetCurrentGraphics returns. EndGDIPlusGraphics renders the
' buffers and keeps bitmap snapshots that later repaints reuse. The coordinate helpers read only
' the shared dlldraw limits, so a window's limits must be copied there before drawing
' (SetCurrentDA, SetDLLDrawForChildForm and the selection helpers do this). Pen state lives in the
' shared GlobalPen.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Runtime.InteropServices
Imports System.Math
Imports System.IO
Imports System.Drawing.Imaging
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class cGdiPlus
    ''' <summary>
    ''' Copied from the last StartGDIPlusGraphics call and read by
    ''' SetGraphicsAttributesForFasterDrawing. Being shared, it applies to every window, not just
    ''' the one whose start call set it.
    ''' </summary>
    Private Shared m_UseAntiAliasing As Boolean
    ''' <summary>
    ''' Win32 block transfer of pixels between two device contexts; dwRop selects the raster
    ''' operation that combines source and destination pixels.
    ''' </summary>
    Public Declare Auto Function BitBlt Lib "GDI32.DLL" Alias "BitBlt" (ByVal hdcDest As IntPtr, ByVal nXDest As Integer, ByVal nYDest As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hdcSrc As IntPtr, ByVal nXSrc As Integer, ByVal nYSrc As Integer, ByVal dwRop As Integer) As Boolean
    ''' <summary>
    ''' Win32 call returning a device context for a whole window, including its non-client area.
    ''' </summary>
    Public Declare Auto Function GetWindowDC Lib "user32" (ByVal hwnd As IntPtr) As IntPtr
    ''' <summary>
    ''' Single pen reused by DrawLine and the arc routines. Each call changes its colour, width,
    ''' dash and caps in place, and any setting a call does not touch carries over from earlier
    ''' calls. It stays Nothing until IntializePens runs.
    ''' </summary>
    Public Shared GlobalPen As Pen
    Public Shared myFont As Font = Nothing
    ''' <summary>
    ''' Creates GlobalPen. DrawLine and the arc routines use that pen without creating it, so this
    ''' must run before any of them.
    ''' </summary>
    Public Shared Sub IntializePens()
        GlobalPen = New Pen(Drawing.Color.AliceBlue)

    End Sub
    ''' <summary>
    ''' Replaces the shared myFont. A size of zero is raised to 1 because the Font constructor
    ''' rejects a zero size; other values pass through unchanged. No return value is set, so the
    ''' function yields False.
    ''' </summary>
    Public Shared Function PrepareFont(ByVal FontName As String, ByVal Asize As Single) As Boolean
        If Asize = 0 Then Asize = 1
        myFont = New Font(FontName, Asize)

    End Function
    ''' <summary>
    ''' Starts a GDI+ frame for window ipw. The colour arguments are integers with red in the low
    ''' byte. Returns True once the steps below complete; failures in them are not caught here.
    ''' </summary>
    Public Shared Function StartGDIPlusGraphics(ByVal ipw As Int32, _
                                  ByVal ExtraMargin As Double, _
                                  ByVal OrthoView As Int32, _
                                  ByVal Grid As Boolean, _
                                  ByVal MARGINFACTor As Double, _
                                  ByVal BackGround As Integer, _
                                  ByVal BackGroundLowerLeft As Integer, _
                                  ByVal BackGroundLowerRight As Integer, _
                                  ByVal BackGroundUpperRight As Integer, _
                                  ByVal BubbleSize As Double, _
                                  ByVal UseAntiAliasing As Boolean)

        ' Switches the window to the GDI+ picture box and hides picDX. CurrentGraphics is set to 0
        ' because GetCurrentGraphics returns a buffer only for that value. Any running animation
        ' is stopped before drawing begins.
        xMdi.GetChildForm(ipw).pic.Visible = True
        xMdi.GetChildForm(ipw).pic.Enabled = True
        xMdi.GetChildForm(ipw).picDX.Visible = False
        xMdi.GetChildForm(ipw).picDX.Enabled = False
        xMdi.GetChildForm(ipw).CurrentGraphics = 0
        cAnimate.StopAnimation(ipw)

        cSapDataStructures.SetPlotVariables(ipw, Nothing)
        ' Scaling must come before SetCurrentDA, which copies the freshly computed DllDrawPw
        ' limits into dlldraw. In the reverse order, drawing would use the previous frame's scale.
        ScaleModelWindow(ipw, ExtraMargin, OrthoView, Grid, MARGINFACTor, BubbleSize)

        ' With isnew True, the back bitmap and both buffers are discarded and reallocated at the
        ' picture box's current client size.
        SetCurrentDA(ipw, BackGround, True)
        ' BackGround keeps red in the low byte, but FromArgb reads that byte as blue. The channels
        ' are therefore swapped back and alpha is forced to 255. Example: &HFF (pure red in this
        ' layout) gives B=255 from FromArgb and ends as R=255, G=0, B=0.
        Dim cl As Drawing.Color = Drawing.Color.FromArgb(BackGround)
        cl = Drawing.Color.FromArgb(255, cl.B, cl.G, cl.R)
        xMdi.GetChildForm(ipw).pic.BackColor = cl
        ' Fills the dummy buffer, whose target is the new back bitmap, with either the plain
        ' background or the four-corner gradient.
        DrawDummy(ipw, xMdi.GetChildForm(ipw).pic, BackGround, BackGroundLowerLeft, BackGroundLowerRight, BackGroundUpperRight)
        ' Stored last. From then on, every on-screen SetGraphicsAttributesForFasterDrawing call
        ' turns smoothing off when this is False.
        m_UseAntiAliasing = UseAntiAliasing

        Return True
    End Function

    ''' <summary>
    ''' Finishes a frame. The dummy buffer is pushed into the back bitmap, the box is repainted, and
    ''' snapshots used by later repaints are kept. Any exception stops the remaining steps silently,
    ''' and True is still returned.
    ''' </summary>
    Public Shared Function EndGDIPlusGraphics(ByVal ipw As Integer, ByVal UpdateWindow As Boolean)

        Dim MyChildForm As ChildForm = xMdi.GetChildForm(ipw)


        Try

            ' Render with no argument writes to the Graphics the buffer was allocated on. For
            ' DummyBuffer that is the Graphics of bmpBack, so this call commits the frame to the
            ' back bitmap.
            MyChildForm.DummyBuffer.Render()
            MyChildForm.pic.Invalidate()
            MyChildForm.PicPaintByForce(UpdateWindow)


            ' A snapshot of the dummy buffer at the box's client size becomes bmpBackDrawing.
            ' CreateNewImageForModelWindowFromPicDummy shows that image while ToolIsDrawing is
            ' set.
            Dim rect As New System.Drawing.RectangleF(0, 0, MyChildForm.pic.ClientRectangle.Width, MyChildForm.pic.ClientRectangle.Height)
            MyChildForm.bmpBackDrawing = GetImageFromGraphicsDirect(MyChildForm.DummyBuffer, rect)

            ' Copies bmpBack onto the main buffer, shows it, and refreshes bmpBackSelected, so a
            ' later repaint in selection mode starts from this frame.
            ShowAllSelectedObjectsEnd(ipw)
        Catch ex As Exception

        End Try

        Return True
    End Function
    ''' <summary>
    ''' Rescales only when not printing; in print mode the limits are left as they are. The window
    ''' index is passed on to ScalePW, which works on that window's picture box.
    ''' </summary>
    Public Shared Sub ScaleModelWindow(ByRef i As Integer, _
                                       ByRef ExtraMargin As Double, _
                                       ByVal OrthoView As Integer, _
                                       ByVal Grid As Boolean, _
                                       ByVal MARGINFACTor As Double, _
                                       ByVal BubbleSize As Double)
        If Printing Then
        Else
            Call ScalePW(i, xMdi.GetChildForm(i).pic, ExtraMargin, OrthoView, Grid, MARGINFACTor, BubbleSize)
        End If
    End Sub
    ''' <summary>
    ''' Fits the model extent into the box DA and stores the resulting scale and limits on the child
    ''' form. DllDrawPw holds the limits that SetCurrentDA later copies into dlldraw. XS* holds the
    ''' full visible limits, and XW* the limits inset by ExtraMargin.
    ''' </summary>
    Public Shared Sub ScalePW(ByRef i As Integer, _
                              ByRef DA As PictureBox, _
                              ByRef ExtraMargin As Double, _
                              ByVal OrthoView As Integer, _
                              ByVal Grid As Boolean, _
                              ByVal MARGINFACTor As Double, _
                              ByVal BubbleSize As Double)

        Dim myChildForm As ChildForm = xMdi.GetChildForm(i)
        Dim HPixels As Integer
        Dim HTwips As Integer
        Dim DXmin As Double
        Dim DXMax As Double
        Dim DYmin As Double
        Dim DYMax As Double
        Dim inW As Double
        Dim inH As Double
        '------------------------
        inW = DA.Width
        ' Both the width and the height are needed so ScalePWSize can match the limits to the
        ' box's aspect ratio.
        inH = DA.Height

        Dim xwt As Double
        Dim yht As Double
        ' On return, xwt and yht hold the fitted model width and height before ExtraMargin. The D*
        ' variables hold the visible limits including ExtraMargin.
        Call ScalePWSize(i, inW, inH, ExtraMargin, _
                        xwt, yht, _
                        DXmin, DXMax, DYmin, DYMax, _
                        OrthoView, Grid, MARGINFACTor, BubbleSize)

        ''''''''''''''''''''''''''''''''''''''''''''''''''' 
        'ModelPixelsPerUnit is the same for the selected model window
        '''''''''''''''''''''''''''''''''''''''''''''''''''
        HPixels = inW
        ' Twips per pixel follow the screen resolution; at 96 DPI, a 400-pixel box is 6000 twips.
        HTwips = VB6.PixelsToTwipsX(HPixels)
        ' Horizontal scale in pixels per model unit. Example: a 400-pixel box showing x from -10
        ' to 110 gives 400 / 120 = 3.33. Only the x range is used, which works because ScalePWSize
        ' gives both axes the same model units per pixel.
        myChildForm.ModelPixelsPerUnit = HPixels / Abs(DXMax - DXmin)
        myChildForm.ModelUnitsPerPixel = 1 / myChildForm.ModelPixelsPerUnit

        myChildForm.ModelTwipsPerUnit = HTwips / Abs(DXMax - DXmin)
        myChildForm.ModelUnitsPerTwip = 1 / myChildForm.ModelTwipsPerUnit

        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        'assign the scaled values to the variables used for plotting
        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim DymaxREv As Double
        Dim DYminREv As Double
        Dim DXMaxREv As Double
        Dim DxminREv As Double
        DymaxREv = DYMax
        DYminREv = DYmin
        ' The REv copies are assigned crosswise, and WXmin and WXmax below take them crosswise
        ' again. The window limits therefore end up equal to DXmin and DXMax, in the usual order.
        DXMaxREv = DXmin
        DxminREv = DXMax
        myChildForm.DllDrawPw.xMin = DXmin
        myChildForm.DllDrawPw.xMax = DXMax
        myChildForm.DllDrawPw.yMin = DYmin
        myChildForm.DllDrawPw.yMax = DYMax

        ' getXOrdinate measures from WXmin and getYordinate from WYmax, so these values fix where
        ' the model origin lands in the box.
        myChildForm.DllDrawPw.WXmin = DXMaxREv
        myChildForm.DllDrawPw.WXmax = DxminREv
        myChildForm.DllDrawPw.WYmin = DYminREv
        myChildForm.DllDrawPw.WYmax = DymaxREv


        ' Kept on DllDrawPw so GetDrawDLLStructure can report it. SetCurrentDA copies
        ' ModelPixelsPerUnit instead, which holds the same value.
        myChildForm.DllDrawPw.PixelsPerUnit = myChildForm.ModelPixelsPerUnit

        Call SetPresentScreenLimits(i, DXmin, DXMax, DYmin, DYMax)

        ' Insets the visible limits on each side by half of ExtraMargin times the fitted size.
        ' Example: with ExtraMargin 0.1 and xwt 120, ScalePWSize gives DXmin -16, so XWmin = -16 +
        ' 6 = -10. With ExtraMargin 0, the window and screen limits coincide.
        myChildForm.XWmin = DXmin + ExtraMargin * xwt / 2
        myChildForm.XWmax = DXMax - ExtraMargin * xwt / 2
        myChildForm.YWmin = DYmin + ExtraMargin * yht / 2
        myChildForm.YWmax = DYMax - ExtraMargin * yht / 2


        ' Writes the four values just assigned above back to the form through the shared setter.
        Call SetPresentWindowLimits(i, myChildForm.XWmin, myChildForm.XWmax, myChildForm.YWmin, myChildForm.YWmax)

        ' Ten pixels expressed in model units, so node and pointer markers keep a fixed on-screen
        ' size at any zoom. Example: at 3.33 pixels per unit, each is 3 units.
        myChildForm.HalfNodeSize = 10 / myChildForm.ModelPixelsPerUnit
        myChildForm.HalfPonterSize = 10 / myChildForm.ModelPixelsPerUnit
        ' Edges of the box in its parent's client coordinates: Left and Top, plus the client width
        ' and height.
        myChildForm.DrawAreaLimits.fLeft = DA.Left
        myChildForm.DrawAreaLimits.fRight = DA.Left + DA.ClientRectangle.Width
        myChildForm.DrawAreaLimits.top = DA.Top
        myChildForm.DrawAreaLimits.bottom = DA.Top + DA.ClientRectangle.Height
        myChildForm.HalfDotSize = 1.5 * myChildForm.PerFontDim / 2

    End Sub
    ''' <summary>
    ''' Computes model limits that fit XPMin..YPMax into an inW by inH box, with the same scale on
    ''' both axes. Bubble padding and MARGINFACTor enlarge the extent first. The shorter axis is
    ''' then widened to the box's aspect, and the extent is centred on it. If the padded width or
    ''' height is not above 1e-6, the ByRef limits are left as passed in.
    ''' </summary>
    Public Shared Sub ScalePWSize(ByVal i As Integer, _
                                  ByVal inW As Double, _
                                  ByVal inH As Double, _
                                  ByRef ExtraMargin As Double, _
                                  ByRef xw As Double, ByRef yh As Double, _
                                  ByRef DXmin As Double, ByRef DXmax As Double, ByRef DYmin As Double, ByRef Dymax As Double, _
                                  ByVal OrthoView As Integer, ByVal Grid As Boolean, _
                                  ByVal MARGINFACTor As Double, ByVal Bubblesize As Double)

        Dim myChilDForm As ChildForm = xMdi.GetChildForm(i)
        Dim xmnt As Double = myChilDForm.XPMin
        Dim xmXt As Double = myChilDForm.XPMax
        Dim ymnt As Double = myChilDForm.YPMin
        Dim ymxt As Double = myChilDForm.YPMax

        Dim xwt As Double, ywt As Double
        ' Bubble padding depends on the view. OrthoView 3 with Grid and a nonzero margin factor
        ' adds BubbleSize on every side. OrthoView 4 under the same conditions, or OrthoView 0
        ' regardless of them, adds twice that. Other views add none.
        If OrthoView = 3 And Grid And MARGINFACTor <> 0 Then
            xmnt -= Bubblesize
            xmXt += Bubblesize
            ymxt += Bubblesize
            ymnt -= Bubblesize
        ElseIf OrthoView = 4 And Grid And MARGINFACTor <> 0 Then
            xmnt -= Bubblesize * 2
            xmXt += Bubblesize * 2
            ymxt += Bubblesize * 2
            ymnt -= Bubblesize * 2
        ElseIf OrthoView = 0 Then
            xmnt -= Bubblesize * 2
            xmXt += Bubblesize * 2
            ymxt += Bubblesize * 2
            ymnt -= Bubblesize * 2
        End If
        ' The spans pass through Single, so they carry about seven significant digits.
        xwt = CSng(xmXt - xmnt)
        ywt = CSng(ymxt - ymnt)
        Dim xm As Double
        ' The margin xm is MARGINFACTor times the larger of the two spans. It is added to both
        ' sides of both axes, so the border is equal in model units horizontally and vertically.
        If xwt > ywt Then
            xm = xwt * MARGINFACTor
        Else
            xm = ywt * MARGINFACTor
        End If
        xw = xwt + xm * 2
        yh = ywt + xm * 2
        Dim yw As Double = inH
        Dim xd As Double = inW
        ' Guards against a zero or near-zero extent, which would make the aspect comparison divide
        ' by zero.
        If yh > 0.000001 And xw > 0.000001 Then
            ' Compares the box width needed at the vertical fit with the box width available.
            ' Example: extent 0..100 by 0..50, MARGINFACTor 0.1, ExtraMargin 0, box 400x400. Then
            ' xm = 10, xw = 120, yh = 70, and 120*400/70 = 686 > 400, so x governs. yh becomes
            ' 120, x runs from -10 to 110, and y is centred on 25, running from -35 to 85.
            If xw * yw / yh > xd Then
                yh = yw * xw / xd
                DXmin = xmnt - xm - ExtraMargin * xw / 2
                DXmax = DXmin + xw + ExtraMargin * xw
                Dymax = ymnt + ywt / 2 + yh / 2 + ExtraMargin * yh / 2
                DYmin = Dymax - yh - ExtraMargin * yh
            Else
                xw = xd * yh / yw
                DXmin = xmnt + xwt / 2 - xw / 2 - ExtraMargin * xw / 2
                DXmax = DXmin + xw + ExtraMargin * xw
                DYmin = ymnt - xm - ExtraMargin * yh / 2
                Dymax = DYmin + yh + ExtraMargin * yh
            End If
        End If

    End Sub
    ''' <summary>
    ''' Sets the model extent XPMin..YPMax that ScalePWSize fits into the box; a change takes effect
    ''' at the next scaling.
    ''' </summary>
    Public Shared Sub SETPresentDisplayLimits(ByRef ipw As Int32, ByRef xMin As Double, ByRef xMax As Double, ByRef yMin As Double, ByRef yMax As Double)

        With xMdi.GetChildForm(ipw)
            .XPMin = xMin
            .XPMax = xMax
            .YPMin = yMin
            .YPMax = yMax

        End With
    End Sub
    ''' <summary>
    ''' XS* are the full visible limits including ExtraMargin, as computed by ScalePW.
    ''' </summary>
    Public Shared Sub SetPresentScreenLimits(ByRef ipw As Integer, ByRef xMin As Double, ByRef xMax As Double, ByRef yMin As Double, ByRef yMax As Double)
        With xMdi.GetChildForm(ipw)
            .XSmin = xMin
            .XSmax = xMax
            .YSmin = yMin
            .YSmax = yMax
        End With
    End Sub
    '------------------------
    Public Shared Sub SetPresentWindowLimits(ByRef ipw As Integer, ByRef xMin As Double, ByRef xMax As Double, ByRef yMin As Double, ByRef yMax As Double)
        ' XW* are the limits inset by ExtraMargin. ScalePW assigns them directly before calling
        ' this, so the values written are the same.
        With xMdi.GetChildForm(ipw)
            .XWmin = xMin
            .XWmax = xMax
            .YWmin = yMin
            .YWmax = yMax
        End With
    End Sub


    ''' <summary>
    ''' Fills grap over Pic's client area with the window background: one colour, or a blend of the
    ''' four corner colours (upper left BackGround, then lower left, lower right, upper right; OLE
    ''' colours) when they differ.
    ''' </summary>
    Private Shared Sub FillCurrentGraphicsBufferForBackGround(ByVal i As Integer, ByVal Pic As System.Windows.Forms.PictureBox, ByVal grap As System.Drawing.Graphics, _
                                ByVal BackGround As Integer, ByVal BackGroundLowerLeft As Integer, ByVal BackGroundLowerRight As Integer, ByVal BackGroundUpperRight As Integer)
        ' The gradient is sized from ClientSize, the same size SetCurrentDA uses to allocate the
        ' buffers.
        Dim w As Integer = Pic.ClientSize.Width, h As Integer = Pic.ClientSize.Height
        grap.Clear(ColorTranslator.FromOle(BackGround))
        ' Clearing first means the single-colour case needs nothing more. A zero-size box also
        ' stops here, before a gradient path is built on a rectangle with no area.
        If (BackGroundLowerLeft = BackGround And BackGroundLowerRight = BackGround And BackGroundUpperRight = BackGround) OrElse w = 0 OrElse h = 0 Then Exit Sub
        ' Corners are listed top-left, bottom-left, bottom-right, top-right, matching the order of
        ' SurroundColors below.
        Dim pts() As PointF = {New PointF(0, 0), New PointF(0, h), New PointF(w, h), New PointF(w, 0)}
        Using br As New System.Drawing.Drawing2D.PathGradientBrush(pts)
            br.SurroundColors = New Color() {ColorTranslator.FromOle(BackGround), ColorTranslator.FromOle(BackGroundLowerLeft), _
                                             ColorTranslator.FromOle(BackGroundLowerRight), ColorTranslator.FromOle(BackGroundUpperRight)}
            ' The centre colour is the integer average of the four corners per channel, so the
            ' middle blends evenly. Example: red values 255, 0, 0, 0 give 255 \ 4 = 63. Alpha is
            ' left at 255.
            br.CenterColor = Color.FromArgb((CInt(br.SurroundColors(0).R) + br.SurroundColors(1).R + br.SurroundColors(2).R + br.SurroundColors(3).R) \ 4, _
                                            (CInt(br.SurroundColors(0).G) + br.SurroundColors(1).G + br.SurroundColors(2).G + br.SurroundColors(3).G) \ 4, _
                                            (CInt(br.SurroundColors(0).B) + br.SurroundColors(1).B + br.SurroundColors(2).B + br.SurroundColors(3).B) \ 4)
            grap.FillRectangle(br, 0, 0, w, h)
        End Using
    End Sub

    ''' <summary>
    ''' Paints the background into DummyBuffer's Graphics, so it needs the buffer that SetCurrentDA
    ''' creates with isnew. In print mode, nothing is painted.
    ''' </summary>
    Public Shared Sub DrawDummy(ByVal i As Integer, _
                                ByVal Pic As System.Windows.Forms.PictureBox, _
                                ByVal BackGround As Integer, _
                                ByVal BackGroundLowerLeft As Integer, _
                                ByVal BackGroundLowerRight As Integer, _
                                ByVal BackGroundUpperRight As Integer)

        Dim myChildForm As ChildForm = xMdi.GetChildForm(i)
        If Printing Then
        Else
            Call FillCurrentGraphicsBufferForBackGround(i, Pic, myChildForm.DummyBuffer.Graphics, BackGround, _
                                    BackGroundLowerLeft, BackGroundLowerRight, BackGroundUpperRight)

        End If
    End Sub

    ''' <summary>
    ''' Splits a 24-bit colour with red in the low byte. Blue is the value divided by 65536, green
    ''' the next byte, and red the remainder. Example: 16744512 (&amp;HFF8040) gives Blue 255, green
    ''' 128, Red 64. Values outside 0..&amp;HFFFFFF yield components outside 0..255.
    ''' </summary>
    Public Shared Sub GetColorRGB(ByVal InColor As Integer, ByRef Red As Integer, ByRef green As Integer, ByRef Blue As Integer)

        Dim BLue2 As Single

        Blue = Int(InColor / 65536)
        BLue2 = CSng(InColor - Blue * 65536)
        green = Int(BLue2 / 256)

        BLue2 = BLue2 - green * 256

        Red = BLue2

    End Sub

    ''' <summary>
    ''' Prepares window ipw for drawing. The limits are copied into dlldraw first, because
    ''' getXOrdinate and getYordinate read only dlldraw; this copy happens even when printing. Then,
    ''' unless DonotChangeModelArea is set, isnew rebuilds the bitmap and buffers, while any other
    ''' call repaints the main buffer from a stored snapshot.
    ''' </summary>
    Public Shared Sub SetCurrentDA(ByRef ipw As Integer, _
                                   ByVal background As Integer, _
                                   Optional ByVal isnew As Boolean = False, _
                                   Optional ByVal DonotChangeModelArea As Boolean = False, _
                                   Optional ByVal UseOriginalBackGround As Boolean = False)
        Dim myChildForm As ChildForm = xMdi.GetChildForm(ipw)

        dlldraw.xMin = myChildForm.DllDrawPw.xMin
        dlldraw.xMax = myChildForm.DllDrawPw.xMax
        dlldraw.yMin = myChildForm.DllDrawPw.yMin
        dlldraw.yMax = myChildForm.DllDrawPw.yMax

        dlldraw.WXmin = myChildForm.DllDrawPw.WXmin
        dlldraw.WXmax = myChildForm.DllDrawPw.WXmax
        dlldraw.WYmin = myChildForm.DllDrawPw.WYmin
        dlldraw.WYmax = myChildForm.DllDrawPw.WYmax

        dlldraw.PixelsPerUnit = myChildForm.ModelPixelsPerUnit

        If Printing Then Exit Sub
        Dim r As Rectangle
        If DonotChangeModelArea = False Then

            If isnew = True Then
                With myChildForm
                    ' A box with no pixels cannot back a Bitmap, since the Bitmap constructor
                    ' rejects a zero dimension. The rebuild is therefore deferred by flagging
                    ' UpdateViewRequired, and the old buffers stay in place.
                    If .pic.ClientSize.Width = 0 OrElse .pic.ClientSize.Height = 0 Then
                        myChildForm.UpdateViewRequired = True
                        Exit Sub
                    End If

                    ' Collecting and waiting for finalizers lets memory held by discarded bitmaps
                    ' and buffers be reclaimed before a new full-size bitmap is allocated.
                    GC.Collect()
                    GC.WaitForPendingFinalizers()
                    .bmpBack = New System.Drawing.Bitmap(.pic.ClientSize.Width, .pic.ClientSize.Height)

                    GC.Collect()
                    GC.WaitForPendingFinalizers()
                    .bmpGraphics = System.Drawing.Graphics.FromImage(.bmpBack)
                    ''enables the graphics code to be painted on the picture box independently of the paint event.
                    r = New Rectangle(0, 0, .pic.ClientSize.Width, .pic.ClientSize.Height)
                    ' Old contexts and buffers are disposed before new ones replace them. Each is
                    ' checked first, so a first call, when they are still Nothing, passes.
                    If .DummyContext Is Nothing = False Then .DummyContext.Dispose()
                    If .DummyBuffer Is Nothing = False Then .DummyBuffer.Dispose()
                    If .MainContext Is Nothing = False Then .MainContext.Dispose()
                    If .MainBuffer Is Nothing = False Then .MainBuffer.Dispose()

                    ' DummyBuffer targets the Graphics of bmpBack, so its Render writes into the
                    ' back bitmap. MainBuffer targets a Graphics on the picture box's window
                    ' handle, so its Render puts pixels on screen. Both use the same client
                    ' rectangle.
                    .DummyContext = New BufferedGraphicsContext()
                    .DummyBuffer = .DummyContext.Allocate(.bmpGraphics, r)

                    .MainContext = New BufferedGraphicsContext()
                    .MainBuffer = .MainContext.Allocate(Graphics.FromHwnd(.pic.Handle), r)

                    GC.Collect()
                    GC.WaitForPendingFinalizers()
                End With

            Else
                ' Not new: the main buffer is cleared and refilled from the snapshot chosen by the
                ' window's state, erasing anything drawn on it since.
                Call CreateNewImageForModelWindowFromPicDummy(ipw, background, UseOriginalBackGround)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears whichever buffer GetCurrentGraphics returns to the picture box's background colour,
    ''' which StartGDIPlusGraphics set. Returns False only when no child form exists for ipw.
    ''' </summary>
    Public Shared Function ClearCurrentGraphics(ByVal ipw As Integer) As Boolean
        Dim myChildForm As ChildForm = xMdi.GetChildForm(ipw)
        If myChildForm Is Nothing Then
            Return False
        Else
            Dim grap As System.Drawing.Graphics = GetCurrentGraphics(ipw)
            grap.Clear(myChildForm.pic.BackColor)
            Return True
        End If

    End Function
    ''' <summary>
    ''' Restores the main buffer from a stored bitmap, clearing it to BackGround first so
    ''' transparent parts of the bitmap show the background. When updating, or when
    ''' UseOriginalBackGround is set, the plain back bitmap is used. Otherwise the snapshot for the
    ''' active mode is used, falling back to bmpBack when that snapshot is Nothing. Errors are
    ''' swallowed and True is returned regardless.
    ''' </summary>
    Public Shared Function CreateNewImageForModelWindowFromPicDummy(ByVal ipw As Integer, ByVal BackGround As Integer, Optional ByVal UseOriginalBackGround As Boolean = False) As Boolean
        Dim myChildForm As ChildForm

        Try
            myChildForm = xMdi.GetChildForm(ipw)
            With myChildForm


                If .UpdatingWindow Then
                    'if updating draw original backgrond
                    .MainBuffer.Graphics.Clear(System.Drawing.ColorTranslator.FromOle(BackGround))
                    .MainBuffer.Graphics.DrawImageUnscaled(.bmpBack, 0, 0)

                ElseIf UseOriginalBackGround Then
                    .MainBuffer.Graphics.Clear(System.Drawing.ColorTranslator.FromOle(BackGround))
                    .MainBuffer.Graphics.DrawImageUnscaled(.bmpBack, 0, 0)

                Else
                    .MainBuffer.Graphics.Clear(ColorTranslator.FromOle(BackGround))
                    ' Only the first true state flag counts, in the order selection, plane view,
                    ' tool drawing. A window showing both selections and a plane view gets the
                    ' selection snapshot.
                    If .ShowingSelects Then
                        If .bmpBackSelected Is Nothing Then
                            .MainBuffer.Graphics.DrawImageUnscaled(.bmpBack, 0, 0)
                        Else
                            .MainBuffer.Graphics.DrawImageUnscaled(.bmpBackSelected, 0, 0)
                        End If
                    ElseIf .ShowingPlane Then
                        If .bmpBackPlaneView Is Nothing Then
                            .MainBuffer.Graphics.DrawImageUnscaled(.bmpBack, 0, 0)
                        Else
                            .MainBuffer.Graphics.DrawImageUnscaled(.bmpBackPlaneView, 0, 0)
                        End If
                    ElseIf .ToolIsDrawing Then
                        If .bmpBackDrawing Is Nothing Then
                            .MainBuffer.Graphics.DrawImageUnscaled(.bmpBack, 0, 0)
                        Else
                            .MainBuffer.Graphics.DrawImageUnscaled(.bmpBackDrawing, 0, 0)
                        End If
                    Else
                        .MainBuffer.Graphics.DrawImageUnscaled(.bmpBack, 0, 0)
                    End If
                End If
            End With

        Catch ex As Exception

        End Try

        Return True
    End Function
    ''' <summary>
    ''' Copies rect of a drawing buffer into a new bitmap: the buffer is rendered into the bitmap
    ''' shifted by rect X and Y, so the copy starts at 0,0. A width or height of 0 makes the Bitmap
    ''' constructor throw.
    ''' </summary>
    Public Shared Function GetImageFromGraphicsDirect(ByVal buffer As System.Drawing.BufferedGraphics, ByVal rect As System.Drawing.RectangleF) As System.Drawing.Bitmap
        ' Callers in this class pass a rectangle at 0,0, so the translation is zero and the whole
        ' client area is copied.
        Dim NewImage As New System.Drawing.Bitmap(CInt(rect.Width), CInt(rect.Height))
        Using gNew As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(NewImage)
            gNew.TranslateTransform(-CInt(rect.X), -CInt(rect.Y))
            ' Render with a Graphics argument draws the buffer's contents through gNew's
            ' transform, not to the buffer's own target.
            buffer.Render(gNew)
        End Using
        Return NewImage
    End Function
    ''' <summary>
    ''' Ends a selection display. bmpBack is drawn over the main buffer without clearing it, and
    ''' dlldraw is re-synced to the window. The buffer is then shown and kept as bmpBackSelected for
    ''' later repaints in selection mode.
    ''' </summary>
    Public Shared Sub ShowAllSelectedObjectsEnd(ByRef i As Integer)
        Dim mychildform As ChildForm
        mychildform = xMdi.GetChildForm(i)

        CreateNewImageForModelWindowFromPicDummySnap(i)
        dlldraw.xMin = mychildform.DllDrawPw.xMin
        dlldraw.xMax = mychildform.DllDrawPw.xMax
        dlldraw.yMin = mychildform.DllDrawPw.yMin
        dlldraw.yMax = mychildform.DllDrawPw.yMax

        dlldraw.WXmin = mychildform.DllDrawPw.WXmin
        dlldraw.WXmax = mychildform.DllDrawPw.WXmax
        dlldraw.WYmin = mychildform.DllDrawPw.WYmin
        dlldraw.WYmax = mychildform.DllDrawPw.WYmax

        dlldraw.PixelsPerUnit = mychildform.ModelPixelsPerUnit
        '-----------------
        mychildform.MainBuffer.Render()
        Dim rect As New System.Drawing.RectangleF(0, 0, mychildform.pic.ClientRectangle.Width, mychildform.pic.ClientRectangle.Height)
        mychildform.bmpBackSelected = GetImageFromGraphicsDirect(mychildform.MainBuffer, rect)
    End Sub

    ''' <summary>
    ''' First half of a selection display. It lays bmpBack onto the main buffer and syncs dlldraw,
    ''' so selection marks drawn next land at the right pixels; ShowingSelectionEnd then shows and
    ''' stores them. Returns Nothing, which as a Boolean is False.
    ''' </summary>
    Public Shared Function ShowingSelectionStart(ByVal i As Integer) As Boolean

        Dim mychildform As ChildForm
        mychildform = xMdi.GetChildForm(i)

        CreateNewImageForModelWindowFromPicDummySnap(i)

        dlldraw.xMin = mychildform.DllDrawPw.xMin
        dlldraw.xMax = mychildform.DllDrawPw.xMax
        dlldraw.yMin = mychildform.DllDrawPw.yMin
        dlldraw.yMax = mychildform.DllDrawPw.yMax

        dlldraw.WXmin = mychildform.DllDrawPw.WXmin
        dlldraw.WXmax = mychildform.DllDrawPw.WXmax
        dlldraw.WYmin = mychildform.DllDrawPw.WYmin
        dlldraw.WYmax = mychildform.DllDrawPw.WYmax

        dlldraw.PixelsPerUnit = mychildform.ModelPixelsPerUnit
        Return Nothing
    End Function

    ''' <summary>
    ''' Renders the main buffer to the screen and keeps it as bmpBackSelected. Call it after the
    ''' selections drawn following ShowingSelectionStart. No return value is set, so the result is
    ''' False.
    ''' </summary>
    Public Shared Function ShowingSelectionEnd(ByVal i As Integer) As Boolean
        Dim MyChildForm As ChildForm = xMdi.GetChildForm(i)

        MyChildForm.MainBuffer.Render()
        Dim rect As New System.Drawing.RectangleF(0, 0, MyChildForm.pic.ClientRectangle.Width, MyChildForm.pic.ClientRectangle.Height)
        MyChildForm.bmpBackSelected = GetImageFromGraphicsDirect(MyChildForm.MainBuffer, rect)

    End Function
    ''' <summary>
    ''' Draws bmpBack at 0,0 over the main buffer without clearing it. The bitmap has the client
    ''' size, so earlier content is replaced except where the bitmap is transparent. Errors, such as
    ''' a missing buffer, are ignored.
    ''' </summary>
    Public Shared Function CreateNewImageForModelWindowFromPicDummySnap(ByVal ipw As Integer) As Boolean
        Dim mychildform As ChildForm = xMdi.GetChildForm(ipw)
        Try

            With mychildform
                .MainBuffer.Graphics.DrawImageUnscaled(.bmpBack, 0, 0)
            End With
        Catch ex As Exception

        End Try

        Return True
    End Function
    '--Returns the extends of drawing area------------
    Public Shared Function GetDrawDLLStructure(ByVal ipw As Int32, ByRef xMin As Double, ByRef xMax As Double, ByRef yMin As Double, ByRef yMax As Double, ByRef WXMin As Double, ByRef WXMax As Double, ByRef WYMin As Double, ByRef WYMax As Double, ByRef PixelsPerUnit As Double) As Boolean

        ' Reads the values that ScalePW stored on the form, not the shared dlldraw, so it reports
        ' this window's limits even when another window was drawn last. No return value is set, so
        ' the function yields False.
        Dim myChildForm As ChildForm = xMdi.GetChildForm(ipw)

        With myChildForm
            xMin = .DllDrawPw.xMin
            xMax = .DllDrawPw.xMax
            yMin = .DllDrawPw.yMin
            yMax = .DllDrawPw.yMax

            WXMin = .DllDrawPw.WXmin
            WXMax = .DllDrawPw.WXmax
            WYMin = .DllDrawPw.WYmin
            WYMax = .DllDrawPw.WYmax

            PixelsPerUnit = .DllDrawPw.PixelsPerUnit
        End With


    End Function
    ''' <summary>
    ''' Makes window ipw the target of the coordinate helpers by copying its limits and scale into
    ''' dlldraw. A missing form leaves dlldraw unchanged.
    ''' </summary>
    Public Shared Sub SetDLLDrawForChildForm(ByVal ipw As Integer)

        Dim mychildform As ChildForm = xMdi.GetChildForm(ipw)
        If mychildform Is Nothing Then Exit Sub
        dlldraw.xMin = mychildform.DllDrawPw.xMin
        dlldraw.xMax = mychildform.DllDrawPw.xMax
        dlldraw.yMin = mychildform.DllDrawPw.yMin
        dlldraw.yMax = mychildform.DllDrawPw.yMax

        dlldraw.WXmin = mychildform.DllDrawPw.WXmin
        dlldraw.WXmax = mychildform.DllDrawPw.WXmax
        dlldraw.WYmin = mychildform.DllDrawPw.WYmin
        dlldraw.WYmax = mychildform.DllDrawPw.WYmax

        dlldraw.PixelsPerUnit = mychildform.ModelPixelsPerUnit


    End Sub

    ''' <summary>
    ''' Draws a two-colour line between two model points. A solid C2 line is first drawn along the
    ''' whole length. The line is then walked in steps of six pixels, measured in model units,
    ''' alternating a dashed C1 pen with the solid C2 pen. A zero-length line exits before drawing
    ''' and returns False; exceptions are swallowed.
    ''' </summary>
    Public Shared Function DrawMultiColorLine(ByVal ipw As Int32, ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal penX1 As Integer, ByVal PenY1 As Integer, ByVal PenX2 As Integer, ByVal PenY2 As Integer, ByVal PenClrA1 As Integer, ByVal PenClrR1 As Integer, ByVal PenClrG1 As Integer, ByVal PenClrB1 As Integer, ByVal PenClrA2 As Integer, ByVal PenClrR2 As Integer, ByVal PenClrG2 As Integer, ByVal PenClrB2 As Integer, ByVal Width As Single) As Boolean
        Try
            ' Dis is in model units, the same units as LinLen below.
            Dim Dis As Double = Sqrt((X1 - X2) ^ 2 + (Y1 - Y2) ^ 2)
            If Dis = 0 Then
                Exit Function
            End If

            Dim StartX As Double = X1
            Dim StartY As Double = Y1
            Dim EndX As Double = X1 - (Y2 - Y1) / Dis * 8
            Dim EndY As Double = Y1 + (X2 - X1) / Dis * 8

            Dim Angle As Double = Math.Atan2(Y2 - Y1, X2 - X1) * 180 / PI

            Dim startpoint As New PointF(StartX, StartY)
            Dim EndPoint As New PointF(EndX, EndY)

            Dim C1 As Color = System.Drawing.Color.FromArgb(PenClrA1, PenClrR1, PenClrG1, PenClrB1)
            Dim C2 As Color = System.Drawing.Color.FromArgb(PenClrA2, PenClrR2, PenClrG2, PenClrB2)


            Dim linGrBrush As New Drawing2D.LinearGradientBrush(startpoint, EndPoint, C1, C2)
            linGrBrush.SetSigmaBellShape(0.5, 1.0F)
            linGrBrush.RotateTransform(Angle)


            Dim gr As System.Drawing.Graphics = GetCurrentGraphics(ipw)
            SetGraphicsAttributesForFasterDrawing(gr)
            Dim sqx1 As Single = getXOrdinate(X1), sqy1 As Single = getYordinate(Y1)
            Dim sqX2 As Single = getXOrdinate(X2), sqy2 As Single = getYordinate(Y2)

            Dim myPen As New Pen(linGrBrush, 5)
            Dim myPen1 As New Pen(C1)
            Dim myPen2 As New Pen(C2)
            Dim myStyle As System.Drawing.Drawing2D.DashStyle
            myStyle = DashStyle.Custom
            myPen1.DashStyle = myStyle
            myPen1.DashPattern = New Single() {8.0F, 2.0F}

            ' Six pixels converted to model units with the scale in dlldraw. Example: at 2 pixels
            ' per unit LinLen is 3, so a 10-unit line is split at 3, 6 and 9. That gives C1 for
            ' 0..3, C2 for 3..6, C1 for 6..9 and C2 for the final 9..10.
            Dim LinLen As Double = 6 / dlldraw.PixelsPerUnit
            Dim Length As Double
            Dim Draw As Boolean = True

            gr.DrawLine(myPen2, sqx1, sqy1, sqX2, sqy2)
            Dim sqx1a As Integer = CInt(sqx1 + (sqy2 - sqy1) / Dis)
            Dim sqXX2 As Integer = CInt(sqX2 + (sqy2 - sqy1) / Dis)
            Dim sqy1a As Integer = CInt(sqy1 - (sqX2 - sqx1) / Dis)

            Dim sqy2a As Integer = CInt(sqy2 - (sqX2 - sqx1) / Dis)

            sqx1a = CInt(sqx1 - (sqy2 - sqy1) / Dis)
            Dim sqXX2a As Integer = CInt(sqX2 - (sqy2 - sqy1) / Dis)
            Dim sqy1a1 As Integer = CInt(sqy1 + (sqX2 - sqx1) / Dis)

            Dim sqy2a2 As Integer = CInt(sqy2 + (sqX2 - sqx1) / Dis)

            While Length < Dis
                StartX = X1 + (X2 - X1) / Dis * Length
                StartY = Y1 + (Y2 - Y1) / Dis * Length

                Length += LinLen
                ' The last step is clipped to the end point so no piece runs past X2,Y2. The loop
                ' then ends because Length equals Dis.
                If Length > Dis Then Length = Dis
                EndX = X1 + (X2 - X1) / Dis * Length
                EndY = Y1 + (Y2 - Y1) / Dis * Length

                ' The F variants keep fractional pixel positions, so the short pieces join without
                ' rounding gaps.
                sqx1 = getXOrdinateF(StartX)
                sqy1 = getYordinateF(StartY)
                sqX2 = getXOrdinateF(EndX)
                sqy2 = getYordinateF(EndY)

                ' Draw starts True, so the first piece uses the dashed C1 pen.
                If Draw Then
                    Draw = False
                    gr.DrawLine(myPen1, sqx1, sqy1, sqX2, sqy2)
                Else
                    Draw = True
                    gr.DrawLine(myPen2, sqx1, sqy1, sqX2, sqy2)
                End If

            End While

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Same split as GetColorRGB: the high byte goes to B and the low byte to r. Example: 16744512
    ''' (&amp;HFF8040) gives r 64, g 128, B 255. Expects 0..&amp;HFFFFFF; larger or negative values
    ''' give parts outside 0..255, which later FromArgb calls reject.
    ''' </summary>
    Public Shared Sub DivideRGBColors(ByVal clr As Integer, ByRef r As Integer, ByRef g As Integer, ByRef B As Integer)
        Dim rv As Integer = CInt(Int(clr / (256 * 256)))
        Dim remainder As Integer = CInt(clr - rv * (256 * 256))
        Dim gv As Integer = CInt(Int(remainder / 256))
        remainder = remainder - gv * 256
        Dim bv As Integer = remainder
        r = bv
        g = gv
        B = rv
    End Sub

    ''' <summary>
    ''' Draws a colour legend in screen pixels: either a row of bands along the bottom of the box or
    ''' a column at its right edge, followed by labels. Colors and Text are read from index 1 up to
    ''' NumColors. Text(0) holds a power-of-ten exponent that must convert to Integer. Bands use
    ''' tFactor as the fill alpha; labels use TextColor with the shared SnapFont.
    ''' </summary>
    Public Shared Function DALegend(ByVal ipw As Int32, ByRef NumColors As Integer, ByRef Colors() As Integer, ByRef Values() As Double, ByVal fmt As String, ByRef Text() As String, ByRef PrintText As Boolean, ByRef tFactor As Integer, ByVal DrawVertically As Boolean, ByVal TextColor As Integer) As Boolean

        Dim myChildForm As ChildForm = xMdi.GetChildForm(ipw)
        Dim I As Integer, X1 As Double, X2 As Double, Y1 As Double, Y2 As Double
        Dim Texts As String, Text1 As String, s As String, Value As Integer
        Dim FR As Integer, FG As Integer, FB As Integer
        Dim ER As Integer, EG As Integer, EB As Integer, tr As Integer, TG As Integer, TB As Integer

        ' Horizontal bands are lifted by the status panel's height so they sit above it.
        Dim screenOffSet As Integer = MDIMe.panStatus.Height
        Dim H As Double = xMdi.GetChildForm(ipw).pic.Height
        Dim Up As Double, PerCharacterW As Double
        Dim W As Double = myChildForm.pic.Width
        Up = xMdi.GetChildForm(ipw).pic.ClientSize.Width
        ' Negative one-thirtieth of the client height; added to Y21, it places the band's upper
        ' edge above its lower edge. Example: a client height of 600 and a status panel of 20 give
        ' PerCharacterW -20, Y1a 560 and Y2a 580, a band 20 pixels tall.
        PerCharacterW = -xMdi.GetChildForm(ipw).pic.ClientSize.Height / 30
        Dim xstart1 As Double, X11 As Double, Y1a As Double
        Dim X21 As Double, Y21 As Double, Y2a As Double

        If DrawVertically = False Then
            xstart1 = 0
            Y21 = xMdi.GetChildForm(ipw).pic.Height
            Y1a = Y21 - screenOffSet + 1 * PerCharacterW
            Y2a = Y21 - screenOffSet + 0 * PerCharacterW
        Else
            ' Vertical legend: a column 20 pixels wide and 10 pixels in from the right edge,
            ' starting 15 percent down the box. PerCharacterW is set to 20, so labels use size 10.
            xstart1 = Up - 10 - 20
            Y21 = 0.15 * xMdi.GetChildForm(ipw).pic.Height
            X11 = xstart1
            X21 = xstart1 + 20
            PerCharacterW = 20
        End If

        ' Continuous mode walks the NumColors - 1 gaps between neighbouring colours. For each gap
        ' it computes the band position and the average of Colors(I) and Colors(I + 1), channel by
        ' channel.
        If xMdi.GetChildForm(ipw).wsVB6.AreaContourContinuous = True Then
            For I = 1 To NumColors - 1

                If DrawVertically = False Then
                    X11 = xstart1 + Up / (NumColors - 1) * (I - 1)
                    X21 = xstart1 + Up / (NumColors - 1) * (I)
                    X1 = X11 * W / Up
                    Y1 = Y1a * H / PerCharacterW
                    X2 = X21 * W / Up
                    Y2 = Y2a * H / PerCharacterW

                    Call DivideRGBColors(Colors(I), FR, FG, FB)
                    Call DivideRGBColors(Colors(I + 1), ER, EG, EB)

                    tr = CInt((FR + ER) / 2)
                    TG = CInt((FG + EG) / 2)
                    TB = CInt((FB + EB) / 2)
                End If
            Next I
        Else
            For I = 0 To NumColors - 1
                If DrawVertically = False Then
                    X11 = xstart1 + Up / NumColors * (I)
                    X21 = xstart1 + Up / NumColors * (I + 1)
                Else
                    Y1a = Y21 + 0.7 * xMdi.GetChildForm(ipw).pic.ClientSize.Height / NumColors * (I)
                    Y2a = Y21 + 0.7 * xMdi.GetChildForm(ipw).pic.ClientSize.Height / NumColors * (I + 1)
                End If

                ' Each band gets an outline in the full colour, then a fill with alpha tFactor.
                ' The isScreenCoordinates argument is True, so both stay in pixels.
                Call DrawLine(ipw, X11, Y1a, X21, Y1a, Colors(NumColors - I), 0, False, 255, , 0, True)
                Call DrawLine(ipw, X21, Y1a, X21, Y2a, Colors(NumColors - I), 0, False, 255, , 0, True)
                Call DrawLine(ipw, X21, Y2a, X11, Y2a, Colors(NumColors - I), 0, False, 255, , 0, True)
                Call DrawLine(ipw, X11, Y2a, X11, Y1a, Colors(NumColors - I), 0, False, 255, , 0, True)
                Call DivideRGBColors(Colors(NumColors - I), FR, FG, FB)

                Call DrawQuadOnModalFormFromVB6(ipw, tFactor, FR, FG, FB, X11, Y1a, X21, Y1a, X21, Y2a, X11, Y2a, True)

            Next I
        End If

        Call DivideRGBColors(TextColor, tr, TG, TB)
        If PrintText = False Then

            ' Boundary labels: Text(I) is right-aligned so it ends at the start of band I - 1,
            ' counting bands from 0. For I = 2, that is the boundary between the first and second
            ' bands; Text(1) is not shown. Vertically the order is reversed, so Text(NumColors)
            ' sits at the boundary under the top band.
            For I = 2 To NumColors
                Text1 = Text(I)
                If DrawVertically = False Then
                    Call PlusTextRightGeneralDirect(ipw, xstart1 + Up / NumColors * (I - 1), Y1a - 0.5 * PerCharacterW, 0, 255, tr, TG, TB, Text1, SnapFont, Abs(0.5 * PerCharacterW))
                Else
                    Call PlusTextRightGeneralDirect(ipw, X11, Y21 + 0.7 * xMdi.GetChildForm(ipw).pic.ClientSize.Height / NumColors * (NumColors - I + 1), 0, 255, tr, TG, TB, Text1, SnapFont, Abs(0.5 * PerCharacterW))

                End If

            Next I

            ' Text(0) is converted to Integer. A nonzero value is shown as a suffix after the last
            ' band, for example 3 as E+3 and -2 as E-2; zero shows nothing.
            Value = Text(0)
            If Value <> 0 Then
                If Value >= 0 Then s = "E+" & Format(Value, "") + ""
                If Value < 0 Then s = "E" & Format(Value, "") + ""

                If DrawVertically = False Then
                    Call PlusTextRightGeneralDirect(ipw, xstart1 + Up, Y1a - 0.5 * PerCharacterW, 0, 255, tr, TG, TB, s, SnapFont, Abs(0.5 * PerCharacterW))
                Else
                    Call PlusTextRightGeneralDirect(ipw, xstart1 + 20, Y21 - 4, 0, 255, tr, TG, TB, s, SnapFont, Abs(0.5 * PerCharacterW))

                End If
            End If
        Else
            ' With PrintText True, Text(1) through Text(NumColors) are all shown. Each one ends at
            ' the start of band I - 1, so Text(1) ends at the legend's starting edge.
            For I = 1 To NumColors
                Texts = Text(I)
                If DrawVertically = False Then
                    Call PlusTextRightGeneralDirect(ipw, xstart1 + Up / NumColors * (I - 1), Y1a - 0.5 * PerCharacterW, 0, 255, tr, TG, TB, Texts, SnapFont, Abs(0.5 * PerCharacterW))
                Else
                    Call PlusTextRightGeneralDirect(ipw, X11, Y21 + 0.7 * xMdi.GetChildForm(ipw).pic.ClientSize.Height / NumColors * (NumColors - I + 1), 0, 255, tr, TG, TB, Texts, SnapFont, Abs(0.5 * PerCharacterW))

                End If
            Next I
        End If

    End Function
    ''' <summary>
    ''' Draws one line with the shared GlobalPen on the current buffer. Points are model coordinates
    ''' converted through dlldraw unless isScreenCoordinates is True. Thick sets the pen width, and
    ''' IsDashed takes priority over isDotted. EndCap 1, 2 or 3 adds an arrow at the start, the end
    ''' or both. Errors, including a missing buffer, are swallowed.
    ''' </summary>
    Public Shared Function DrawLine(ByVal ipw As Int32, ByVal X1 As Double, ByVal Y1 As Double, _
                                    ByVal X2 As Double, ByVal Y2 As Double, _
                                    ByVal Color As Int32, _
                                    ByVal Thick As Single, _
                                    ByVal IsDashed As Boolean, _
                                    Optional ByVal Tfactor As Int32 = 255, Optional ByVal isDotted As Boolean = False, Optional ByVal EndCap As Integer = 0, Optional ByVal isScreenCoordinates As Boolean = False) As Boolean
        Try
            Dim grap As Graphics = GetCurrentGraphics(ipw)
            SetGraphicsAttributesForFasterDrawing(grap)
            Dim color1 As System.Drawing.Color
            Dim mypen As Drawing.Pen = cGdiPlus.GlobalPen
            Dim sqx1 As Single, sqy1 As Single
            Dim sqX2 As Single, sqy2 As Single
            If isScreenCoordinates Then
                sqx1 = CSng(X1)
                sqy1 = CSng(Y1)
                sqX2 = CSng(X2)
                sqy2 = CSng(Y2)
            Else
                sqx1 = getXOrdinate(X1)
                sqy1 = getYordinate(Y1)
                sqX2 = getXOrdinate(X2)
                sqy2 = getYordinate(Y2)
            End If

            ' An integer with a zero alpha byte is read as a 24-bit colour with red in the low
            ' byte: the bytes are swapped and Tfactor becomes the alpha. Example: &HFF with
            ' Tfactor 255 draws opaque red. An integer with a nonzero alpha byte is used as ARGB
            ' unchanged.
            color1 = System.Drawing.Color.FromArgb(Color)
            If color1.A = 0 Then
                color1 = System.Drawing.Color.FromArgb(Tfactor, color1.B, color1.G, color1.R)
            End If
            mypen.Color = color1
            mypen.Width = Thick

            ' Caps are only ever set here, never cleared. Because the pen is shared, EndCap 0
            ' keeps whatever caps a previous call left on it.
            Select Case EndCap
                Case 0
                Case 1
                    mypen.StartCap = System.Drawing.Drawing2D.LineCap.ArrowAnchor
                Case 2
                    mypen.EndCap = System.Drawing.Drawing2D.LineCap.ArrowAnchor
                Case 3
                    mypen.StartCap = System.Drawing.Drawing2D.LineCap.ArrowAnchor
                    mypen.EndCap = System.Drawing.Drawing2D.LineCap.ArrowAnchor
            End Select
            If IsDashed Then
                Call SetDashPattern(mypen, System.Drawing.Drawing2D.DashStyle.Dash)
            ElseIf isDotted Then
                Call SetDashPattern(mypen, System.Drawing.Drawing2D.DashStyle.Dot)
            Else
                Call SetDashPattern(mypen, System.Drawing.Drawing2D.DashStyle.Solid)
            End If

            grap.DrawLine(mypen, sqx1, sqy1, sqX2, sqy2)
        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Converts a model-space circle or arc into a pixel bounding square and passes it to
    ''' PlusDrawArcX. The colour integer is split with red in the low byte, and Tfactor becomes the
    ''' alpha. On Error Resume Next lets later statements run after any failure.
    ''' </summary>
    Public Shared Function DrawCircleX(ByVal ipw As Int32, ByVal cenx As Double, ByVal ceny As Double, ByVal radius As Single, ByVal startAngle As Single, ByVal sweepAngle As Single, ByVal Color As Integer, ByVal Tfactor As Integer, ByVal style As Integer, ByVal Width As Single, ByVal isDotted As Boolean, ByVal ShowArrowCap As Integer)

        On Error Resume Next

        Dim B As Integer, G As Integer, R As Integer
        Dim frac As Integer, d1 As Integer
        Dim X As Integer, Y As Integer

        ' The radius in pixels is the screen distance between x = radius and x = 0, so WXmin
        ' cancels out. Example: 4 pixels per unit and radius 5 give 20, doubled to a 40-pixel
        ' diameter. A centre at pixel 100,80 then puts the square's corner at 80,60.
        d1 = Math.Abs(getXOrdinate(radius) - getXOrdinate(0))

        d1 *= 2
        X = getXOrdinate(cenx) - d1 / 2
        Y = getYordinate(ceny) - d1 / 2


        ' the first 256 is the RGB factor

        B = Int(Color / (256 * 256))
        frac = Color - B * (256 * 256)
        G = Int(frac / 256)
        frac = frac - G * 256
        R = frac

        Call PlusDrawArcX(ipw, Tfactor, R, G, B, X, Y, d1, d1, style, startAngle, sweepAngle, Width, ShowArrowCap)

    End Function
    ''' <summary>
    ''' Draws an arc on the current buffer with GlobalPen in colour a, r, g, b. It then fills the
    ''' whole ellipse of the bounding box in the same colour, so the fill ignores startAngle and
    ''' sweepAngle. Style 1 to 4 selects dash, dot, dash-dot or dash-dot-dot. Any other style, and
    ''' ShowArrowCap 0, leave the shared pen's previous settings in place.
    ''' </summary>
    Public Shared Function PlusDrawArcX(ByVal ipw As Integer, ByVal a As Integer, ByVal r As Integer, ByVal g As Integer, ByVal b As Integer, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal style As Integer, ByVal startAngle As Single, ByVal sweepAngle As Single, ByVal lineWidth As Single, Optional ByVal ShowArrowCap As Integer = 0) As Boolean
        Dim grap As Graphics = GetCurrentGraphics(ipw)
        Dim mypen As Drawing.Pen = cGdiPlus.GlobalPen


        mypen.Color = System.Drawing.Color.FromArgb(a, r, g, b)
        Select Case style
            Case 1
                Call SetDashPattern(mypen, System.Drawing.Drawing2D.DashStyle.Dash)
            Case 2
                Call SetDashPattern(mypen, System.Drawing.Drawing2D.DashStyle.Dot)
            Case 3
                Call SetDashPattern(mypen, System.Drawing.Drawing2D.DashStyle.DashDot)

            Case 4
                Call SetDashPattern(mypen, System.Drawing.Drawing2D.DashStyle.DashDotDot)

        End Select

        Select Case ShowArrowCap

            Case 0
            Case 1
                mypen.StartCap = System.Drawing.Drawing2D.LineCap.ArrowAnchor
            Case 2
                mypen.EndCap = System.Drawing.Drawing2D.LineCap.ArrowAnchor
            Case 3
                mypen.StartCap = System.Drawing.Drawing2D.LineCap.ArrowAnchor
                mypen.EndCap = System.Drawing.Drawing2D.LineCap.ArrowAnchor
        End Select

        SetGraphicsAttributesForFasterDrawing(grap)

        grap.DrawArc(mypen, x, y, width, height, startAngle, sweepAngle)
        Dim backgroundBrush As New SolidBrush(mypen.Color)
        grap.FillEllipse(backgroundBrush, x, y, width, height)

        Return True
    End Function

    ''' <summary>
    ''' Fills a four-point polygon in one colour a, r, g, b. Points are converted through dlldraw
    ''' unless isScreenCoordinates is True. They are joined in the order given, so a crossing order
    ''' gives a bow-tie shape, filled under the default alternate rule. Errors are swallowed.
    ''' </summary>
    Public Shared Sub DrawQuadOnModalFormFromVB6(ByVal ipw As Int32, ByVal a As Integer, ByVal r As Integer, ByVal g As Integer, ByVal b As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByVal x4 As Double, ByVal y4 As Double, Optional ByVal isScreenCoordinates As Boolean = False)
        Try
            Dim sqx1 As Single, sqy1 As Single
            Dim sqX2 As Single, sqy2 As Single
            Dim sqX3 As Single, sqy3 As Single
            Dim sqX4 As Single, sqy4 As Single


            Dim grap As Graphics = GetCurrentGraphics(ipw)
            Dim solidbrush As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(a, r, g, b))

            If isScreenCoordinates Then
                sqx1 = CSng(x1)
                sqy1 = CSng(y1)
                sqX2 = CSng(x2)
                sqy2 = CSng(y2)
                sqX3 = CSng(x3)
                sqy3 = CSng(y3)
                sqX4 = CSng(x4)
                sqy4 = CSng(y4)
            Else

                sqx1 = getXOrdinate(x1)
                sqy1 = getYordinate(y1)
                sqX2 = getXOrdinate(x2)
                sqy2 = getYordinate(y2)
                sqX3 = getXOrdinate(x3)
                sqy3 = getYordinate(y3)
                sqX4 = getXOrdinate(x4)
                sqy4 = getYordinate(y4)
            End If
            Dim pnt1 As New PointF(sqx1, sqy1)
            Dim pnt2 As New PointF(sqX2, sqy2)
            Dim pnt3 As New PointF(sqX3, sqy3)
            Dim pnt4 As New PointF(sqX4, sqy4)
            Dim ptfarray(3) As System.Drawing.PointF
            ptfarray(0) = pnt1
            ptfarray(1) = pnt2
            ptfarray(2) = pnt3
            ptfarray(3) = pnt4

            grap.FillPolygon(solidbrush, ptfarray)
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Fills a four-point shape with a path gradient. Each corner has its own colour. The centre,
    ''' placed at the average of the four pixel corners, takes CenA, CenR, CenG, CenB. Example:
    ''' corners 0,0, 10,0, 10,10 and 0,10 put the centre at 5,5.
    ''' </summary>
    Public Shared Sub DrawMultiColorQuadOnModalFormFromVB6(ByVal ipw As Int32, ByVal CenA As Integer, ByVal CenR As Integer, ByVal CenG As Integer, ByVal CenB As Integer, ByVal a1 As Integer, ByVal r1 As Integer, ByVal g1 As Integer, ByVal b1 As Integer, ByVal a2 As Integer, ByVal r2 As Integer, ByVal g2 As Integer, ByVal b2 As Integer, ByVal a3 As Integer, ByVal r3 As Integer, ByVal g3 As Integer, ByVal b3 As Integer, ByVal a4 As Integer, ByVal r4 As Integer, ByVal g4 As Integer, ByVal b4 As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByVal x4 As Double, ByVal y4 As Double, Optional ByVal isScreenCoordinates As Boolean = False)
        Try
            Dim sqx1 As Single, sqy1 As Single
            Dim sqX2 As Single, sqy2 As Single
            Dim sqX3 As Single, sqy3 As Single
            Dim sqX4 As Single, sqy4 As Single
            Dim cenx As Single, ceny As Single
            Dim grap As Graphics = GetCurrentGraphics(ipw)

            If isScreenCoordinates Then
                sqx1 = CSng(x1)
                sqy1 = CSng(y1)
                sqX2 = CSng(x2)
                sqy2 = CSng(y2)
                sqX3 = CSng(x3)
                sqy3 = CSng(y3)
                sqX4 = CSng(x4)
                sqy4 = CSng(y4)
            Else

                sqx1 = getXOrdinate(x1)
                sqy1 = getYordinate(y1)
                sqX2 = getXOrdinate(x2)
                sqy2 = getYordinate(y2)
                sqX3 = getXOrdinate(x3)
                sqy3 = getYordinate(y3)
                sqX4 = getXOrdinate(x4)
                sqy4 = getYordinate(y4)
            End If

            cenx = (sqx1 + sqX2 + sqX3 + sqX4) / 4
            ceny = (sqy1 + sqy2 + sqy3 + sqy4) / 4
            Dim gpath As New Drawing2D.GraphicsPath

            Dim pt1 As New PointF(sqx1, sqy1)
            Dim pt2 As New PointF(sqX2, sqy2)
            Dim pt3 As New PointF(sqX3, sqy3)
            Dim pt4 As New PointF(sqX4, sqy4)
            Dim pt5 As New PointF(cenx, ceny)
            gpath.AddLine(pt1, pt2)
            gpath.AddLine(pt2, pt3)
            gpath.AddLine(pt3, pt4)
            gpath.AddLine(pt4, pt1)
            Dim pgBrush As New PathGradientBrush(gpath)
            ' Five surround colours are supplied, the first corner's colour repeated at the end,
            ' for the path built from four joined lines.
            Dim clr(0 To 4) As Drawing.Color
            clr(0) = System.Drawing.Color.FromArgb(a1, r1, g1, b1)
            clr(1) = System.Drawing.Color.FromArgb(a2, r2, g2, b2)
            clr(2) = System.Drawing.Color.FromArgb(a3, r3, g3, b3)
            clr(3) = System.Drawing.Color.FromArgb(a4, r4, g4, b4)
            clr(4) = System.Drawing.Color.FromArgb(a1, r1, g1, b1)
            pgBrush.CenterColor = System.Drawing.Color.FromArgb(CenA, CenR, CenG, CenB)
            pgBrush.SurroundColors = clr
            pgBrush.CenterPoint = pt5
            'fill the path with the path gradient brush
            grap.FillPath(pgBrush, gpath)

        Catch ex As Exception

        End Try

    End Sub
    '--Retuns the graphics to be draw on the model window, Either dummy or On pic--
    Public Shared Function GetCurrentGraphics(ByVal ipw As Int32) As System.Drawing.Graphics
        ' For CurrentGraphics 0, returns the dummy buffer while the window is updating and the
        ' main buffer otherwise. For any other value the function ends without a Return and yields
        ' Nothing. PlusTextGeneral and PlusTextGeneralDirect test for Nothing before drawing.
        Dim mychildform As ChildForm = xMdi.GetChildForm(ipw)


        If mychildform.CurrentGraphics = 0 Then
            If mychildform.UpdatingWindow Then
                Return mychildform.DummyBuffer.Graphics
            Else
                Return mychildform.MainBuffer.Graphics
            End If
        End If
    End Function

    ''' <summary>
    ''' Sets rendering options on g. When printing, it uses bilinear interpolation and no smoothing,
    ''' whatever DoNotUseAntiAlias says. On screen, it uses low interpolation, high-speed
    ''' compositing and one-bit text, with anti-aliasing unless DoNotUseAntiAlias is set or the
    ''' stored m_UseAntiAliasing is False. The text routines later set their own TextRenderingHint.
    ''' </summary>
    Public Shared Function SetGraphicsAttributesForFasterDrawing(ByVal g As System.Drawing.Graphics, Optional ByVal DoNotUseAntiAlias As Boolean = False) As Boolean

        If Printing Then
            g.InterpolationMode = Drawing2D.InterpolationMode.Bilinear
            If DoNotUseAntiAlias Then
                g.SmoothingMode = Drawing2D.SmoothingMode.None
            Else
                g.SmoothingMode = Drawing2D.SmoothingMode.None
            End If
        Else
            g.InterpolationMode = Drawing2D.InterpolationMode.Low
            If DoNotUseAntiAlias Then
                g.SmoothingMode = Drawing2D.SmoothingMode.None
            Else
                g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            End If

            ' The stored flag overrides the argument, so anti-aliasing happens only when both
            ' allow it.
            If m_UseAntiAliasing = False Then g.SmoothingMode = SmoothingMode.None
            g.PixelOffsetMode = Drawing2D.PixelOffsetMode.None
            g.CompositingQuality = Drawing2D.CompositingQuality.HighSpeed
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.SingleBitPerPixel
        End If
        Return True
    End Function

    ''' <summary>
    ''' Same byte split as GetColorRGB, returned as a Color with alpha Tfactor. A component outside
    ''' 0..255 makes FromArgb throw; this comes from a negative or too-large input, or a Tfactor
    ''' outside 0..255. The catch then returns the default Color value, whose components are all 0.
    ''' </summary>
    Public Shared Function ConvertIntegerToColor(ByVal InColor As Int32, Optional ByVal Tfactor As Integer = 255) As System.Drawing.Color

        Dim newProc As New System.Drawing.Color

        Try

            Dim R As Integer, G As Integer, B As Integer
            Dim frac As Double

            B = Int(InColor / 256 / 256)
            frac = InColor - B * 256 * 256
            G = Int(frac / 256)
            frac = frac - G * 256
            R = frac
            newProc = System.Drawing.Color.FromArgb(Tfactor, R, G, B)
            Return newProc

        Catch excError As Exception

            Return newProc

        End Try
    End Function
    ''' <summary>
    ''' Maps a requested style onto the pen. Dash and Dot become custom patterns of 8 on, 2 off and
    ''' 2 on, 2 off, lengths that GDI+ scales by the pen width. DashDot, DashDotDot and Solid are
    ''' set directly, and any other style leaves the pen unchanged.
    ''' </summary>
    Private Shared Function SetDashPattern(ByRef P As Pen, ByVal dashStyle As DashStyle) As Boolean

        Select Case dashStyle
            Case Drawing2D.DashStyle.Dash
                P.DashStyle = DashStyle.Custom
                P.DashPattern = New Single() {8.0F, 2.0F}
            Case Drawing2D.DashStyle.Dot
                P.DashStyle = DashStyle.Custom
                P.DashPattern = New Single() {2.0F, 2.0F}
            Case Drawing2D.DashStyle.DashDot
                P.DashStyle = DashStyle.DashDot
            Case Drawing2D.DashStyle.DashDotDot
                P.DashStyle = DashStyle.DashDotDot
            Case Drawing2D.DashStyle.Solid
                P.DashStyle = DashStyle.Solid
        End Select

    End Function
    ''' <summary>
    ''' Maps model x to a pixel column: the distance from WXmin times PixelsPerUnit, clamped to
    ''' -32768..32767 and rounded by CInt, which sends halves to the even integer. Example: WXmin
    ''' 10, 4 pixels per unit and a = 12.3 give 9.2, so column 9. Only dlldraw is read, so the
    ''' target window's limits must be loaded first.
    ''' </summary>
    Public Shared Function getXOrdinate(ByRef a As Double) As Integer
        Dim xtemp As Double, xscreen As Integer
        xtemp = (a - dlldraw.WXmin) * dlldraw.PixelsPerUnit
        ' Clamping keeps points far outside the window from overflowing the Integer conversion
        ' below; such points land at the clamp value.
        If xtemp > 32767 Then xtemp = 32767
        If xtemp < -32768 Then xtemp = -32768
        ' xtemp may be 0.200,0.51
        ' you want it rounded to the natural number
        xscreen = CInt(xtemp)
        If (xtemp - xscreen > 0.5) Then xscreen += 1
        getXOrdinate = xscreen
    End Function
    ''' <summary>
    ''' Screen y grows downward, so the distance is measured down from WYmax. Example: WYmax 50, 2
    ''' pixels per unit and a = 40 give row 20; a = 50 gives row 0.
    ''' </summary>
    Public Shared Function getYordinate(ByRef a As Double) As Integer
        Dim ytemp As Double, yscreen As Integer
        Dim invert As Boolean = True

        If invert Then
            ytemp = (dlldraw.WYmax - (a)) * dlldraw.PixelsPerUnit
        Else
            ytemp = (a - dlldraw.WYmin) * dlldraw.PixelsPerUnit
        End If

        If ytemp > 32767 Then ytemp = 32767
        If ytemp < -32768 Then ytemp = -32768

        yscreen = CInt(ytemp)
        If (ytemp - yscreen > 0.5) Then yscreen += 1
        getYordinate = yscreen
    End Function
    ''' <summary>
    ''' Same mapping as getXOrdinate, but the result is a Single that keeps its fraction, to Single
    ''' precision, for sub-pixel drawing.
    ''' </summary>
    Public Shared Function getXOrdinateF(ByRef a As Double) As Single
        Dim xtemp As Double, xscreen As Single
        xtemp = (a - dlldraw.WXmin) * dlldraw.PixelsPerUnit
        If xtemp > 32767 Then xtemp = 32767
        If xtemp < -32768 Then xtemp = -32768
        ' xtemp may be 0.200,0.51
        ' you want it rounded to the natural number
        xscreen = xtemp
        If (xtemp - xscreen > 0.5) Then xscreen += 1
        getXOrdinateF = xscreen
    End Function
    ''' <summary>
    ''' Vertical counterpart of getXOrdinateF: measured down from WYmax and kept fractional.
    ''' </summary>
    Public Shared Function getYordinateF(ByRef a As Double) As Single
        Dim ytemp As Double, yscreen As Single
        Dim invert As Boolean = True

        If invert Then
            ytemp = (dlldraw.WYmax - (a)) * dlldraw.PixelsPerUnit
        Else
            ytemp = (a - dlldraw.WYmin) * dlldraw.PixelsPerUnit
        End If

        If ytemp > 32767 Then ytemp = 32767
        If ytemp < -32768 Then ytemp = -32768

        yscreen = ytemp
        If (ytemp - yscreen > 0.5) Then yscreen += 1
        getYordinateF = yscreen
    End Function
    ''' <summary>
    ''' Draws an arc twice: first a translucent wide band, then the outline. mypen and mypenF both
    ''' refer to GlobalPen, so each assignment reconfigures that one shared pen. The band is drawn
    ''' with alpha 128 and a width of one quarter of the box width. The pen is then reset to
    ''' lineWidth and full alpha for the outline.
    ''' </summary>
    Public Shared Function PlusDrawArcXWithFill(ByVal ipw As Integer, ByVal a As Integer, ByVal r As Integer, ByVal g As Integer, ByVal b As Integer, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal style As Integer, ByVal startAngle As Single, ByVal sweepAngle As Single, ByVal lineWidth As Single, Optional ByVal ShowArrowCap As Integer = 0) As Boolean

        Dim grap As Graphics = GetCurrentGraphics(ipw)

        Dim mypen As Drawing.Pen = cGdiPlus.GlobalPen
        Dim mypenF As Drawing.Pen = cGdiPlus.GlobalPen
        ' The dash style is reset to solid first, so style values other than 1 to 4 give solid
        ' lines. The chosen style and caps apply to both passes.
        mypen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        mypenF.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        mypen.Color = System.Drawing.Color.FromArgb(a, r, g, b)
        mypen.Width = lineWidth
        If Printing = True Then
            mypen.Color = System.Drawing.Color.FromArgb(a, r, g, b)
        Else
            mypen.Color = System.Drawing.Color.FromArgb(a, r, g, b)
        End If
        mypenF.Color = System.Drawing.Color.FromArgb(128, r, g, b)
        ' Example: a 40-pixel box gives a 10-pixel band, centred on the arc path, since GDI+
        ' centres pen strokes by default.
        mypenF.Width = width / 4
        Select Case style
            Case 1
                mypen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
            Case 2
                mypen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
            Case 3
                mypen.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDot
            Case 4
                mypen.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDotDot

        End Select

        Select Case ShowArrowCap

            Case 0
            Case 1
                mypen.StartCap = System.Drawing.Drawing2D.LineCap.ArrowAnchor
            Case 2
                mypen.EndCap = System.Drawing.Drawing2D.LineCap.ArrowAnchor
            Case 3
                mypen.StartCap = System.Drawing.Drawing2D.LineCap.ArrowAnchor
                mypen.EndCap = System.Drawing.Drawing2D.LineCap.ArrowAnchor
        End Select

        SetGraphicsAttributesForFasterDrawing(grap)
        Dim wd As Integer = width / 2
        Dim HT As Integer = height / 2
        Dim xl As Integer = x + width / 4
        Dim yl As Integer = y + height / 4

        ' The band goes first so the opaque outline is painted over it.
        grap.DrawArc(mypenF, x, y, width, height, startAngle, sweepAngle)

        mypen.Width = lineWidth
        mypen.Color = System.Drawing.Color.FromArgb(a, r, g, b)
        grap.DrawArc(mypen, x, y, width, height, startAngle, sweepAngle)

        Return True
    End Function

    ''' <summary>
    ''' Same two-pass arc as PlusDrawArcXWithFill, but on a Graphics the caller supplies instead of
    ''' a window buffer. The dash style is not reset first, so style 0 keeps whatever pattern the
    ''' shared pen last had.
    ''' </summary>
    Public Shared Function PlusDrawArcXWithFillWithgraphics(ByRef grap As Graphics, ByVal a As Integer, ByVal r As Integer, ByVal g As Integer, ByVal b As Integer, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal style As Integer, ByVal startAngle As Single, ByVal sweepAngle As Single, ByVal lineWidth As Single, Optional ByVal ShowArrowCap As Integer = 0) As Boolean

        Dim mypen As Drawing.Pen = cGdiPlus.GlobalPen
        Dim mypenF As Drawing.Pen = cGdiPlus.GlobalPen
        mypen.Color = System.Drawing.Color.FromArgb(a, r, g, b)
        mypen.Width = lineWidth
        If Printing = True Then
            mypen.Color = System.Drawing.Color.FromArgb(a, r, g, b)
        Else
            mypen.Color = System.Drawing.Color.FromArgb(a, r, g, b)
        End If
        mypenF.Color = System.Drawing.Color.FromArgb(128, r, g, b)
        mypenF.Width = width / 4
        Select Case style
            Case 1
                mypen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
            Case 2
                mypen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
            Case 3
                mypen.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDot
            Case 4
                mypen.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDotDot

        End Select

        Select Case ShowArrowCap

            Case 0
            Case 1
                mypen.StartCap = System.Drawing.Drawing2D.LineCap.ArrowAnchor
            Case 2
                mypen.EndCap = System.Drawing.Drawing2D.LineCap.ArrowAnchor
            Case 3
                mypen.StartCap = System.Drawing.Drawing2D.LineCap.ArrowAnchor
                mypen.EndCap = System.Drawing.Drawing2D.LineCap.ArrowAnchor
        End Select

        SetGraphicsAttributesForFasterDrawing(grap)
        Dim wd As Integer = width / 2
        Dim HT As Integer = height / 2
        Dim xl As Integer = x + width / 4
        Dim yl As Integer = y + height / 4
        grap.DrawArc(mypenF, x, y, width, height, startAngle, sweepAngle)

        mypen.Color = System.Drawing.Color.FromArgb(a, r, g, b)
        mypen.Width = lineWidth
        grap.DrawArc(mypen, x, y, width, height, startAngle, sweepAngle)

        Return True
    End Function
    ''' <summary>
    ''' Asks the window to show its latest image. With CurrentGraphics 1 and dx present, it redraws
    ''' through QuicklyDrawCurrentSnap. Otherwise it invalidates the picture box so its paint
    ''' handler runs. Returns False only when there is no child form.
    ''' </summary>
    Public Shared Function RefreshModelWindowDrawArea(ByVal ipw As Integer) As Boolean
        Dim mychildform As ChildForm = xMdi.GetChildForm(ipw)

        If mychildform Is Nothing Then Return False
        Try


            If mychildform.CurrentGraphics = 1 Then

                If mychildform.dx Is Nothing Then Exit Try

                xMdi.QuicklyDrawCurrentSnap(ipw)

            Else
                mychildform.pic.Invalidate()

            End If
        Catch ex As Exception

        End Try
        Return True

    End Function
    ''' <summary>
    ''' Draws a string in pixel coordinates, with its left edge at x1 and vertically centred on y1.
    ''' It is rotated rot degrees about that point, clockwise on screen because y grows downward.
    ''' Sizes below 1 are raised to 1, and the font keeps b1's family and style. Returns early when
    ''' there is no current buffer.
    ''' </summary>
    Public Shared Function PlusTextGeneral(ByVal ipw As Integer, ByVal x1 As Single, ByVal y1 As Single, ByVal rot As Single, ByVal a As Integer, ByVal r As Integer, ByVal g As Integer, ByVal b As Integer, ByVal a1 As String, ByVal b1 As Font, ByVal Asize As Single) As Boolean

        If Asize < 1 Then Asize = 1
        Try

            Dim grap As Graphics = GetCurrentGraphics(ipw)
            If grap Is Nothing Then Exit Function
            Dim font As System.Drawing.Font = New System.Drawing.Font(b1.FontFamily, Asize, b1.Style)
            Dim pntText As System.Drawing.PointF = New PointF(0, 0)
            Dim brush As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(a, r, g, b))
            Dim format As System.Drawing.StringFormat = New System.Drawing.StringFormat()

            format.Alignment = Drawing.StringAlignment.Near
            format.LineAlignment = Drawing.StringAlignment.Center

            ' On screen, the text hint is forced to anti-aliased; when printing, it is left as the
            ' Graphics already has it.
            If Printing = False Then grap.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

            ' Moving the origin to the anchor makes the rotation turn the text about that point.
            ' The two calls after DrawString undo the transforms in reverse order, so later
            ' drawing on the shared buffer is unaffected.
            grap.TranslateTransform(x1, y1)
            grap.RotateTransform(rot)

            grap.DrawString(a1, font, brush, pntText, format)
            grap.RotateTransform(-rot)
            grap.TranslateTransform(-x1, -y1)
        Catch ex As Exception

        End Try

        Return True

    End Function
    ''' <summary>
    ''' Same as the colour overload, but paints with a brush the caller owns, so gradient or
    ''' textured brushes can be used.
    ''' </summary>
    Public Shared Function PlusTextGeneral(ByVal ipw As Integer, ByVal x1 As Single, ByVal y1 As Single, ByVal rot As Single, ByVal sbrush As Drawing.Brush, ByVal a1 As String, ByVal b1 As Font, ByVal Asize As Single) As Boolean

        If Asize < 1 Then Asize = 1
        Try

            Dim grap As Graphics = GetCurrentGraphics(ipw)
            If grap Is Nothing Then Exit Function
            Dim font As System.Drawing.Font = New System.Drawing.Font(b1.FontFamily, Asize, b1.Style)
            Dim pntText As System.Drawing.PointF = New PointF(0, 0)
            Dim format As System.Drawing.StringFormat = New System.Drawing.StringFormat()

            format.Alignment = Drawing.StringAlignment.Near
            format.LineAlignment = Drawing.StringAlignment.Center

            If Printing = False Then grap.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

            grap.TranslateTransform(x1, y1)
            grap.RotateTransform(rot)

            grap.DrawString(a1, font, sbrush, pntText, format)
            grap.RotateTransform(-rot)
            grap.TranslateTransform(-x1, -y1)
        Catch ex As Exception

        End Try

        Return True

    End Function
    ''' <summary>
    ''' Draws a dashed rubber-band rectangle between two model corners. SetCurrentDA with isnew
    ''' False first restores the main buffer from its snapshot, erasing the previous rectangle, and
    ''' syncs dlldraw. Returns Nothing, so the result is False.
    ''' </summary>
    Public Shared Function BoxPlace(ByVal ipw As Int32, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Boolean


        SetCurrentDA(ipw, 0)


        Dim oColor As Integer, oColor1 As System.Drawing.Color
        ' Static values persist across calls. When the moving corner has shifted less than 0.1
        ' model units in both x and y since the last rectangle drawn, drawing is skipped, although
        ' the buffer has already been restored above.
        Static x2t As Double, y2t As Double
        If Math.Abs(x2t - x2) < 0.1 And Math.Abs(y2t - y2) < 0.1 Then
            Return Nothing
        Else
            x2t = x2
            y2t = y2
        End If


        ' Alpha is 0, so DrawLine treats the value as a colour with red in the low byte and swaps
        ' its bytes. The 255 placed in the red slot ends up in the blue channel, drawn opaque
        ' because Tfactor is 255.
        oColor1 = System.Drawing.Color.FromArgb(0, 255, 0, 0)
        oColor = CInt(oColor1.ToArgb)
        Call DrawLine(ipw, x1, y1, x2, y1, oColor, 0, True, 255)
        Call DrawLine(ipw, x2, y1, x2, y2, oColor, 0, True, 255)
        Call DrawLine(ipw, x2, y2, x1, y2, oColor, 0, True, 255)
        Call DrawLine(ipw, x1, y2, x1, y1, oColor, 0, True, 255)

        On Error Resume Next

    End Function
    ''' <summary>
    ''' Refreshes the stored images after drawing. When CurrentGraphics is 1 and dx exists, it
    ''' re-sorts and renders one frame instead, leaving through Exit Function and so returning
    ''' False. Otherwise the main buffer is shown and, unless selections are showing, its contents
    ''' become both bmpBackDrawing and a clone in bmpBack, the base image for later repaints. An
    ''' exception leaves the function with False.
    ''' </summary>
    Public Shared Function UpdateModelDrawAreaImages(ByVal ipw As Integer) As Boolean
        Dim mychildform As ChildForm = xMdi.GetChildForm(ipw)
        If mychildform Is Nothing Then Return False
        Try

            If mychildform.CurrentGraphics = 1 AndAlso mychildform.dx Is Nothing = False Then
                mychildform.dx.PrepareSortedList(True, True)
                mychildform.dx.oneFrameRender()
                Exit Function
            End If

            Dim rect As New System.Drawing.RectangleF(0, 0, mychildform.pic.ClientRectangle.Width, mychildform.pic.ClientRectangle.Height)

            GC.Collect()
            GC.WaitForPendingFinalizers()

            mychildform.MainBuffer.Render()

            ' While selections show, the main buffer holds selection marks, so it is not stored as
            ' the base image.
            If mychildform.ShowingSelects Then
            Else

                mychildform.bmpBackDrawing = GetImageFromGraphicsDirect(mychildform.MainBuffer, rect)
                mychildform.bmpBack = mychildform.bmpBackDrawing.Clone

            End If

            GC.Collect()
            GC.WaitForPendingFinalizers()

            Return True

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Draws an n-sided polygon from 1-based Single arrays; index 0 is not read. The points are
    ''' copied into Double arrays with no arc vertices and z set to 0. They are then drawn either
    ''' directly in the plot plane or through the window's projection.
    ''' </summary>
    Public Shared Sub DrawnSided(ByVal pw As Int32, ByVal sqx() As Single, ByVal sqy() As Single, ByVal n As Integer, ByVal EColor As Integer, ByVal FColor As Integer, ByVal Tfactor As Integer, ByVal UseScreenCoordinates As Boolean, ByVal ws As SAP2000Form.WINDOWSTATEARRAY)

        Dim I As Integer
        Dim sqx1(n) As Double, sqy1(n) As Double, sqz1(n) As Double, eRadians(n) As Boolean

        For I = 1 To n
            sqx1(I) = sqx(I) : sqy1(I) = sqy(I)
            eRadians(I) = False
        Next I

        If UseScreenCoordinates Then
            Call DrawNSidedAdvScreen(pw, n, sqx1, sqy1, sqz1, eRadians, EColor, FColor, Tfactor)
        Else
            Call DrawNSidedAdv(pw, n, sqx1, sqy1, sqz1, eRadians, EColor, FColor, Tfactor, ws)
        End If

    End Sub

    ''' <summary>
    ''' Builds edge records for a closed polygon whose x, y values are used directly as plot-plane
    ''' coordinates, then hands them to PlusFillPolyAdv3. A vertex with T False is a corner joined
    ''' by straight edges. A vertex with T True is the middle point of a circular arc through its
    ''' two neighbours, and the arc is sampled into pixel points. Arrays are 1-based.
    ''' </summary>
    Public Shared Sub DrawNSidedAdvScreen(ByVal pw As Int32, _
                                    ByVal tot As Int32, _
                                    ByVal x() As Double, ByVal y() As Double, ByVal z() As Double, _
                                    ByVal T() As Boolean, _
                                    ByVal EColor As Int32, ByVal FColor As Int32, ByVal TFactor As Integer, _
                                    Optional ByVal DoNotFillpath As Boolean = False)

        ' All sampled arc points of the polygon share sqx and sqy, so their total must stay within
        ' 5000.
        Const maxctr As Int32 = 5000
        Dim Colr() As Integer, angle!(), swpangle!()
        Dim trans(), transLine(), transFill() As Integer

        Dim fR As Integer, fB As Integer, fG As Integer
        Dim eR As Integer, eB As Integer, eG As Integer
        Dim tR As Integer, tB As Integer, tG As Integer
        Dim tHalf As Integer

        Dim sqx(maxctr) As Int32, sqy(maxctr) As Int32, flag() As Int32

        Dim trilX() As Integer, trilY() As Integer, trihX() As Integer, trihY() As Integer
        Dim i As Int32, count As Int32, countSaved As Int32, up As Int32
        Dim xp As Integer, yp As Integer
        Dim XX0 As Integer, YY0 As Integer, XX As Integer, YY As Integer
        ReDim trilX(tot)
        ReDim trilY(tot)
        ReDim trihX(tot)
        ReDim trihY(tot)
        ReDim flag(tot)
        ReDim Colr(tot)
        ReDim trans(tot)
        ReDim transLine(tot)
        ReDim transFill(tot)
        ReDim angle(tot)
        ReDim swpangle(tot)
        '--------------

        GetColorRGB(FColor, tR, tG, tB)
        ' The fill colour is passed on twice. Halved, it goes into fR, fG, fB, with half of
        ' TFactor as alpha. Whole, it goes per entry into transLine, transFill and Colr, with
        ' TFactor in trans. The edge colour is drawn at alpha 255.
        tHalf = CInt(TFactor / 2)
        fR = CInt(tR / 2)
        fG = CInt(tG / 2)
        fB = CInt(tB / 2)
        Dim cx As Double, cy As Double, cz As Double

        For i = 1 To tot
            trans(i) = TFactor
            transLine(i) = tR
            transFill(i) = tG
            Colr(i) = tB
        Next i
        GetColorRGB(EColor, eR, eG, eB)

        Dim startAngle As Double, sweepAngle As Double
        Dim arcStart As Double, arcSweep As Double

        Dim id0 As Int32, id1 As Int32, id2 As Int32
        '----------------
        count = 0
        countSaved = 0

        ' Neighbours wrap around: for the first vertex id0 is the last one, and for the last
        ' vertex id2 is the first, which closes the polygon.
        For i = 1 To tot
            id0 = i - 1
            id1 = i
            id2 = i + 1
            If id0 < 1 Then id0 = tot
            If id2 > tot Then id2 = 1

            ' Only corner vertices count towards xp, yp; their average becomes an interior point
            ' that is passed along with the records.
            If T(i) = False Then
                xp += x(i) : yp += y(i)
                up = up + 1
            End If
            If T(i) = True Then
                'check for three points
                countSaved = countSaved + 1
                ' The code uses cx, cy as the arc centre and cz as its radius, for the circle
                ' through the previous vertex, the next vertex and this one.
                Call xMathCurve.FindCircle(x(id0), y(id0), x(id2), y(id2), x(id1), y(id1), cx, cy, cz)
                flag(countSaved) = 2
                startAngle = xMath.CalCulateAngle(x(id0) - cx, y(id0) - cy) * 180 / PI
                sweepAngle = xMath.CalCulateAngle(x(id2) - cx, y(id2) - cy) * 180 / PI
                Dim ea As Double = xMath.CalCulateAngle(x(id1) - cx, y(id1) - cy) * 180 / PI

                ' After the two end angles are ordered, the middle vertex's angle decides which
                ' way the arc runs. Example: ends at 30 and 300 degrees with the middle at 350,
                ' outside 30..300, so the arc starts at 300 and sweeps 360 - 300 + 30 = 90. A
                ' middle at 100 instead gives a start of 30 and a sweep of 270.
                If sweepAngle < startAngle Then
                    Dim dummy As Double = sweepAngle
                    sweepAngle = startAngle
                    startAngle = dummy
                End If
                If ea > startAngle And ea > sweepAngle Or ea < startAngle And ea < sweepAngle Then
                    arcStart = sweepAngle
                    arcSweep = 360 - sweepAngle + startAngle
                Else
                    arcStart = startAngle
                    arcSweep = sweepAngle - startAngle
                End If
                '--- find number of segments
                Dim m As Integer = CInt(arcSweep / 3)
                ' Places about one point every 3 degrees, with at least 5 segments; the m + 1
                ' points include both ends. Example: a 90-degree sweep gives 30 segments of 3
                ' degrees and 31 points.
                If m < 5 Then m = 5
                Dim st As Double = arcSweep / m
                m = m + 1
                Dim a1 As Integer = 0
                ' The loop variable only paces the iterations: angles come from st, and a1 counts
                ' the points. a1 ends as the number of points stored. The loop stops either when
                ' theta passes the end or when a1 exceeds m, in which case a1 is set back to m.
                For theta As Integer = CInt(arcStart) To CInt(arcStart + arcSweep) Step CInt(st)
                    Dim Angle2 As Double
                    a1 = a1 + 1
                    Angle2 = arcStart + st * (a1 - 1)
                    If a1 <= m Then
                        Dim zj As Double, xsplit As Double, ysplit As Double

                        xsplit = cx + cz * Cos(Angle2 * PI / 180)
                        ysplit = cy + cz * Sin(Angle2 * PI / 180)
                        zj = 0

                        sqx(count + a1) = getXOrdinate(xsplit)
                        sqy(count + a1) = getYordinate(ysplit)
                    Else
                        a1 = m

                        Exit For
                    End If
                Next theta
                ' For flag 2 records, trilX and trilY hold the first and last indices of this
                ' arc's points in sqx, sqy, not coordinates.
                trilX(countSaved) = count + 1 ''start
                trilY(countSaved) = count + a1 ''end
                count = count + a1
            Else
                ' A straight record from this corner to the next is added only when the next
                ' vertex is also a corner. When the next vertex is an arc middle, that arc's
                ' record starts at this vertex and covers the stretch.
                If T(id2) = False Then
                    countSaved = countSaved + 1
                    flag(countSaved) = 0

                    XX0 = getXOrdinate(x(id1)) : YY0 = getYordinate(y(id1))
                    XX = getXOrdinate(x(id2)) : YY = getYordinate(y(id2))

                    trilX(countSaved) = XX0
                    trilY(countSaved) = YY0
                    trihX(countSaved) = XX
                    trihY(countSaved) = YY

                End If
            End If
        Next i

        ' With no corner vertices, xp and yp stay 0.
        If up > 0 Then
            xp = CInt(xp / up)
            yp = CInt(yp / up)
            xp = getXOrdinate(xp)
            yp = getYordinate(yp)
        End If
        ' Nothing is drawn when no records were built, for example when tot is 0.
        If countSaved > 0 Then
            Call PlusFillPolyAdv3(pw, 255, eR, eG, eB, tHalf, fR, fG, fB, trans, transLine, transFill, Colr, flag, _
                    trilX, trilY, sqx, sqy, trihX, trihY, angle, swpangle, countSaved, xp, yp, DoNotFillpath, False)
        End If

    End Sub

    ''' <summary>
    ''' Same as DrawnSided, but keeps the z values, which the projected path uses for straight
    ''' edges.
    ''' </summary>
    Public Shared Sub DrawnSided3D(ByVal pw As Int32, ByVal sqx() As Single, ByVal sqy() As Single, ByVal sqz() As Single, ByVal n As Integer, ByVal EColor As Integer, ByVal FColor As Integer, ByVal Tfactor As Integer, ByVal UseScreenCoordinates As Boolean, ByVal ws As SAP2000Form.WINDOWSTATEARRAY)
        Dim I As Integer
        Dim sqx1(n) As Double, sqy1(n) As Double, sqz1(n) As Double, eRadians(n) As Boolean

        For I = 1 To n
            sqx1(I) = sqx(I) : sqy1(I) = sqy(I) : sqz1(I) = sqz(I)
            eRadians(I) = False
        Next I
        If UseScreenCoordinates Then
            Call DrawNSidedAdvScreen(pw, n, sqx1, sqy1, sqz1, eRadians, EColor, FColor, Tfactor)
        Else
            Call DrawNSidedAdv(pw, n, sqx1, sqy1, sqz1, eRadians, EColor, FColor, Tfactor, ws)
        End If

    End Sub
    ''' <summary>
    ''' Projected counterpart of DrawNSidedAdvScreen. Each point goes through c2D.SetProjectedCoor
    ''' for window pw and ws before conversion to pixels, and straight edges keep their z. With
    ''' Orthoview 0 or above, arcs are sampled into points as in the screen version (flag 2). Below
    ''' 0, an arc is passed as angles plus a pixel bounding square (flag 1). Exceptions are
    ''' swallowed, and nothing is drawn then.
    ''' </summary>
    Public Shared Sub DrawNSidedAdv(ByVal pw As Int32, _
                                      ByVal tot As Int32, _
                                      ByVal x() As Double, ByVal y() As Double, ByVal z() As Double, _
                                      ByVal T() As Boolean, _
                                      ByVal EColor As Int32, ByVal FColor As Int32, ByVal TFactor As Integer, _
                                      ByVal ws As SAP2000Form.WINDOWSTATEARRAY, Optional ByVal DoNotFillpath As Boolean = False, Optional ByVal DoNotShowEdge As Boolean = False)

        Try
            Const maxctr As Int32 = 5000

            Dim Colr() As Integer, angle!(), swpangle!()
            Dim trans(), transLine(), transFill() As Integer

            Dim fR As Integer, fB As Integer, fG As Integer
            Dim eR As Integer, eB As Integer, eG As Integer
            Dim tR As Integer, tB As Integer, tG As Integer
            Dim tHalf As Integer

            Dim sqx(maxctr) As Int32, sqy(maxctr) As Int32, flag() As Int32
            Dim trilX() As Integer, trilY() As Integer, trihX() As Integer, trihY() As Integer
            Dim i As Int32, count As Int32, countSaved As Int32, up As Int32
            Dim xp As Integer, yp As Integer
            Dim XX0 As Integer, YY0 As Integer, XX As Integer, YY As Integer, XX1 As Integer, YY1 As Integer
            ReDim trilX(tot)
            ReDim trilY(tot)
            ReDim trihX(tot)
            ReDim trihY(tot)
            ReDim flag(tot)
            ReDim Colr(tot)
            ReDim trans(tot)
            ReDim transLine(tot)
            ReDim transFill(tot)
            ReDim angle(tot)
            ReDim swpangle(tot)
            '--------------

            GetColorRGB(FColor, tR, tG, tB)
            tHalf = CInt(TFactor / 2)
            fR = CInt(tR / 2)
            fG = CInt(tG / 2)
            fB = CInt(tB / 2)
            Dim Xa As Double, Ya As Double, Za As Double
            Dim Xb As Double, Yb As Double, Zb As Double
            Dim X8 As Double, Y8 As Double, Z8 As Double, cx As Double, cy As Double, cz As Double
            Dim trix As Integer
            For i = 1 To tot
                trans(i) = TFactor
                transLine(i) = tR
                transFill(i) = tG
                Colr(i) = tB
            Next i
            GetColorRGB(EColor, eR, eG, eB)

            Dim startAngle As Double, sweepAngle As Double
            Dim arcStart As Double, arcSweep As Double

            Dim id0 As Int32, id1 As Int32, id2 As Int32
            Dim Lx As Double, LY As Double, Lz As Double
            '----------------
            count = 0
            countSaved = 0

            For i = 1 To tot
                id0 = i - 1
                id1 = i
                id2 = i + 1
                If id0 < 1 Then id0 = tot
                If id2 > tot Then id2 = 1


                If T(i) = False Then
                    xp = xp + x(i) : yp = yp + y(i)
                    up = up + 1
                End If
                If T(i) = True Then
                    'check for three points
                    countSaved = countSaved + 1
                    Call xMathCurve.FindCircle(x(id0), y(id0), x(id2), y(id2), x(id1), y(id1), cx, cy, cz)

                    If cSapDataStructures.ws(pw).Display.Orthoview >= 0 Then

                        flag(countSaved) = 2
                        startAngle = xMath.CalCulateAngle(x(id0) - cx, y(id0) - cy) * 180 / PI
                        sweepAngle = xMath.CalCulateAngle(x(id2) - cx, y(id2) - cy) * 180 / PI
                        Dim ea As Double = xMath.CalCulateAngle(x(id1) - cx, y(id1) - cy) * 180 / PI

                        If sweepAngle < startAngle Then
                            Dim dummy As Double = sweepAngle
                            sweepAngle = startAngle
                            startAngle = dummy
                        End If
                        If ea > startAngle And ea > sweepAngle Or ea < startAngle And ea < sweepAngle Then
                            arcStart = sweepAngle
                            arcSweep = 360 - sweepAngle + startAngle
                        Else
                            arcStart = startAngle
                            arcSweep = sweepAngle - startAngle
                        End If
                        '--- find number of segments
                        Dim m As Integer = CInt(arcSweep / 3)
                        If m < 5 Then m = 5
                        Dim st As Double = arcSweep / m
                        m = m + 1
                        Dim a1 As Integer = 0
                        For theta As Integer = CInt(arcStart) To CInt(arcStart + arcSweep) Step CInt(st)
                            Dim Angle2 As Double
                            a1 = a1 + 1
                            Angle2 = arcStart + st * (a1 - 1)
                            If a1 <= m Then
                                Dim zj As Double, xsplit As Double, ysplit As Double

                                xsplit = cx + cz * Cos(Angle2 * PI / 180)
                                ysplit = cy + cz * Sin(Angle2 * PI / 180)
                                zj = 0

                                ' Arc points are projected at z 0, so sampled arcs lie in the z =
                                ' 0 plane before projection.
                                c2D.SetProjectedCoor(pw, xsplit, ysplit, zj, Xa, Ya, Za, Lx, ws)
                                sqx(count + a1) = getXOrdinate(Xa)
                                sqy(count + a1) = getYordinate(Ya)
                            Else
                                a1 = m

                                Exit For
                            End If

                        Next theta
                        trilX(countSaved) = count + 1 ''start
                        trilY(countSaved) = count + a1 ''end
                        count += a1
                    Else
                        flag(countSaved) = 1

                        ' Angles are taken from 360 because screen y grows downward, which
                        ' reverses the direction of angles. Start and sweep are then chosen as in
                        ' the sampled case.
                        startAngle = 360 - xMath.CalCulateAngle(x(id0) - cx, y(id0) - cy) * 180 / PI
                        sweepAngle = 360 - xMath.CalCulateAngle(x(id2) - cx, y(id2) - cy) * 180 / PI
                        Dim ea As Double = 360 - xMath.CalCulateAngle(x(id1) - cx, y(id1) - cy) * 180 / PI

                        If sweepAngle < startAngle Then
                            Dim dummy As Double = sweepAngle
                            sweepAngle = startAngle
                            startAngle = dummy
                        End If
                        If ea > startAngle And ea > sweepAngle Or ea < startAngle And ea < sweepAngle Then
                            angle(countSaved) = CSng(sweepAngle)
                            swpangle(countSaved) = CSng(360 - sweepAngle + startAngle)
                        Else
                            angle(countSaved) = CSng(startAngle)
                            swpangle(countSaved) = CSng(sweepAngle - startAngle)
                        End If


                        ' Radius in pixels: the projected point at distance cz along x, minus the
                        ' projected origin, doubled to a diameter. The square's corner is the
                        ' projected centre less half of that. For flag 1, trilX and trilY hold the
                        ' corner, and trihX and trihY the diameter.
                        c2D.SetProjectedCoor(pw, cx, cy, 0, Xa, Ya, Za, Lx, ws)
                        c2D.SetProjectedCoor(pw, cz, 0, 0, Xb, Yb, Zb, LY, ws)
                        c2D.SetProjectedCoor(pw, 0, 0, 0, X8, Y8, Z8, Lz, ws)

                        trix = Abs(getXOrdinate(Xb) - getXOrdinate(X8)) * 2

                        XX1 = CInt(getXOrdinate(Xa) - trix / 2)
                        YY1 = CInt(getYordinate(Ya) - trix / 2)
                        trilX(countSaved) = XX1
                        trilY(countSaved) = YY1
                        trihX(countSaved) = trix
                        trihY(countSaved) = trix
                    End If
                Else
                    ' Same rule as the screen version: a corner followed by an arc middle gets no
                    ' straight record.
                    If T(id2) Then Continue For
                    countSaved = countSaved + 1
                    flag(countSaved) = 0

                    Dim pX0 As Double = x(id1), pY0 As Double = y(id1), pZ0 As Double = z(id1)
                    Dim pX1 As Double = x(id2), pY1 As Double = y(id2), pZ1 As Double = z(id2)

                    c2D.SetProjectedCoor(pw, pX0, pY0, pZ0, Xb, Yb, Zb, LY, ws)
                    c2D.SetProjectedCoor(pw, pX1, pY1, pZ1, X8, Y8, Z8, Lz, ws)

                    XX0 = getXOrdinate(Xb) : YY0 = getYordinate(Yb)
                    XX = getXOrdinate(X8) : YY = getYordinate(Y8)

                    trilX(countSaved) = XX0
                    trilY(countSaved) = YY0
                    trihX(countSaved) = XX
                    trihY(countSaved) = YY

                End If
            Next i
            If up > 0 Then

                ' The average of the corners is projected at z 0; only the projected result,
                ' converted to pixels, is passed on.
                xp /= up : yp /= up
                Dim tempx, tempy, tempz As Double
                tempx = xp : tempy = yp : tempz = 0
                c2D.SetProjectedCoor(pw, tempx, tempy, tempz, Xa, Ya, Za, Lx, ws)
                yp = CInt(tempy) : xp = CInt(tempx)

                xp = getXOrdinate(Xa) : yp = getYordinate(Ya)
            End If
            If countSaved > 0 Then
                Call PlusFillPolyAdv3(pw, 255, eR, eG, eB, tHalf, fR, fG, fB, trans, transLine, transFill, Colr, flag, trilX, trilY, sqx, sqy, trihX, trihY, angle, swpangle, countSaved, xp, yp, DoNotFillpath, DoNotShowEdge)

            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Like PlusTextGeneralDirect but centred both horizontally and vertically on x1, y1. There is
    ''' no test for a missing buffer; that case ends in the swallowed exception.
    ''' </summary>
    Public Shared Function PlusTextCenterGeneralDirect(ByVal ipw As Integer, ByVal x1 As Single, ByVal y1 As Single, ByVal rot As Single, ByVal a As Integer, ByVal r As Integer, ByVal g As Integer, ByVal b As Integer, ByVal a1 As String, ByVal b1 As Font, ByVal Asize As Single) As Boolean

        If Asize < 1 Then Asize = 1
        Try

            Dim grap As Graphics = GetCurrentGraphics(ipw)
            Dim font As System.Drawing.Font = New System.Drawing.Font(b1.FontFamily, Asize, b1.Style)
            Dim pntText As System.Drawing.PointF = New PointF(0, 0)
            Dim brush As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(a, r, g, b))
            Dim format As System.Drawing.StringFormat = New System.Drawing.StringFormat()

            format.Alignment = Drawing.StringAlignment.Center
            format.LineAlignment = Drawing.StringAlignment.Center
            grap.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

            grap.TranslateTransform(x1, y1)
            grap.RotateTransform(rot)

            grap.DrawString(a1, font, brush, pntText, format)
            grap.RotateTransform(-rot)
            grap.TranslateTransform(-x1, -y1)
        Catch ex As Exception

        End Try

        Return True

    End Function

    ''' <summary>
    ''' Same as PlusTextGeneral, except that the text hint is set to anti-aliased in print mode as
    ''' well.
    ''' </summary>
    Public Shared Function PlusTextGeneralDirect(ByVal ipw As Integer, ByVal x1 As Single, ByVal y1 As Single, ByVal rot As Single, ByVal a As Integer, ByVal r As Integer, ByVal g As Integer, ByVal b As Integer, ByVal a1 As String, ByVal b1 As Font, ByVal Asize As Single) As Boolean

        If Asize < 1 Then Asize = 1
        Try

            Dim grap As Graphics = GetCurrentGraphics(ipw)
            If grap Is Nothing Then Exit Function
            Dim font As System.Drawing.Font = New System.Drawing.Font(b1.FontFamily, Asize, b1.Style)
            Dim pntText As System.Drawing.PointF = New PointF(0, 0)
            Dim brush As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(a, r, g, b))
            Dim format As System.Drawing.StringFormat = New System.Drawing.StringFormat()

            format.Alignment = Drawing.StringAlignment.Near
            format.LineAlignment = Drawing.StringAlignment.Center

            grap.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

            grap.TranslateTransform(x1, y1)
            grap.RotateTransform(rot)

            grap.DrawString(a1, font, brush, pntText, format)
            grap.RotateTransform(-rot)
            grap.TranslateTransform(-x1, -y1)
        Catch ex As Exception

        End Try

        Return True

    End Function
    ''' <summary>
    ''' Right-aligned variant: the string ends at x1 and is centred vertically on y1. DALegend uses
    ''' it so its labels finish at band edges.
    ''' </summary>
    Public Shared Function PlusTextRightGeneralDirect(ByVal ipw As Integer, ByVal x1 As Single, ByVal y1 As Single, ByVal rot As Single, ByVal a As Integer, ByVal r As Integer, ByVal g As Integer, ByVal b As Integer, ByVal a1 As String, ByVal b1 As Font, ByVal Asize As Single) As Boolean

        If Asize < 1 Then Asize = 1
        Try

            Dim grap As Graphics = GetCurrentGraphics(ipw)
            Dim font As System.Drawing.Font = New System.Drawing.Font(b1.FontFamily, Asize, b1.Style)
            Dim pntText As System.Drawing.PointF = New PointF(0, 0)
            Dim brush As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(a, r, g, b))
            Dim format As System.Drawing.StringFormat = New System.Drawing.StringFormat()

            format.Alignment = Drawing.StringAlignment.Far
            format.LineAlignment = Drawing.StringAlignment.Center

            grap.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

            grap.TranslateTransform(x1, y1)
            grap.RotateTransform(rot)

            grap.DrawString(a1, font, brush, pntText, format)
            grap.RotateTransform(-rot)
            grap.TranslateTransform(-x1, -y1)
        Catch ex As Exception

        End Try

        Return True

    End Function

End Class
