' Stands in for the analysis program that hosts DorveVo through COM: its start creates the form
' proxy (DorveVo.Interop.MainForm), hands it the callback objects, names the edition, opens one
' model window, draws the model in it and prints every event the form raises; it answers the form's
' view, selection, picture and video commands through the form's public calls.
' Command line: Host005.exe [SAP2000|ZenleLixBridge] [model file]
Imports DorveVo

Public Module Host

    Public Proxy As DorveVo.Interop.MainForm
    Public Model As HostModel
    ''' <summary>The model window the host opened, and the colour and margin it draws frames with.</summary>
    Public ModelWindow As Integer
    Public Const FrameColor As Integer = &HC00000
    Public Const MarginFact As Double = 0.1
    ''' <summary>The model file; the model window's tool ("Select", or "PanTool" until a drag ends), the
    ''' drag's last point and the object selected ("Line"/"Area" and its number).</summary>
    Private ModelFile As String
    Private Tool As String = "Select"
    Private LastPoint As PointF
    Private Selected As String = ""
    Private SelectedNumber As Integer

    Private Sub Print(ByVal text As String)
        Console.WriteLine(text)
    End Sub

    ''' <summary>
    ''' Creates the proxy, wires its events to the console and gives it the host's settings.
    ''' </summary>
    Public Function StartHost(ByVal edition As String, ByVal modelFile As String) As DorveVo.Interop.MainForm
        Model = New HostModel
        Model.Load(modelFile)
        Proxy = New DorveVo.Interop.MainForm
        AddHandler Proxy.MainMenuClicked, Sub(name) Print("MainMenuClicked " & name)
        AddHandler Proxy.MainMenuClicked, AddressOf MenuClicked
        AddHandler Proxy.StatusBarAction, Sub(action, value) Print("StatusBarAction " & action & " " & value)
        AddHandler Proxy.MdiFormClosing, Sub(ByRef cancel As Boolean) Print("MdiFormClosing")
        AddHandler Proxy.MdiFormDisposed, Sub() Print("MdiFormDisposed")
        AddHandler Proxy.ChildFormMouseDown, Sub(ipw, b, s, x, y) Print("ChildFormMouseDown " & ipw & " " & b & " " & x & " " & y)
        AddHandler Proxy.ChildFormMouseUp, Sub(ipw, b, s, x, y) Print("ChildFormMouseUp " & ipw & " " & b & " " & x & " " & y)
        AddHandler Proxy.ChildFormMouseDblClick, Sub(ipw, b, s, x, y) Print("ChildFormMouseDblClick " & ipw)
        AddHandler Proxy.ChildFormClicked, Sub(ipw) Print("ChildFormClicked " & ipw)
        AddHandler Proxy.ChildFormClosed, Sub(ByRef pn As Integer, ByRef pt() As String, ByRef n As Integer, ByRef t() As String) Print("ChildFormClosed " & pn & " -> " & n)
        AddHandler Proxy.ChildFormMouseDown, Sub(ipw, b, s, x, y) LastPoint = New PointF(x, y)
        AddHandler Proxy.ChildFormMouseMove, AddressOf MouseMoved
        AddHandler Proxy.ChildFormMouseUp, AddressOf MouseUp
        AddHandler Proxy.ChildFormMouseWheel, Sub(ipw, s, x, y, d) Print("ChildFormMouseWheel " & ipw & " " & d)
        AddHandler Proxy.ChildFormMouseWheel, Sub(ipw, s, x, y, d)
                                                  Proxy.DXZoomInOut(ipw, CInt(d))
                                                  If Selected <> "" Then ShowSelection(ipw)
                                              End Sub
        AddHandler Proxy.ChildFormKeyDown, Sub(ipw, k, s) Print("ChildFormKeyDown " & ipw & " " & k)
        AddHandler Proxy.CboUnitsSelectedIndexChanged, Sub(i) Print("CboUnitsSelectedIndexChanged " & i)
        AddHandler Proxy.CboCsysSelectedIndexChanged, Sub(i) Print("CboCsysSelectedIndexChanged " & i)
        AddHandler Proxy.CmdAnimationClicked, Sub() Print("CmdAnimationClicked")
        AddHandler Proxy.CmdAnimationClicked, AddressOf AnimationClicked
        AddHandler Proxy.CmdVectorUpClicked, Sub() Print("CmdVectorUpClicked")
        AddHandler Proxy.CmdVectorDownClicked, Sub() Print("CmdVectorDownClicked")
        AddHandler Proxy.CmdRunCancelClicked, Sub() Print("CmdRunCancelClicked")
        Proxy.SetCallBackObject(Model)
        Proxy.SetCallBackObjectRibbon(Model)
        Proxy.SetProgramNameFromVB6(edition)
        Proxy.SetResourcePathFromVB6(AppDomain.CurrentDomain.BaseDirectory)
        Proxy.SetProgramForReleaseFromVB6(True)
        Proxy.SetMdiFormSizeAndLocationFromVB6(700, 1000, 0, 0)
        ' Recent files, 1-based: the model opened now, and an earlier one no longer on disk.
        Dim previousFiles() As String = {"", modelFile, IO.Path.Combine(IO.Path.GetDirectoryName(modelFile), "earlier-model.txt")}
        Proxy.SetPreviousFilesFromVB6(2, previousFiles)
        ' The status bar's units (the model file's, kN and m, chosen) and coordinate systems.
        For Each units As String In {"lb, in, F", "lb, ft, F", "Kip, in, F", "Kip, ft, F", "KN, mm, C", "KN, m, C", "N, mm, C", "N, m, C"}
            Proxy.CboUnitsAddItem(units)
        Next
        Proxy.CboUnitsSelectedIndex(5)
        Proxy.CboCsysAddItem("GLOBAL")
        Proxy.CboCsysSelectedIndex(0)
        Host.ModelFile = modelFile
        Return Proxy
    End Function

    ''' <summary>
    ''' Opens model window 1 and draws the model's frames and areas in it through the DirectX calls.
    ''' </summary>
    Public Function OpenModelWindow() As Integer
        Dim n As Integer
        Proxy.AddOneChildFormFromVB6("Model", n)
        ModelWindow = n
        Dim ppu As Single
        Proxy.DXInitializeObjectModel(n, False, 0, MarginFact, "Arial", False, False, False, 0, 0, ppu)
        For i As Integer = 1 To Model.NumberLineObjects
            Dim l As SAP2000Form.S_LINEOBJECTS = Model.GetLineObject(i)
            Dim a As SAP2000Form.S_POINTOBJECTS = Model.GetPointObject(l.point(1))
            Dim b As SAP2000Form.S_POINTOBJECTS = Model.GetPointObject(l.point(2))
            Proxy.DXDrawOneLine(n, a.gx, a.gy, a.gz, b.gx, b.gy, b.gz, FrameColor, 1)
        Next
        Proxy.DXFinalizeObjectModel(n)
        Proxy.DXUpdateWindowFromVB6(n, True, 0, MarginFact, 0, 0)
        ' Status bar for a model view with a model open.
        Proxy.SetStatusBarContolsFromVB6(0, False, False, False, 50, False, True)
        Proxy.SetRibbonItemsFromVB6(n, "All")
        Return n
    End Function

    ''' <summary>
    ''' A menu or toolbar item (its name), or a ribbon button of the bridge edition: the deformed
    ''' shape, the view commands on the model window, pictures and the video.
    ''' </summary>
    Public Sub MenuClicked(ByVal name As String)
        Select Case name
            Case "miShowDeformedShape", "ShowDeformedShape" : ShowDeformedShape()
            Case "miZoomInOneStep", "ZoomInOneStep" : Proxy.DXZoomInOut(ModelWindow, 1)
            Case "miZoomOutOneStep", "ZoomOutOneStep" : Proxy.DXZoomInOut(ModelWindow, -1)
            Case "miRestoreFullView", "RestoreFullView", "OrbQuickRestoreFullView" : Proxy.DXZoomAll(ModelWindow)
            Case "miPan", "Pan"
                Tool = "PanTool"
                Proxy.SetMouseForChildForm(ModelWindow, Tool)
            Case "miBitmapEntireScreen", "miBitmapSAP2000", "miBitmapWindowWithTitle", "miBitmapWindowWithoutTitle" : SavePicture(name)
            Case "OrbPictureBitmapEntireScreen" : SavePicture("miBitmapEntireScreen")
            Case "OrbPictureBitmapMainWindow" : SavePicture("miBitmapSAP2000")
            Case "OrbPictureBitmapCurrentWindowWithTitlebar" : SavePicture("miBitmapWindowWithTitle")
            Case "OrbPictureBitmapCurrentWindowWithoutTitlebar" : SavePicture("miBitmapWindowWithoutTitle")
            Case "miCyclicAnimation", "OrbPictureVideoCyclic" : SaveVideo()
        End Select
        If Selected <> "" Then ShowSelection(ModelWindow)
    End Sub

    ''' <summary>File names of pictures and videos: in the temporary folder, after the model file.</summary>
    Private Function OutFile(ByVal what As String) As String
        Return IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetFileNameWithoutExtension(ModelFile) & "-" & what)
    End Function

    Private Sub SavePicture(ByVal tool As String)
        If Proxy.SAveImageToFile(ModelWindow, tool, "png", OutFile(tool)) Then Print("Picture saved to " & OutFile(tool) & ".png")
    End Sub

    ''' <summary>
    ''' Create Video (cyclic): the deformed shape at eight scales around a cycle, each pictured from
    ''' the model window into one AVI.
    ''' </summary>
    Private Sub SaveVideo()
        ShowDeformedShape()
        If Model.GetOneWs(ModelWindow).PlotType <> 1 Then Return
        Dim frame As String = OutFile("frame")
        For k As Integer = 0 To 7
            DrawDeformed(Model.ScaleFactor * Math.Cos(k * Math.PI / 4))
            Proxy.SAveImageToFile(ModelWindow, "miBitmapWindowWithoutTitle", "bmp", frame)
            If k = 0 Then Proxy.AVIStart(ModelWindow, OutFile("video.avi"), frame & ".bmp", 4) Else Proxy.AVIAddFrame(ModelWindow, frame & ".bmp")
        Next
        If Proxy.AVIClose(ModelWindow) Then Print("Video saved to " & OutFile("video.avi"))
        IO.File.Delete(frame & ".bmp")
        DrawDeformed(Model.ScaleFactor)
    End Sub

    ''' <summary>
    ''' Mouse moves on a model window: with the pan tool, a drag moves the view by each step.
    ''' </summary>
    Private Sub MouseMoved(ByVal ipw As Integer, ByVal button As Integer, ByVal shift As Integer, ByVal x As Single, ByVal y As Single)
        If Tool <> "PanTool" OrElse button <> 1 Then Return
        Proxy.DxPerformPan(ipw, CInt(x), CInt(y), LastPoint.X, LastPoint.Y)
        LastPoint = New PointF(x, y)
    End Sub

    ''' <summary>
    ''' A left button released on a model window: ends a pan (the tool goes back to selecting), or
    ''' selects the object nearest under the click, shown in the selection colour (a click on
    ''' nothing clears the selection).
    ''' </summary>
    Private Sub MouseUp(ByVal ipw As Integer, ByVal button As Integer, ByVal shift As Integer, ByVal x As Single, ByVal y As Single)
        If button <> 1 Then Return
        If Tool = "PanTool" Then
            Proxy.DXPerformPanEnd(ipw)
            Tool = "Select"
            Proxy.SetMouseForChildForm(ipw, Tool)
            If Selected <> "" Then ShowSelection(ipw)
            Return
        End If
        Dim total As Integer, types() As String = Nothing, numbers() As Integer = Nothing, distances() As Double = Nothing
        Selected = ""
        If Proxy.DXHitTest(ipw, CInt(x), CInt(y), total, types, numbers, distances) Then
            ' The hits come nearest first; the nearest frame or area is kept.
            For i As Integer = total To 1 Step -1
                If types(i) = "Line" OrElse types(i) = "Area" Then Selected = types(i) : SelectedNumber = numbers(i)
            Next
        End If
        Print(If(Selected = "", "Selected nothing", "Selected " & Selected & " " & SelectedNumber))
        ShowSelection(ipw)
    End Sub

    ''' <summary>
    ''' The selected frame's line, or the selected area's edges, as the window's selection: shown
    ''' again after each view change, as it is kept in screen pixels.
    ''' </summary>
    Private Sub ShowSelection(ByVal ipw As Integer)
        Proxy.InitializeDXSelectionFromVB6(ipw)
        Dim pts() As Integer = {}
        If Selected = "Line" Then pts = Model.GetLineObject(SelectedNumber).point.Skip(1).ToArray()
        If Selected = "Area" Then pts = Model.GetAreaObject(SelectedNumber).point.Skip(1).Concat({Model.GetAreaObject(SelectedNumber).point(1)}).ToArray()
        For k As Integer = 1 To pts.Length - 1
            Dim a As SAP2000Form.S_POINTOBJECTS = Model.GetPointObject(pts(k - 1)), b As SAP2000Form.S_POINTOBJECTS = Model.GetPointObject(pts(k))
            Proxy.AddOneDXSelectionLineFromVB6(ipw, a.gx, a.gy, a.gz, b.gx, b.gy, b.gz, Model.GetAc().Selection, Model.GetAc().Selection)
        Next
        Proxy.RefreshChildFormVB6(ipw, True)
    End Sub
    ''' <summary>
    ''' Display > Show Deformed Shape: the model window plots the model file's displacements (plot
    ''' type 1) at their scale, and the status bar offers the animation. Without displacements the
    ''' host has no deformed shape to show.
    ''' </summary>
    Public Sub ShowDeformedShape()
        If ModelWindow = 0 Then Return
        Dim ok As Boolean
        Model.GetVectors(ModelWindow, ok)
        If Not ok Then Return
        Dim w As SAP2000Form.WINDOWSTATEARRAY = Model.GetOneWs(ModelWindow)
        w.PlotType = 1
        w.DeformedShape.ScaleFactor = Model.ScaleFactor
        Model.SetOneWs(ModelWindow, w)
        Model.PlotDeformed = 1 : Model.PlotUnDeformed = 0
        DrawDeformed(Model.ScaleFactor)
        Proxy.SetStatusBarContolsFromVB6(0, False, True, False, w.speed, False, True)
    End Sub

    ''' <summary>Draws the model window's frames moved by the displacements times scale.</summary>
    Private Sub DrawDeformed(ByVal scale As Double)
        Dim ppu As Single
        Proxy.DXInitializeObjectModel(ModelWindow, True, 0, MarginFact, "Arial", False, False, False, 0, 0, ppu)
        Model.FrameDispTrans(ModelWindow, scale)
        Model.UpdateAniObjects(ModelWindow)
        Proxy.DXFinalizeObjectModel(ModelWindow)
    End Sub

    ''' <summary>
    ''' The status bar's animation button: stops the model window's animation when it runs, else
    ''' starts it for the plot shown.
    ''' </summary>
    Private Sub AnimationClicked()
        If ModelWindow = 0 Then Return
        Dim w As SAP2000Form.WINDOWSTATEARRAY = Model.GetOneWs(ModelWindow)
        If w.Animate <> 0 Then
            Proxy.StopAnimation(ModelWindow)
            Proxy.SetStatusBarContolsFromVB6(0, False, True, False, Model.GetOneWs(ModelWindow).speed, False, True)
        Else
            Model.SetAnimateVariable(ModelWindow, True)
            Proxy.StartAnimation(ModelWindow, w.PlotType, MarginFact)
        End If
    End Sub

    <STAThread>
    Public Sub Main(ByVal args() As String)
        Dim edition As String = If(args.Length > 0, args(0), "SAP2000")
        Dim modelFile As String = If(args.Length > 1, args(1), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "model.txt"))
        Application.EnableVisualStyles()
        StartHost(edition, modelFile)
        Proxy.Show()
        Proxy.ShowFromBannerForm()
        OpenModelWindow()
        Application.Run(xApplication.MDIMe)
    End Sub

End Module
