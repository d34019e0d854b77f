' Exposes the program's MDI main window and its child model windows to COM callers as an interop
' form proxy, with an auto-dual class interface and events sourced from the sink interface in the
' ComSourceInterfaces attribute. Members forward to shared objects (xApplication.MDIMe, xMdi, and
' the ChildForm that xMdi.GetChildForm finds from the window number ipw), so callers pass ipw
' rather than form references. Drawing members branch on the child's CurrentGraphics: 0 draws
' through SetCurrentDA and DrawLine, other values go through the child's dx temp lines, and the DX
' members set it to 1. DXInitializeObjectModel assigns DrawObjectModel, wsVB6 and PerFontDim,
' which the later DX drawing and finalize calls read. Most members catch every exception and show
' it with PgmMsgBox only when ProgramForRelease is False, so release builds fail silently.
Imports System.Runtime.InteropServices

Namespace Interop
<ComSourceInterfaces(GetType(ISAP2000MDIEventSink2))>
<ClassInterface(ClassInterfaceType.AutoDual)>
<ComVisible(True)>
Partial Public Class MainForm
    Inherits Microsoft.InteropFormTools.InteropFormProxyBase
#Region "Do Not Control"
    ''' <summary>
    ''' Each event's type is a delegate declared on DorveVo.MainForm. Because the class is
    ''' COM-visible with a source interface, COM clients subscribe to these events through that
    ''' interface rather than through .NET handlers.
    ''' </summary>
    Public Event MainMenuClicked As Global.DorveVo.MainForm.MainMenu_Click
    Public Event StatusBarAction As Global.DorveVo.MainForm.StatusBar_Action
    '+++++++++++++
    Public Event MdiFormDisposed As Global.DorveVo.MainForm.MdiForm_Disposed
    Public Event MdiFormClosing As Global.DorveVo.MainForm.MdiForm_Closing
    Public Event ChildFormMouseDown As Global.DorveVo.MainForm.ChildForm_MouseDown 'if not doing child form events then leave these out.
    Public Event ChildFormMouseMove As Global.DorveVo.MainForm.ChildForm_MouseMove
    Public Event ChildFormMouseUp As Global.DorveVo.MainForm.ChildForm_MouseUp
    Public Event ChildFormMouseDblClick As Global.DorveVo.MainForm.ChildForm_MouseDblClick
    Public Event ChildFormClicked As Global.DorveVo.MainForm.ChildForm_Clicked
    Public Event ChildFormClosed As Global.DorveVo.MainForm.ChildForm_Closed
    Public Event ChildFormMouseWheel As Global.DorveVo.MainForm.ChildForm_MouseWheel
    Public Event ChildFormKeyDown As Global.DorveVo.MainForm.ChildForm_KeyDown
    Public Event ChildFormKeyUp As Global.DorveVo.MainForm.ChildForm_KeyUp
    Public Event ChildFormKeyPress As Global.DorveVo.MainForm.ChildForm_KeyPress
    '+++++++++++++
    Public Event CboUnitsSelectedIndexChanged As Global.DorveVo.MainForm.CboUnits_SelectedIndexChanged 'these will be called by the proper combo sink handler in the partial class.
    Public Event CboCsysSelectedIndexChanged As Global.DorveVo.MainForm.CboCsys_SelectedIndexChanged
    '++++++++++++++++++

    Public Event CmdAnimationClicked As Global.DorveVo.MainForm.cmdAnimation_Clicked : Public Event CmdVectorUpClicked As Global.DorveVo.MainForm.cmdVectorUp_Clicked
    Public Event CmdVectorDownClicked As Global.DorveVo.MainForm.cmdVectorDown_Clicked : Public Event CmdRunCancelClicked As Global.DorveVo.MainForm.cmdRunCancel_Clicked

    '++++++++++++++++++
#End Region

    ''' <summary>
    ''' Returns the MDI form's window handle for COM callers that need a native handle. It has no
    ''' Try block, so an exception here reaches the caller.
    ''' </summary>
    Public Overridable ReadOnly Property hWnd() As IntPtr
        Get
            Return xApplication.MDIMe.Handle
        End Get
    End Property
    ''' <summary>
    ''' Pins the MDI form to the left edge of the screen when it is shown after the banner form.
    ''' Only the horizontal position changes.
    ''' </summary>
    Public Overridable Sub ShowFromBannerForm()
        Try
            xApplication.MDIMe.Left = 0
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Thin COM-facing wrapper; enabling is done entirely by the MDI form's own GUIEnable.
    ''' </summary>
    Public Overridable Sub GUIEnable()
        Try
            xApplication.MDIMe.GUIEnable()
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Counterpart of GUIEnable, forwarding to the MDI form's GUIDisable.
    ''' </summary>
    Public Overridable Sub GUIDisable()
        Try
            xApplication.MDIMe.GUIDisable()
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Reads and writes the shared GlobalToolisDrawing flag, so every holder of this proxy sees the
    ''' same value. No check is made on set.
    ''' </summary>
    Public Overridable Property ToolIsDrawing() As Boolean
        Get
            Return GlobalToolisDrawing
        End Get
        Set(ByVal value As Boolean)
            GlobalToolisDrawing = value
        End Set
    End Property
    ''' <summary>
    ''' Exposes the shared GlobalDAXY structure; the getter hands back the stored value and the
    ''' setter replaces it as a whole.
    ''' </summary>
    Public Overridable Property DAXY() As SAP2000Form.DAXYARRAY
        Get
            Return GlobalDAXY
        End Get
        Set(ByVal value As SAP2000Form.DAXYARRAY)
            GlobalDAXY = value
        End Set
    End Property

    ''' <summary>
    ''' Lets the COM caller reach SetCurrentDA with the same five arguments. DebuggerStepThrough
    ''' makes the debugger step over this wrapper, and ipw is ByRef, so any change SetCurrentDA
    ''' makes to it flows back to the caller.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Public Overridable Sub SetCurrentDAFromVB6(ByRef ipw As Integer, ByVal background As Integer, Optional ByVal isnew As Boolean = False, Optional ByVal DonotChangeModelArea As Boolean = False, Optional ByVal UseOriginalBackGround As Boolean = False)
        Try
            Call SetCurrentDA(ipw, background, isnew, DonotChangeModelArea, UseOriginalBackGround)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Delegates to cGdiPlus for the given window; ipw is passed ByRef through to that call.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Public Overridable Sub UpdateModelDrawAreaImages(ByRef ipw As Integer)
        Try
            Call cGdiPlus.UpdateModelDrawAreaImages(ipw)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Draws the rubber-band outline of a polygon being picked in window ipw. svdkx/svdky/svdkz
    ''' hold points 1 to ObjectClickCount already clicked, and daxy holds the segment currently
    ''' following the mouse, with screen values in xpa/ypa/xpb/ypb and model values in
    ''' xa/ya/za/xb/yb/zb. OP selects the mouse phase; after the Select the view is refreshed.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Public Overridable Sub DashAreaFromVB6(ByVal ipw As Integer, ByRef OP As String, ByVal Color As Integer, ByRef daxy As SAP2000Form.DAXYARRAY, ByRef ObjectClickCount As Integer, ByRef svdkx() As Double, ByRef svdky() As Double, ByRef svdkz() As Double)
        Try
            Dim ii As Integer
            Dim xa As Double
            Dim ya As Double
            Dim xb As Double
            Dim yb As Double
            Dim za As Double
            Dim zb As Double
            Dim ipx As Double
            Dim ipy As Double
            Dim mycolor As System.Drawing.Color
            Dim mycolor1 As System.Drawing.Color
            Dim ipwd As Integer
            Dim ipxb As Double
            Dim ipyb As Double
            Dim ww As ChildForm
            ' Builds the colour from the packed integer, then forces alpha to 255. Example: Color
            ' = &HFF0000 (16711680) has alpha 0; after the second FromArgb it is &HFFFF0000, and
            ' ToArgb gives -65536, which is passed to every draw call as ipwd.
            mycolor = System.Drawing.Color.FromArgb(Color)
            mycolor1 = System.Drawing.Color.FromArgb(255, mycolor)
            ipwd = mycolor1.ToArgb
            ww = xMdi.GetChildForm(ipw)
            ' Without a child window there is nothing to draw on, so the call ends quietly with no
            ' refresh.
            If ww Is Nothing Then Exit Sub
            ' Only the CurrentGraphics = 1 case is checked here, because every non-zero branch
            ' below calls through dx.
            If ww.CurrentGraphics = 1 AndAlso ww.dx Is Nothing Then Exit Sub
            Select Case OP
                Case "Down"
                    ' On Down the segment values come from the screen fields, while the model
                    ' values are read but only the Move branch uses model values in its draw
                    ' calls.
                    ipx = daxy.xpa
                    ipy = daxy.ypa
                    ipxb = daxy.xpb
                    ipyb = daxy.ypb
                    xa = daxy.xa
                    ya = daxy.ypa
                    za = daxy.za
                    xb = daxy.xb
                    yb = daxy.ypb
                    zb = daxy.zb
                    If ww.CurrentGraphics = 0 Then
                        Dim mw As Integer
                        ' Makes window ipw the current draw area with background 0 before any
                        ' DrawLine, since DrawLine takes no surface of its own.
                        Call SetCurrentDA(ipw, 0, False, False, False)
                        ' Draws the chain of clicked points in order. Example: with
                        ' ObjectClickCount = 3 this draws 1 to 2 and 2 to 3; with 0 or 1 the loop
                        ' runs zero times.
                        For mw = 1 To ObjectClickCount - 1
                            Call DrawLine(ipw, svdkx(mw), svdky(mw), svdkx(mw + 1), svdky(mw + 1), ipwd, 0.0, True, 128, False, 0, False)
                        Next
                        ' The live segment from daxy, drawn after the saved chain. Down passes
                        ' False as the ninth DrawLine argument where Move passes True.
                        Call DrawLine(ipw, ipx, ipy, ipxb, ipyb, ipwd, 0.0, False, 128, False, 0, False)
                    Else
                        ' Down in the non-zero graphics mode only empties the temp line list, so
                        ' any rubber band left from an earlier pick disappears.
                        ww.dx.DXInitializeTempLinesAndTexts()
                    End If
                ' Move redraws the whole figure on every mouse move: saved chain, live segment
                ' and, once two or more points exist, a closing segment back to point 1.
                Case "Move"
                    ipx = daxy.xpa
                    ipy = daxy.ypa
                    ipxb = daxy.xpb
                    ipyb = daxy.ypb
                    xa = daxy.xa
                    ya = daxy.ya
                    za = daxy.za
                    xb = daxy.xb
                    yb = daxy.yb
                    zb = daxy.zb
                    If ww.CurrentGraphics = 0 Then
                        Dim mw As Integer
                        Call SetCurrentDA(ipw, 0, False, False, False)
                        For mw = 1 To ObjectClickCount - 1
                            Call DrawLine(ipw, svdkx(mw), svdky(mw), svdkx(mw + 1), svdky(mw + 1), ipwd, 0.0, True, 128, True, 0, False)
                        Next
                        Call DrawLine(ipw, ipx, ipy, ipxb, ipyb, ipwd, 0.0, False, 128, True, 0, False)
                        ' The closing line runs from the live end point (ipxb, ipyb) to point 1.
                        ' Example: with three saved points the figure is 1-2, 2-3, live segment,
                        ' end to 1.
                        If ObjectClickCount > 1 Then
                            Call DrawLine(ipw, ipxb, ipyb, svdkx(1), svdky(1), ipwd, 0.0, False, 128, True, 0, False)
                        End If
                    Else
                        ' The temp list is cleared before being rebuilt, so each Move replaces the
                        ' previous frame's lines instead of adding to them.
                        ww.dx.DXInitializeTempLinesAndTexts()

                        ' In the AlongX view the saved chain is sent with z = 0 and isScreen
                        ' False; in every other view the saved z values are passed and isScreen is
                        ' left to its default.
                        For ii = 1 To ObjectClickCount - 1
                            If ww.wsVB6.Display.Orthoview = eOrthoView.AlongX Then
                                ww.dx.DXAddOneTempLine(svdkx(ii), svdky(ii), 0, svdkx(ii + 1), svdky(ii + 1), 0, ipwd, False)
                            Else
                                ww.dx.DXAddOneTempLine(svdkx(ii), svdky(ii), svdkz(ii), svdkx(ii + 1), svdky(ii + 1), svdkz(ii + 1), ipwd)
                            End If
                        Next
                        ' The live segment has three forms: AlongX uses model x, y with z = 0;
                        ' AlongY uses model x, y, z; any other view uses the screen coordinates
                        ' with isScreen True.
                        If ww.wsVB6.Display.Orthoview = eOrthoView.AlongX Then
                            ww.dx.DXAddOneTempLine(xa, ya, 0, xb, yb, 0, ipwd, False)
                        ElseIf ww.wsVB6.Display.Orthoview = eOrthoView.AlongY Then
                            ww.dx.DXAddOneTempLine(xa, ya, za, xb, yb, zb, ipwd)
                        Else
                            ww.dx.DXAddOneTempLine(ipx, ipy, 0, ipxb, ipyb, 0, ipwd, True)  'a line is being drawn from 0,0 to first position when rectangle command is used.
                        End If
                        ' The closing segment follows the same view split. In the last case point
                        ' 1 is model data while the live end is in screen units, so point 1 is
                        ' converted first.
                        If ObjectClickCount > 1 Then
                            If ww.wsVB6.Display.Orthoview = eOrthoView.AlongX Then
                                ww.dx.DXAddOneTempLine(xb, yb, 0, svdkx(1), svdky(1), 0, ipwd, False)
                            ElseIf ww.wsVB6.Display.Orthoview = eOrthoView.AlongY Then
                                ww.dx.DXAddOneTempLine(xb, yb, zb, svdkx(1), svdky(1), svdkz(1), ipwd)
                            Else
                                Dim ix1 As Double
                                Dim iy1 As Double
                                Dim iz1 As Double
                                ' If the conversion to screen coordinates returns False, the
                                ' closing segment is left out for this frame and the other lines
                                ' still show.
                                If ww.dx.TransformRealToScreen(svdkx(1), svdky(1), svdkz(1), ix1, iy1, iz1) Then
                                    ww.dx.DXAddOneTempLine(ipxb, ipyb, 0, ix1, iy1, 0, ipwd, True)
                                End If
                            End If
                        End If

                    End If
                ' End only clears temp lines in the non-zero mode. In mode 0 nothing is erased
                ' here, and the refresh below repaints the area.
                Case "End"
                    If ww.CurrentGraphics <> 0 Then
                        ww.dx.DXInitializeTempLinesAndTexts()
                    End If

            End Select
            ' The current snap marker is redrawn only in mode 0, where DrawLine work may have
            ' painted over it.
            If ww.CurrentGraphics = 0 Then Call xMdi.QuicklyDrawCurrentSnap(ipw)
            ' Runs for every OP value, including one that matches no case, so an unknown OP still
            ' repaints the window.
            Call RefreshModelWindowDrawArea(ipw)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Multi-segment version of DashAreaFromVB6: segments 1 to NumSegsShowing join point
    ''' ConnectivityI(ii) to point ConnectivityJ(ii) in x/y/z, with the same colour handling and
    ''' Down/Move/End phases.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Public Overridable Sub DashMultiSegmentFromVB6(ByVal ipw As Integer, ByRef OP As String, ByVal Color As Integer, ByRef NumSegsShowing As Integer, ByRef x() As Double, ByRef y() As Double, ByRef z() As Double, ByRef ConnectivityI() As Integer, ByRef ConnectivityJ() As Integer)
        Try
            Dim ii As Integer
            Dim mycolor As System.Drawing.Color
            Dim mycolor1 As System.Drawing.Color
            Dim ipwd As Integer
            Dim ww As ChildForm
            mycolor = System.Drawing.Color.FromArgb(Color)
            mycolor1 = System.Drawing.Color.FromArgb(255, mycolor)
            ipwd = mycolor1.ToArgb
            ww = xMdi.GetChildForm(ipw)
            If ww Is Nothing Then Exit Sub
            If ww.CurrentGraphics = 1 AndAlso ww.dx Is Nothing Then Exit Sub

            Select Case OP
                Case "Down"
                    If ww.CurrentGraphics = 0 Then
                        Call SetCurrentDA(ipw, 0, False, False, False)
                        ' Each segment looks up its two end points by index. Example:
                        ' ConnectivityI(2) = 4 and ConnectivityJ(2) = 7 draw from (x(4), y(4)) to
                        ' (x(7), y(7)). NumSegsShowing = 0 draws nothing.
                        For ii = 1 To NumSegsShowing
                            Call DrawLine(ipw, x(ConnectivityI(ii)), y(ConnectivityI(ii)), x(ConnectivityJ(ii)), y(ConnectivityJ(ii)), ipwd, 0.0, True, 128, False, 0, False)
                        Next
                    Else
                        ww.dx.DXInitializeTempLinesAndTexts()
                    End If
                Case "Move"
                    If ww.CurrentGraphics = 0 Then
                        Call SetCurrentDA(ipw, 0, False, False, False)
                        For ii = 1 To NumSegsShowing
                            Call DrawLine(ipw, x(ConnectivityI(ii)), y(ConnectivityI(ii)), x(ConnectivityJ(ii)), y(ConnectivityJ(ii)), ipwd, 0.0, True, 128, True, 0, False)
                        Next
                    Else
                        ' The list is cleared first so each Move shows only the current set of
                        ' segments. The model x, y, z values are passed with isScreen True.
                        ww.dx.DXInitializeTempLinesAndTexts()
                        For ii = 1 To NumSegsShowing
                            ww.dx.DXAddOneTempLine(x(ConnectivityI(ii)), y(ConnectivityI(ii)), z(ConnectivityI(ii)), x(ConnectivityJ(ii)), y(ConnectivityJ(ii)), z(ConnectivityJ(ii)), ipwd, True)
                        Next
                    End If
                Case "End"
                    If ww.CurrentGraphics <> 0 Then
                        ww.dx.DXInitializeTempLinesAndTexts()
                    End If

            End Select
            ' Unlike DashAreaFromVB6, the snap marker is redrawn in both graphics modes.
            Call xMdi.QuicklyDrawCurrentSnap(ipw)
            Call RefreshModelWindowDrawArea(ipw)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
        Finally
        End Try

    End Sub

