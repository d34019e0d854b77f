' Builds and tears down a looping animation of a model window by drawing the deflected shape into
' a series of picture-box frames, and adds screen, form and off-screen capture helpers plus image
' saving. StartAnimationDef loads the frame controls and draws frame 1, timing it to choose nine
' or five frames. It then draws the rest at falling scales through SetAniDA and FrameDispTrans,
' and starts the form's animation timer; StopAnimation undoes this. The shared counter
' midideviceopen counts concurrent animations, so the sound device opens on the first start and
' closes when the count falls from one. SetAniDA sets the shared currentDA and the dlldraw extents
' to the frame being drawn.
Option Strict Off
Option Explicit On

Public Class cAnimate
    Declare Auto Function BitBlt Lib "GDI32.DLL" Alias "BitBlt" (ByVal hdcDest As IntPtr, ByVal nXDest As Integer, ByVal nYDest As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hdcSrc As IntPtr, ByVal nXSrc As Integer, ByVal nYSrc As Integer, ByVal dwRop As Integer) As Boolean
    Declare Auto Function GetWindowDC Lib "user32" Alias "GetWindowDC" (ByVal hwnd As IntPtr) As IntPtr

    ''' <summary>
    ''' Count of animations sharing the sound device. Zero or below means closed; within this class
    ''' only StartAnimationDef and StopAnimation change it.
    ''' </summary>
    Public Shared midideviceopen As Long
    ''' <summary>
    ''' Picture box the current frame is drawn into, set by SetAniDA.
    ''' </summary>
    Public Shared currentDA As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Reset to zero when an animation stops.
    ''' </summary>
    Public Shared AnimationFrameIndex As Long

    ''' <summary>
    ''' Unloads frame control F. On Error Resume Next swallows any failure, such as a frame that is
    ''' not loaded. The return value is never set, so callers always get False.
    ''' </summary>
    Private Shared Function UnloadFrame(ByVal chFrm As ChildForm, ByVal F As Integer) As Boolean


        'NOTE: CAN'T UnLoad0, and Frame 0 is just a place holder

        On Error Resume Next
        chFrm.AnimationFrame.Unload(F)
    End Function
    ''' <summary>
    ''' Loads frame control F and ignores any error, such as F already being loaded. Like
    ''' UnloadFrame it always returns False.
    ''' </summary>
    Private Shared Function LoadFrame(ByVal chFrm As ChildForm, ByVal F As Integer) As Boolean

        'NOTE: when added new controls : 
        '   set new control visible=false
        '   set new control enabled=true
        '   set new control height = ACaftFrame(0).Height (PictureBox);  label and timer dont matter
        '   set new control top = ACaftFrame(0).Top
        '   set new control left = ACaftFrame(0).Left
        On Error Resume Next

        chFrm.AnimationFrame.Load(F)
    End Function

    ''' <summary>
    ''' Makes frame picture box F of window ipw the drawing target. currentDA is pointed at it, and
    ''' the window's device extents, world extents and pixels per unit are copied into dlldraw, so
    ''' later drawing calls map model coordinates onto that frame. Returns True only when the child
    ''' form exists.
    ''' </summary>
    Public Shared Function SetAniDA(ByVal ipw As Integer, ByVal F As Integer) As Boolean
        Dim ChForm As ChildForm

        ChForm = GetChildForm(ipw)
        If ChForm Is Nothing Then Exit Function

        currentDA = ChForm.AnimationFrame.Item(F)


        dlldraw.xMin = ChForm.DllDrawPw.xMin
        dlldraw.xMax = ChForm.DllDrawPw.xMax
        dlldraw.yMin = ChForm.DllDrawPw.yMin
        dlldraw.yMax = ChForm.DllDrawPw.yMax
        dlldraw.WXmin = ChForm.DllDrawPw.WXmin
        dlldraw.WXmax = ChForm.DllDrawPw.WXmax
        dlldraw.WYmin = ChForm.DllDrawPw.WYmin
        dlldraw.WYmax = ChForm.DllDrawPw.WYmax


        dlldraw.PixelsPerUnit = ChForm.ModelPixelsPerUnit
        SetAniDA = True
    End Function

    ''' <summary>
    ''' Draws every animation frame for window i and starts playback; MarginFact is passed only to
    ''' the DirectX object model. Frame 1 is drawn and timed first, and the elapsed time fixes the
    ''' frame count. Later frames use a scale that falls in equal steps, so the cycle runs from the
    ''' full deflection through zero to its reverse. On any exception the frames are unloaded and
    ''' the window state is reset.
    ''' </summary>
    Public Shared Sub StartAnimationDef(ByRef i As Integer, ByVal MarginFact As Double)

        Dim t2 As Integer
        Dim t1 As Integer
        Dim F As Integer
        Dim sr As System.Drawing.RectangleF
        Dim MiniMainBmp As System.Drawing.Bitmap
        Dim ExecPath As String
        Dim dfk As DirectXDraw
        Dim UseDirectX As Boolean
        Dim StartScale As Double

        Dim IncrDash As Double
        Dim ChForm As ChildForm

        ChForm = GetChildForm(i)
        If ChForm Is Nothing Then Exit Sub

        ' A DirectX window needs an existing dx renderer; without one nothing is drawn.
        If ChForm.CurrentGraphics = GraphicType.DirectX Then
            If ChForm.dx Is Nothing Then Exit Sub
            UseDirectX = True
        End If


        ' C--------------------------------------------------------------------
        ' C     The animation array is 1 scale, the rest are another
        ' C--------------------------------------------------------------------

        Dim ws As SAP2000Form.WINDOWSTATEARRAY = cSapDataStructures.OneWs(i)
        cSapDataStructures.SetPlotVariables(i, ws)

        'do this to force calculation of disp and trans
        ws.DisplacementsCurrent = False

        ' If the vectors cannot be built, the routine returns before any frame is loaded or the
        ' sound count is changed.
        If cSapDataStructures.GetVectors(i) = False Then
            Exit Sub
        End If
        If ws.ItemShow.pointSprings <> 0 Then
            cSapDataStructures.AssembleSpring(i)
        End If

        'Open MIDI sound device for this application
        'Device is open until last concurrent animation is stopped
        If midideviceopen <= 0 Then
            If cMidi.MidiAnimationStart() Then
                midideviceopen = 1
            Else
                midideviceopen = 0
            End If
        Else
            midideviceopen = midideviceopen + 1

        End If

        Try
            ' Frames left from an earlier run, counted by the stored NumberOfAnimationFrames, are
            ' unloaded before reloading.
            For F = 1 To ws.NumberOfAnimationFrames
                UnloadFrame(ChForm, F)
            Next F

            'Try loading all of them initially
            ws.NumberOfAnimationFrames = 0

            If ws.NumberOfAnimationFrames = 0 Then
                ' Loads controls 0 through 9 and leaves the count at 9. Control 0 is hidden below;
                ' only indices from 1 upward receive images.
                For F = 0 To 9
                    LoadFrame(ChForm, F)
                    ws.NumberOfAnimationFrames = F
                Next F


                'can use up to 9 more animation frames
                '   if performance is acceptable
            End If

            UpdatePaintOrder(i)
            PercentStart(ws.NumberOfAnimationFrames, "Processing Animation Frames")

            'C--------------------------------------------------------------------
            '    SAVE THE CURRENT SCALE FACTOR
            'C--------------------------------------------------------------------

            StartScale = ScaleFactor

            ' Timer gives seconds since midnight. Storing it in an Integer keeps whole seconds, so
            ' frame 1 is timed only to the second.
            t1 = Microsoft.VisualBasic.Timer

            F = 1

            ' Hides the main picture box and frame 0, and shows frame 1 sized and placed to cover
            ' the main box.
            ChForm.pic.Visible = False
            ChForm.AnimationFrame.Item(F - 1).Visible = False
            ChForm.AnimationFrame.Item(F).Visible = True

            ChForm.AnimationFrame.Item(F).BackColor = System.Drawing.Color.FromArgb(ac.BackGround)
            ChForm.AnimationFrame.Item(F).Width = ChForm.pic.Width
            ChForm.AnimationFrame.Item(F).Height = ChForm.pic.Height
            ChForm.AnimationFrame.Item(F).Left = ChForm.pic.Left
            ChForm.AnimationFrame.Item(F).Top = ChForm.pic.Top
            SetAniDA(i, F)
            If Not UseDirectX Then
                ClearCurrentGraphics(i)
            End If

            ' DirectX drawing goes through a new object model stored on the form. The same stored
            ' instance is finalized after all frames are drawn.
            If UseDirectX Then
                dfk = New DirectXDraw
                dfk.InitializeObjectModel(i, True, 0, MarginFact, ChForm.dx.FontName, ChForm.dx.UseTransparency, ChForm.dx.UseAntiAliasing, ChForm.dx.UseNPatchTesselation, 0, 0)
                ChForm.DrawObjectModel = dfk
            End If

            ' IncrDash is still zero here, so frame 1 uses the full starting scale.
            cSapDataStructures.ScaleFactor = (1 - (F - 1) * IncrDash) * StartScale
            ' Rebuilds the displaced coordinates at this frame's scale before anything is drawn.
            FrameDispTrans(i, ScaleFactor)

            If UseDirectX Then ChForm.dx.SetOneFrame()

            UpdateAniObjects(i)

            'C--------------------------------------------------------------------
            'Draw the axes.
            ' It is best to call this both before and after drawing the structure
            '   as some objects may obscure the axes if drawn second
            '    while other objects may obscure the model if drawn first
            'C--------------------------------------------------------------------
            cSapDataStructures.DrawAxisPers(i, ac.Axes)
            cSapDataStructures.DrawAxis2D(i, ac.Axes)

            'C--------------------------------------------------------------------
            'INDICATE LEGEND IF ACTIVATED
            'C--------------------------------------------------------------------
            If Not UseDirectX Then
                cSapDataStructures.DrawLegend(i)
            End If

            Try
                If Not UseDirectX Then
                    'C--------------------------------------------------------------------
                    'SAVE THE BITMAP TO THE PICTUREBOX
                    'C--------------------------------------------------------------------
                    sr = New System.Drawing.RectangleF(0, 0, ChForm.pic.ClientRectangle.Width, ChForm.pic.ClientRectangle.Height)
                    ' Copies the back buffer into a new bitmap, and the frame keeps a clone. Any
                    ' capture error is swallowed, so the frame stays blank and the run goes on.
                    MiniMainBmp = cGdiPlus.GetImageFromGraphicsDirect(ChForm.MainBuffer, sr)

                    ChForm.AnimationFrame.Item(F).Image = New System.Drawing.Bitmap(ChForm.AnimationFrame.Item(F).Width, ChForm.AnimationFrame.Item(F).Height)
                    ChForm.AnimationFrame.Item(F).Image = MiniMainBmp.Clone
                    ChForm.AnimationFrame.Item(F).Refresh()
                End If
            Catch ex As Exception

            End Try
            ' Outside release builds each frame is also written beside the executable. Str(1)
            ' gives " 1", which Trim turns into "1", so frame 1 becomes test1.bmp. If the path
            ' lacks the executable's file name, LastIndexOf returns -1, Substring throws, and the
            ' catch skips the save.
            If Not xApplication.ProgramForRelease Then
                'C--------------------------------------------------------------------
                'WRITE THE FRAME TO A DIB file
                'C--------------------------------------------------------------------
                Try
                    ' DirectX frames have no frame image to save, so they jump past the write.
                    If UseDirectX Then GoTo DontSaveFile

                    ExecPath = System.Windows.Forms.Application.ExecutablePath
                    ExecPath = ExecPath.Substring(0, ExecPath.LastIndexOf("\ZenleLixBridge.exe")) & "\test" & Trim(Str(F)) & "."
                    ChForm.AnimationFrame.Item(F).Image.Save(ExecPath & "bmp", System.Drawing.Imaging.ImageFormat.Bmp)
                Catch ex As Exception

                End Try
            End If
DontSaveFile:
            PercentUpdate()

            'C--------------------------------------------------------------------
            '    BEEP      "Beep" the speaker
            'C--------------------------------------------------------------------

            If midideviceopen > 0 And MiscOptions.Sound = True Then
                If Not cMidi.MidiNoteOn(9, 35, 127) Then
                    F = F
                End If
            End If


            t2 = Microsoft.VisualBasic.Timer

            ' If frame 1 took under one second, nine frames are kept; otherwise five are kept and
            ' controls 6 to 9 are unloaded.
            If (t2 - t1) < 1 Then
                ws.NumberOfAnimationFrames = 9
            Else
                ws.NumberOfAnimationFrames = 5
                For F = 6 To 9
                    UnloadFrame(ChForm, F)
                Next F
            End If


            'C--------------------------------------------------------------------
            '    CREATE THE REAST OF ANIMATION FRAMES;
            '   SHRINK THE STRUCTURE ON EACH OF THESE
            'C--------------------------------------------------------------------
            IncrDash = 1 / ((ws.NumberOfAnimationFrames - 1) * 0.5)

            ' Each remaining frame repeats the frame-1 sequence: swap visibility, retarget
            ' drawing, rescale, redraw, capture and update progress.
            For F = 2 To ws.NumberOfAnimationFrames

                ChForm.pic.Visible = False
                ChForm.AnimationFrame.Item(F - 1).Visible = False
                ChForm.AnimationFrame.Item(F).Visible = True

                ChForm.AnimationFrame.Item(F).BackColor = System.Drawing.Color.FromArgb(ac.BackGround)
                ChForm.AnimationFrame.Item(F).Width = ChForm.pic.Width
                ChForm.AnimationFrame.Item(F).Height = ChForm.pic.Height
                ChForm.AnimationFrame.Item(F).Left = ChForm.pic.Left
                ChForm.AnimationFrame.Item(F).Top = ChForm.pic.Top
                SetAniDA(i, F)

                If Not UseDirectX Then
                    ClearCurrentGraphics(i)
                End If


                cSapDataStructures.ScaleFactor = (1 - (F - 1) * IncrDash) * StartScale
                'C--------------------------------------------------------------------
                'C CHANGE SCALE ON ALL KNOWN ITEMS
                'C--------------------------------------------------------------------
                FrameDispTrans(i, ScaleFactor)

                If UseDirectX Then ChForm.dx.SetOneFrame()


                UpdateAniObjects(i)

                'C--------------------------------------------------------------------
                'Draw the axes.
                ' It is best to call this both before and after drawing the structure
                '   as some objects may obscure the axes if drawn second
                '    while other objects may obscure the model if drawn first
                'C--------------------------------------------------------------------
                cSapDataStructures.DrawAxisPers(i, ac.Axes)
                cSapDataStructures.DrawAxis2D(i, ac.Axes)

                'C--------------------------------------------------------------------
                'INDICATE LEGEND IF ACTIVATED
                'C--------------------------------------------------------------------
                If Not UseDirectX Then
                    cSapDataStructures.DrawLegend(i)
                End If


                Try
                    If Not UseDirectX Then
                        'C--------------------------------------------------------------------
                        'SAVE THE BITMAP TO THE PICTUREBOX
                        'C--------------------------------------------------------------------

                        sr = New System.Drawing.RectangleF(0, 0, ChForm.pic.ClientRectangle.Width, ChForm.pic.ClientRectangle.Height)

                        MiniMainBmp = cGdiPlus.GetImageFromGraphicsDirect(ChForm.MainBuffer, sr)

                        ChForm.AnimationFrame.Item(F).Image = New System.Drawing.Bitmap(ChForm.AnimationFrame.Item(F).Width, ChForm.AnimationFrame.Item(F).Height)
                        ChForm.AnimationFrame.Item(F).Image = MiniMainBmp.Clone
                        ChForm.AnimationFrame.Item(F).Refresh()
                    End If

                Catch ex As Exception
                End Try
                If Not xApplication.ProgramForRelease Then
                    'C--------------------------------------------------------------------
                    'WRITE THE FRAME TO A DIB file
                    'C--------------------------------------------------------------------
                    Try
                        If UseDirectX Then GoTo DontSaveFile2
                        ExecPath = System.Windows.Forms.Application.ExecutablePath
                        ExecPath = ExecPath.Substring(0, ExecPath.LastIndexOf("\ZenleLixBridge.exe")) & "\test" & Trim(Str(F)) & "."
                        ChForm.AnimationFrame.Item(F).Image.Save(ExecPath & "bmp", System.Drawing.Imaging.ImageFormat.Bmp)
                    Catch ex As Exception
                    End Try
                End If
DontSaveFile2:
                PercentUpdate()

                'C--------------------------------------------------------------------
                '    BEEP      "Beep" the speaker
                'C--------------------------------------------------------------------

                If midideviceopen > 0 And MiscOptions.Sound = True Then
                    If Not cMidi.MidiNoteOn(9, 35, 127) Then
                        F = F
                    End If
                End If


            Next F

            'C--------------------------------------------------------------------
            '    RESTORE THE ORIGINAL SCALE FACTOR
            'C--------------------------------------------------------------------

            cSapDataStructures.ScaleFactor = StartScale
            ' The scale was restored just above. Displacements are rebuilt at it below, so drawing
            ' after the animation matches the original view.
            PercentEnd()

            'C--------------------------------------------------------------------
            '    SET THE ORIGINAL SCALE ON ALL ITEMS
            'C--------------------------------------------------------------------

            FrameDispTrans(i, ScaleFactor)
            ChForm.UpdatingWindow = False

            ' ws is a working copy. It is written back to the form and the shared array so that
            ' StopAnimation sees the new frame count.
            ChForm.ws = ws
            cSapDataStructures.OneWs(i) = ws
            'C--------------------------------------------------------------------
            '    DO SPECIFICS FOR ANIMATION HERE !
            '    THEN CALL THE MAIN "LOOPING" ANIMATION
            'C--------------------------------------------------------------------

            If ws.NumberOfAnimationFrames = 9 Then
                ' Nine frames run at 110 - speed milliseconds and five frames at twice that, which
                ' keeps the cycle close in length. Speed 10 gives 9 x 100 = 900 ms against 5 x 200
                ' = 1000 ms.
                ChForm.AnimationTimer.Interval = 110 - ws.speed
                ws.AnimationFrameNumber = 9
            Else
                ChForm.AnimationTimer.Interval = (110 - ws.speed) * 2
                ws.AnimationFrameNumber = 5
            End If

            ChForm.AnimationTimer.Enabled = True

            MDIMe.hsbSpeed.Visible = True
            MDIMe.cmdAnimation.Text = GetTranslation("Stop Animation", "MainForm")
            MDIMe.cmdAnimation.Visible = True

            SetAniControls(i)
            MDIMe.lblStatus.Text = " " & GetTranslation("Use Scroll Bar to change animation speed", "MainForm")

            ChForm.UpdatingWindow = False

            ' Closes the DirectX object model created before frame 1.
            If UseDirectX Then
                dfk = ChForm.DrawObjectModel
                dfk.FinalizeObjectModel(i)
            End If

            MDIMe.cmdAnimation.Visible = True
            MDIMe.cmdVectorUp.Visible = True
            MDIMe.cmdVectorDown.Visible = True
            MDIMe.lblXY.Visible = False
            Exit Sub


        Catch exc As Exception
            ' On failure every frame control except 0 is unloaded, whatever count was reached, and
            ' the window is marked as not animating.
            For F = 1 To ChForm.AnimationFrame.Count - 1
                UnloadFrame(ChForm, F)
            Next F
            ws.NumberOfAnimationFrames = 0
            ws.Animate = 0

            CleanHouse(1)
            ChForm.UpdatingWindow = False
            If UseDirectX Then
                ChForm.dx.Refreshing = False
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Ends the animation of window i if it has frames. It releases one sound-device count and
    ''' shows the main picture box again. It returns DirectX to its first-frame scene, restores the
    ''' normal drawing target, stops the timer, unloads the frames and repaints. SetAniControls runs
    ''' even when there was nothing to stop.
    ''' </summary>
    Public Shared Sub StopAnimation(ByRef i As Integer)
        Dim chf As ChildForm

        Dim F As Integer

        chf = GetChildForm(i)
        If chf Is Nothing Then Exit Sub


        AnimationFrameIndex = 0
        If chf.ws.NumberOfAnimationFrames > 0 Then

            ' Only the last running animation closes the device, and the count drops to zero
            ' whether closing succeeds or not. Any other count is decremented.
            If midideviceopen = 1 Then

                'Close MIDI sound device
                If cMidi.MidiAnimationStop() Then
                    midideviceopen = 0
                Else
                    midideviceopen = 0
                End If
            Else
                midideviceopen = midideviceopen - 1
            End If

            chf.pic.Visible = True
            chf.pic.Refresh()

            If chf.dx IsNot Nothing Then
                chf.dx.SetFrameForScene(1)
                chf.dx.oneFrameRender()
            End If

            ' Points drawing back at the main area. Until this runs, currentDA still refers to the
            ' last frame, which is unloaded below.
            SetCurrentDA(i, ac.BackGround, False, False, False)

            chf.AnimationTimer.Enabled = False

            MDIMe.hsbSpeed.Visible = False
            MDIMe.cmdAnimation.Text = GetTranslation("Start Animation", "MainForm")

            MDIMe.lblStatus.Text = ""


            For F = 1 To chf.ws.NumberOfAnimationFrames
                UnloadFrame(chf, F)
            Next F


            chf.ws.NumberOfAnimationFrames = 0
            chf.ws.Animate = 0
            chf.ModelDrawAreaPaintByForce(False)


            SetAnimateVariable(i, False)

        End If
        SetAniControls(i)
    End Sub

    ''' <summary>
    ''' Copies rect from the surface behind grap into a new bitmap. It does this with a BitBlt
    ''' between the two device contexts, from source offset rect.X, rect.Y to destination 0, 0.
    ''' Width and height are rounded to whole pixels, so a 100.6 by 50.2 rectangle gives a 101 by 50
    ''' bitmap.
    ''' </summary>
    Public Shared Function GetImageFromGraphicsDirect(ByVal grap As System.Drawing.Graphics, ByVal rect As System.Drawing.RectangleF) As System.Drawing.Bitmap


        Dim destDC As IntPtr
        Dim srcDC As IntPtr
        Dim bnk As Bitmap
        Dim grp As Graphics
        Dim grap1 As Graphics = grap


        bnk = New Bitmap(CInt(rect.Width), CInt(rect.Height))

        grp = Graphics.FromImage(bnk)

        srcDC = grap1.GetHdc()
        destDC = grp.GetHdc()


        ' SRCCOPY raster operation: destination pixels are replaced by the source pixels.
        Const SRCCOPY As Integer = 13369376
        Dim b As Boolean
        b = cMidi.BitBlt(destDC, 0, 0, rect.Width, rect.Height, srcDC, rect.X, rect.Y, SRCCOPY)


        ' The clone is taken while both device contexts are still held, before they are released.
        Dim bmp As Bitmap = bnk.Clone()

        grap1.ReleaseHdc(srcDC)
        grp.ReleaseHdc(destDC)
        grp.Dispose()
        grp.Dispose()

        GC.Collect()
        GC.WaitForPendingFinalizers()

        GetImageFromGraphicsDirect = bmp

    End Function


    ''' <summary>
    ''' Captures the whole primary screen into a 32-bit ARGB bitmap. Pending messages are processed
    ''' and the thread sleeps one second first, so the image shows the screen as it stands after
    ''' that pause.
    ''' </summary>
    Public Shared Function GetScreenShot() As System.Drawing.Image
        Dim Bounds As System.Drawing.Rectangle
        'uses the primary screen for the capture - get secondary screens for other monitors
        SapDoEvents()
        System.Threading.Thread.Sleep(1000)

        Bounds = System.Windows.Forms.Screen.PrimaryScreen.Bounds

        Dim bt As Bitmap
        Dim g As Graphics

        bt = New Bitmap(Bounds.Width, Bounds.Height, Imaging.PixelFormat.Format32bppArgb)

        g = Graphics.FromImage(bt)

        g.CopyFromScreen(Bounds.X, Bounds.Y, 0, 0, Bounds.Size, CopyPixelOperation.SourceCopy)

        GetScreenShot = bt


    End Function

    ''' <summary>
    ''' Captures the screen area under the main form's bounds, borders included, after the same
    ''' event pump and one-second pause.
    ''' </summary>
    Public Shared Function GetMdiFormCapture() As System.Drawing.Image
        Dim bounds As System.Drawing.Rectangle
        'uses the mdi frame for the capture
        Dim mainf As MainForm
        Dim G As Graphics
        Dim bt As System.Drawing.Bitmap

        mainf = MDIMe
        SapDoEvents()
        System.Threading.Thread.Sleep(1000)

        bounds = mainf.Bounds

        bt = New Bitmap(bounds.Width, bounds.Height, Imaging.PixelFormat.Format32bppArgb)


        G = Graphics.FromImage(bt)

        G.CopyFromScreen(bounds.X, bounds.Y, 0, 0, bounds.Size, CopyPixelOperation.SourceCopy)


        GetMdiFormCapture = bt

    End Function
    ''' <summary>
    ''' Captures an area the size of InForm from the screen. Its bounds are mapped to screen
    ''' coordinates through the dock panel, then X is shifted right by the dock panel's width. With
    ''' the region at screen x 210 and a dock panel 800 wide, the capture starts at x 1010.
    ''' </summary>
    Public Shared Function GetFormCapture(ByVal InForm As System.Windows.Forms.Form) As System.Drawing.Image
        Dim mainf As MainForm
        Dim G As Graphics
        Dim bt As System.Drawing.Bitmap
        Dim PointX As Integer
        Dim PointY As Integer

        mainf = MDIMe
        SapDoEvents()
        System.Threading.Thread.Sleep(1000)

        Dim bounds As System.Drawing.Rectangle = mainf.Bounds
        Dim region As System.Drawing.Rectangle = InForm.Bounds

        Dim MainEndPoint As System.Drawing.Rectangle = mainf.RectangleToScreen(mainf.Bounds)

        PointX = mainf.dockPanel.RectangleToScreen(region).X + mainf.dockPanel.RectangleToScreen(mainf.dockPanel.Bounds).Width
        PointY = mainf.dockPanel.RectangleToScreen(region).Y

        bt = New Bitmap(region.Width, region.Height, Imaging.PixelFormat.Format32bppArgb)

        G = Graphics.FromImage(bt)

        G.CopyFromScreen(PointX, PointY, 0, 0, region.Size, CopyPixelOperation.SourceCopy)

        GetFormCapture = bt


    End Function

    ''' <summary>
    ''' Copies the window's screen area, so borders and title bar are included. tbh = 20 x dpi_ScaleY
    ''' rows are dropped from the bottom; at 1.25 that is 25 pixels.
    ''' </summary>
    Public Shared Function GetDecoratedFormImage(ByVal InForm As System.Windows.Forms.Form) As System.Drawing.Bitmap

        Dim bmp As Bitmap
        Dim newgraph As Graphics
        Dim intoGraph As Graphics
        Dim destDC As IntPtr
        Dim srcDC As IntPtr
        Dim tbh As Integer
        SapDoEvents()
        System.Threading.Thread.Sleep(1000)

        intoGraph = InForm.CreateGraphics()
        tbh = 20 * dpi_ScaleY

        ' The bitmap takes the window graphics' resolution, and its height already excludes tbh
        ' rows, so it matches the copied size.
        bmp = New Bitmap(InForm.Width, InForm.Height - tbh, intoGraph)
        newgraph = Graphics.FromImage(bmp)
        ' The window's area of the screen is copied from its top left corner.
        Dim origin As Point = If(InForm.Parent Is Nothing, InForm.Location, InForm.Parent.PointToScreen(InForm.Location))
        newgraph.CopyFromScreen(origin.X, origin.Y, 0, 0, New Size(InForm.Width, InForm.Height - tbh), CopyPixelOperation.SourceCopy)
        GetDecoratedFormImage = bmp

    End Function
    ''' <summary>
    ''' Works like GetDecoratedFormImage but keeps the full height and moves the start up by tbh. At
    ''' a scale of 1.5, tbh is 30, so the copy begins 30 pixels above the window's top and the
    ''' window's bottom 30 rows fall outside the image.
    ''' </summary>
    Public Shared Function GetDecoratedFormImageWithTitle(ByVal InForm As System.Windows.Forms.Form) As System.Drawing.Bitmap
        SapDoEvents()
        System.Threading.Thread.Sleep(1000)
        Dim bmp As Bitmap
        Dim newgraph As Graphics
        Dim intoGraph As Graphics
        Dim destDC As IntPtr
        Dim srcDC As IntPtr
        Dim tbh As Integer

        tbh = 20 * dpi_ScaleY
        intoGraph = InForm.CreateGraphics()

        bmp = New Bitmap(InForm.Width, InForm.Height, intoGraph)
        newgraph = Graphics.FromImage(bmp)
        ' The window's area of the screen is copied, starting tbh rows above its top left corner.
        Dim origin As Point = If(InForm.Parent Is Nothing, InForm.Location, InForm.Parent.PointToScreen(InForm.Location))
        newgraph.CopyFromScreen(origin.X, origin.Y - tbh, 0, 0, New Size(InForm.Width, InForm.Height), CopyPixelOperation.SourceCopy)
        GetDecoratedFormImageWithTitle = bmp

    End Function


    ''' <summary>
    ''' Saves inImage as InFileName plus a dot and the type, choosing the encoder from the type
    ''' case-insensitively, so "png" writes name.png as PNG. An unknown non-blank type such as
    ''' "webp" is replaced by JPG and written as name.JPG in JPEG. A blank or all-space type is kept
    ''' as it is, still with JPEG. The return value is never set, so the result is always False.
    ''' </summary>
    Public Shared Function SaveImageToFile(ByVal InFileName As String, ByVal InFiletype As String, ByVal inImage As System.Drawing.Image) As Boolean
        Dim FileFormat As System.Drawing.Imaging.ImageFormat
        Select Case UCase(InFiletype)
            Case "JPG", "JPEG", "JPE", "JFIF"
                FileFormat = System.Drawing.Imaging.ImageFormat.Jpeg
            Case "BMP", "DIB"
                FileFormat = System.Drawing.Imaging.ImageFormat.Bmp
            Case "GIF"
                FileFormat = System.Drawing.Imaging.ImageFormat.Gif
            Case "PNG"
                FileFormat = System.Drawing.Imaging.ImageFormat.Png
            Case "TIF", "TIFF"
                FileFormat = System.Drawing.Imaging.ImageFormat.Tiff
            Case Else
                If Not Trim(InFiletype) = "" Then
                    InFiletype = "JPG"
                End If

                FileFormat = System.Drawing.Imaging.ImageFormat.Jpeg
        End Select
        inImage.Save(InFileName & "." & InFiletype, FileFormat)

    End Function


End Class
