' Stands in for the analysis program that hosts DorveVo through COM: its start creates the form
' proxy (DorveVo.Interop.MainForm), hands it the callback objects, names the edition, opens one
' model window, draws the model in it and prints every event the form raises.
' Command line: Host005.exe [SAP2000|ZenleLixBridge] [model file]
Imports DorveVo

Public Module Host

    Public Proxy As DorveVo.Interop.MainForm
    Public Model As HostModel
    ''' <summary>The model window the host opened, and the colour and margin it draws frames with.</summary>
    Public ModelWindow As Integer
    Public Const FrameColor As Integer = &HFFFF
    Public Const MarginFact As Double = 0.1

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
        AddHandler Proxy.ChildFormMouseWheel, Sub(ipw, s, x, y, d) Print("ChildFormMouseWheel " & ipw & " " & d)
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
        Return n
    End Function

    Private Sub MenuClicked(ByVal name As String)
        If name = "miShowDeformedShape" Then ShowDeformedShape()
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
        Dim ppu As Single
        Proxy.DXInitializeObjectModel(ModelWindow, True, 0, MarginFact, "Arial", False, False, False, 0, 0, ppu)
        Model.FrameDispTrans(ModelWindow, Model.ScaleFactor)
        Model.UpdateAniObjects(ModelWindow)
        Proxy.DXFinalizeObjectModel(ModelWindow)
        Proxy.SetStatusBarContolsFromVB6(0, False, True, False, w.speed, False, True)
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