#Region "Create or destroy interop form events"


#End Region
#Region "Call VB6 code"

#End Region
#Region "MDI Form Triggered Events"

    ''' <summary>
    ''' Returns the toolbar state as strings for the INI file. After a caught exception the function
    ''' ends without a Return and yields Nothing.
    ''' </summary>
    Public Overridable Function PrepareToolbarTextForIniFile() As String()
        Try
            Return xMdi.PrepareToolbarTextForIniFile()
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Applies toolbar strings read from an INI file. instring is ByRef, so changes xMdi makes
    ''' reach the caller; on exception the result is False.
    ''' </summary>
    Public Overridable Function ProcessToolbarTextForIniFile(ByRef instring() As String) As Boolean
        Try
            Return xMdi.ProcessToolbarTextForIniFile(instring)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Switches the toolbar button named by ButtonKey on or off through xMdi, returning its Boolean
    ''' result, or False after an exception.
    ''' </summary>
    Public Overridable Function ToolBarButtonSwitch(ByVal ButtonKey As String, ByVal value As Boolean) As Boolean
        Try
            Return xMdi.ToolBarButtonSwitch(ButtonKey, value)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
        Finally
        End Try
    End Function

#End Region
#Region "ChildForm Triggered Events"


    ''' <summary>
    ''' Passes parallel arrays of TotalLines lines to the child form. Returns True even when no
    ''' child exists; an exception is swallowed without a message and gives False.
    ''' </summary>
    Public Overridable Function ShowLineOnChildForm(ByVal ipw As Integer, ByVal TotalLines As Integer, ByRef x1 As Double(), ByRef y1 As Double(), ByRef x2 As Double(), ByRef y2 As Double(), ByRef width As Double(), ByRef color As Integer()) As Boolean
        Try
            Dim childform As ChildForm
            childform = xMdi.GetChildForm(ipw)
            If Not childform Is Nothing Then
                childform.AddLines(ipw, TotalLines, x1, y1, x2, y2, width, color)
            End If
            Return True
        Catch ex As Exception
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Starts a model drawing pass for window ipw by building a fresh DirectXDraw, initialising it
    ''' and storing it on the child.
    ''' </summary>
    Public Overridable Sub DXInitializeObjectModel(ByVal ipw As Integer, ByVal KeepExistingLimits As Boolean, ByVal Bubblesize As Double, ByVal MarginFact As Double, ByVal FontName As String, ByVal UseTransparency As Boolean, ByVal UseAntiAliasing As Boolean, ByVal UseNPatchTesselation As Boolean, ByVal FocusPointX As Double, ByVal FocusPointy As Double, ByRef PixelxPerUnit As Single)
        Try
            Dim ww As ChildForm
            ww = xMdi.GetChildForm(ipw)
            If Not ww Is Nothing Then
                ' The mode is set to 1 before anything else, so later calls on this child go
                ' through their non-zero graphics branches even if initialisation then fails.
                ww.CurrentGraphics = 1
                Dim xww As New DirectXDraw
                Call xww.InitializeObjectModel(ipw, KeepExistingLimits, Bubblesize, MarginFact, FontName, UseTransparency, UseAntiAliasing, UseNPatchTesselation, FocusPointX, FocusPointy)
                ww.DrawObjectModel = xww
                ' wsVB6 takes window ipw's entry from cSapDataStructures.ws, which the orthoview
                ' checks and SetProjectedCoor calls in this class read.
                ww.wsVB6 = cSapDataStructures.ws(ipw)
                ' When dx is Nothing, PerFontDim keeps its old value and PixelxPerUnit is returned
                ' to the caller unchanged.
                If Not ww.dx Is Nothing Then
                    ww.PerFontDim = ww.dx.SuitableDimForSymbols
                    PixelxPerUnit = CSng(ww.dx.PixelxPerUnit)
                End If
            End If
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
        Finally
        End Try
    End Sub

    Public Overridable Sub DXGetMtrices(ByVal ipw As Integer, ByRef w As Integer, ByRef h As Integer, ByRef x As Integer, ByRef y As Integer, ByRef zmin As Double, ByRef zmax As Double, ByRef projection(,) As Double, ByRef view(,) As Double, ByRef world(,) As Double, ByRef globalmatrix(,) As Double)
        Try
            Dim ww As ChildForm
            ww = xMdi.GetChildForm(ipw)
            ' With no child window or no DirectX object, the four matrices come back as zero-filled 4x4 arrays
            ' (indexes 0 to 3) and the viewport outputs are left as passed in.
            If ww Is Nothing OrElse ww.dx Is Nothing Then
                ReDim projection(3, 3)
                ReDim view(3, 3)
                ReDim world(3, 3)
                ReDim globalmatrix(3, 3)
                Exit Sub
            End If
            ' The viewport values are written into the ByRef arguments first; the four matrices
            ' then replace the caller's arrays outright.
            Call ww.dx.Getmatrix4_ViewPort(w, h, x, y, zmin, zmax)
            projection = ww.dx.GetMatrix3_Projection()
            view = ww.dx.GetMatrix2_View()
            world = ww.dx.GetMatrix1_World()
            globalmatrix = ww.dx.GetMatrix0_Global()
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Ends the drawing pass begun by DXInitializeObjectModel. It has no Nothing checks; a missing
    ''' child or model raises and is handled by the Catch.
    ''' </summary>
    Public Overridable Sub DXFinalizeObjectModel(ByVal ipw As Integer)
        Try
            Dim ww As ChildForm
            Dim xww As DirectXDraw
            ww = xMdi.GetChildForm(ipw)
            ww.CurrentGraphics = 1
            xww = CType(ww.DrawObjectModel, DirectXDraw)
            Call xww.FinalizeObjectModel(ipw)
            ' Display limits are stored after finalising, so a later DXGetDisplayLimits reports
            ' this drawing's extent.
            ww.dx.DXStoreDisplayLimits()
            ww.dx.Refreshing = False
            ' DoEvents lets pending window messages run before control returns to the COM caller.
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Draws a text label anchored between two points given in the present coordinate system.
    ''' Alignment uses only the first character of Align and VertAlign.
    ''' </summary>
    Public Overridable Sub DXDrawOneText(ByVal ipw As Integer, ByVal info As String, ByVal gx1 As Single, ByVal gy1 As Single, ByVal gz1 As Single, ByVal gx2 As Single, ByVal gy2 As Single, ByVal gz2 As Single, ByVal Size As Single, ByVal Color As Integer, ByVal angle As Single, Optional ByVal Align As String = "C", Optional ByVal VertAlign As String = "C")
        Try
            Dim ww As ChildForm
            Dim xww As DirectXDraw
            Dim ipCount1 As Double
            Dim ipCount2 As Double
            Dim gx51 As Double
            Dim gy51 As Double
            Dim gz51 As Double
            Dim gx61 As Double
            Dim gy61 As Double
            Dim gz61 As Double
            ww = xMdi.GetChildForm(ipw)
            ww.CurrentGraphics = 1
            xww = CType(ww.DrawObjectModel, DirectXDraw)
            ' Both points are converted from the present coordinate system before projection, with
            ' the two zero arguments passed as given.
            Call xMath.CoordinatesGet2(gx1, gy1, gz1, xApplication.CallBackObject.PresentCoordSystem, 0, 0, gx51, gy51, gz51)
            Call xMath.CoordinatesGet2(gx2, gy2, gz2, xApplication.CallBackObject.PresentCoordSystem, 0, 0, gx61, gy61, gz61)
            ' SetProjectedCoor receives the same variables as input and output, so gx51..gz51 are
            ' overwritten in place with the projected coordinates.
            Call SetProjectedCoor(ipw, gx51, gy51, gz51, gx51, gy51, gz51, ipCount1, ww.wsVB6)
            Call SetProjectedCoor(ipw, gx61, gy61, gz61, gx61, gy61, gz61, ipCount2, ww.wsVB6)
            ' Text height comes from PerFontDim, set in DXInitializeObjectModel, and the angle
            ' argument passed is 0.
            ww.DrawObjectModel.DrawText(Trim(info), CSng(gx51), CSng(gy51), CSng(gz51), CSng(gx61), CSng(gy61), CSng(gz61), CSng(ww.PerFontDim), Color, 0, CChar(Align), CChar(VertAlign))
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Sets CurrentGraphics to 1 before reading. A missing child or dx raises inside the Try, which
    ''' leads to the False result.
    ''' </summary>
    Public Overridable Function DXGetDisplayLimits(ByVal ipw As Integer, ByRef MarginFact As Double, ByRef ll As Double, ByRef rr As Double, ByRef tt As Double, ByRef bb As Double, ByRef PlanAngle As Double, ByRef ElevAngle As Double) As Boolean
        Try
            Dim ww As ChildForm
            ww = xMdi.GetChildForm(ipw)
            ww.CurrentGraphics = 1
            ' Results come back through the ByRef arguments. The function value is True when the
            ' call succeeds and False after a swallowed exception.
            ww.dx.DXGetDisplayLimits(MarginFact, ll, rr, tt, bb, PlanAngle, ElevAngle)
            Return True
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Sets CurrentGraphics to 1 whenever the child exists, even when dx is Nothing and no frame is
    ''' set.
    ''' </summary>
    Public Overridable Sub DXSetOneFrame(ByVal ipw As Integer, ByVal FrameNumber As Integer)
        Try
            Dim ww As ChildForm
            ww = xMdi.GetChildForm(ipw)
            If Not ww Is Nothing Then
                ww.CurrentGraphics = 1
                If Not ww.dx Is Nothing Then
                    Call ww.dx.SetOneFrame()
                End If
            End If
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' The graphics model key is ObjectName followed by the number's text; for example "Frame" and
    ''' 12 give "Frame12". Any exception returns False.
    ''' </summary>
    Public Overridable Function DXSetOneGraphicsModel(ByVal ipw As Integer, ByVal ObjectName As String, ByVal ObjectNumber As Integer) As Boolean
        Try
            Dim ww As ChildForm
            Dim xww As DirectXDraw
            Dim isok As Boolean
            ww = xMdi.GetChildForm(ipw)
            isok = False
            ww.CurrentGraphics = 1
            xww = CType(ww.DrawObjectModel, DirectXDraw)
            isok = xww.SetOneGraphicsModel(ipw, ObjectName & ObjectNumber, True)
            Return isok
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
            Return False
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Adds one temp line to window ipw, skipping quietly if the child or dx is missing. isScreen
    ''' is passed through unchanged.
    ''' </summary>
    Public Overridable Sub DXADDOneTempLine(ByVal ipw As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal clr As Integer, Optional ByVal isScreen As Boolean = False)
        Try
            Dim ww As ChildForm
            ww = xMdi.GetChildForm(ipw)
            If Not ww Is Nothing Then
                ww.CurrentGraphics = 1
                If Not ww.dx Is Nothing Then
                    Call ww.dx.DXAddOneTempLine(x1, y1, z1, x2, y2, z2, clr, isScreen)
                End If
            End If
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Empties window ipw's temp lines and texts; used before building a new set of rubber-band
    ''' lines.
    ''' </summary>
    Public Overridable Sub DXInitializeTempLine(ByVal ipw As Integer)
        Try
            Dim ww As ChildForm
            ww = xMdi.GetChildForm(ipw)
            If Not ww Is Nothing Then
                ww.CurrentGraphics = 1
                If Not ww.dx Is Nothing Then
                    Call ww.dx.DXInitializeTempLinesAndTexts()
                End If
            End If
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Disposes every child window's dx across the dock panel. Contents that are not ChildForm are
    ''' skipped by TryCast, and dx is set to Nothing so the Nothing guards elsewhere skip those
    ''' windows. There is no Try, so an exception reaches the caller.
    ''' </summary>
    Public Overridable Sub DXDisposeForAllWindows()
        Dim irwe As Integer, cException As ChildForm
        For irwe = 0 To xApplication.MDIMe.dockPanel.Contents.Count - 1
            cException = TryCast(xApplication.MDIMe.dockPanel.Contents(irwe), ChildForm)
            If Not cException Is Nothing AndAlso Not cException.dx Is Nothing Then
                Call cException.dx.Dispose()
                cException.dx = Nothing
            End If
        Next
    End Sub
    ''' <summary>
    ''' Draws one model line through the child's DirectXDraw. The coordinates are ByVal, so
    ''' projecting or zeroing them here leaves the caller's values unchanged.
    ''' </summary>
    Public Overridable Sub DXDrawOneLine(ByVal ipw As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal color As Integer, ByVal Thick As Integer, Optional ByVal Width As Single = 1.0F, Optional ByVal Transparency As Double = 0.0, Optional ByVal IsProjectedCoord As Boolean = False)
        Try
            Dim ww As ChildForm
            Dim xx As DirectXDraw
            Dim ipCount1 As Double
            Dim ipCount2 As Double
            ww = xMdi.GetChildForm(ipw)
            ww.CurrentGraphics = 1
            xx = CType(ww.DrawObjectModel, DirectXDraw)
            ' Projection applies only when an orthoview is active; in ViewNone the coordinates go
            ' to DrawLine as given.
            If ww.wsVB6.Display.Orthoview <> eOrthoView.ViewNone Then
                ' IsProjectedCoord True means the caller already projected the points, so they are
                ' not projected a second time.
                If IsProjectedCoord = False Then
                    Call SetProjectedCoor(ipw, x1, y1, z1, x1, y1, z1, ipCount1, ww.wsVB6)
                    Call SetProjectedCoor(ipw, x2, y2, z2, x2, y2, z2, ipCount2, ww.wsVB6)
                End If
                ' In the AlongX view both z values are set to 0 after projection, which flattens
                ' the line onto one plane.
                If ww.wsVB6.Display.Orthoview = eOrthoView.AlongX Then
                    z1 = 0#
                    z2 = 0#
                End If
                xx.DrawLine(ipw, x1, y1, z1, x2, y2, z2, color, Thick, Width, Transparency)
            Else
                xx.DrawLine(ipw, x1, y1, z1, x2, y2, z2, color, Thick, Width, Transparency)
            End If
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then Call xGlobal.PgmMsgBox(ex)
        Finally
        End Try
    End Sub

#End Region
End Class
End Namespace
