' Gives VB6 callers Overridable entry points for drawing on model windows, and each one forwards
' to shared helpers: cGdiPlus, cDraftingHandles, cDrawForZoomAndPan, cSnap, cSapDataStructures and
' xMdi. These cover rubber-band boxes and dashed lines, zoom and pan redraws, drafting handles,
' and the single property-grid form. Most window methods first resolve the window index to a
' ChildForm through xMdi.GetChildForm and return early when there is none. Drawing takes one of
' two paths: the dx object's temp lines are cleared and rebuilt on each call, or cGdiPlus draws
' and then the current snap is redrawn and the draw area refreshed. Every method catches all
' exceptions and shows them through xGlobal.PgmMsgBox only while xApplication.ProgramForRelease is
' False, so release builds fail silently and functions fall back to False or their default value.
Option Strict Off
Option Explicit On

Namespace Interop
Partial Public Class MainForm
    Inherits Microsoft.InteropFormTools.InteropFormProxyBase

    '**********************************************************************************************************
    '   NEW METHODS FOR INTEROP FOR USE BY VB6
    '**********************************************************************************************************

    Public Overridable Sub BoxPlaceFromVB6(ByVal ipw As Integer, ByVal currentgraphicsmode As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
        ' Outlines the rectangle with corners (x1,y1) and (x2,y2) in window ipw. Graphics mode 3
        ' builds it from four dx temp lines, and any other mode hands the rectangle to
        ' cGdiPlus.BoxPlace.
        Try
            Dim ThisChildForm As ChildForm
            ThisChildForm = xMdi.GetChildForm(ipw)
            ' An ipw with no child form leaves nothing to draw on, so the call does nothing.
            If ThisChildForm Is Nothing Then
                Exit Sub
            End If
            If currentgraphicsmode = 3 Then
                If ThisChildForm.dx Is Nothing = False Then
                    ' Temp lines are cleared first so each call replaces the previous outline
                    ' instead of adding another one on every mouse event.
                    ThisChildForm.dx.DXInitializeTempLinesAndTexts()
                    ' The four edges run as a closed loop at z 0.1 in magenta; for x1=0, y1=0,
                    ' x2=10, y2=5 they are (0,0)-(10,0), (10,0)-(10,5), (10,5)-(0,5) and
                    ' (0,5)-(0,0). The True sits in the slot DashLineFromVB6 fills with its Dashed
                    ' flag.
                    ThisChildForm.dx.DXAddOneTempLine(x1, y1, 0.1, x2, y1, 0.1, RGB(255, 0, 255), True, False)
                    ThisChildForm.dx.DXAddOneTempLine(x2, y1, 0.1, x2, y2, 0.1, RGB(255, 0, 255), True, False)
                    ThisChildForm.dx.DXAddOneTempLine(x2, y2, 0.1, x1, y2, 0.1, RGB(255, 0, 255), True, False)
                    ThisChildForm.dx.DXAddOneTempLine(x1, y2, 0.1, x1, y1, 0.1, RGB(255, 0, 255), True, False)
                    ' The snap is redrawn before the draw area is refreshed, so the refresh shows
                    ' the box on top of the current snap.
                    xMdi.QuicklyDrawCurrentSnap(ipw)
                    cGdiPlus.RefreshModelWindowDrawArea(ipw)
                End If
            Else
                ' In the non-3 path, placing the box and refreshing the screen happen in one call
                ' sequence.
                cGdiPlus.BoxPlace(ipw, x1, y1, x2, y2)
                xMdi.QuicklyDrawCurrentSnap(ipw)
                cGdiPlus.RefreshModelWindowDrawArea(ipw)
            End If
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
        End Try
    End Sub


    <System.Diagnostics.DebuggerStepThrough()> Public Overridable Sub BoxMoveFromVB6(ByVal ipw As Integer, ByVal currentgraphicsmode As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
        ' Mouse-move version of BoxPlaceFromVB6 with the same edge order and colour. In mode 3 it
        ' only rebuilds the temp lines and makes no snap redraw or refresh call here.
        Try
            Dim ThisChildForm As ChildForm
            ThisChildForm = xMdi.GetChildForm(ipw)
            If ThisChildForm Is Nothing Then
                Exit Sub
            End If
            If currentgraphicsmode = 3 Then
                If ThisChildForm.dx Is Nothing = False Then
                    ' Clearing before adding keeps exactly one outline: the one for the latest
                    ' corner position.
                    ThisChildForm.dx.DXInitializeTempLinesAndTexts()
                    ThisChildForm.dx.DXAddOneTempLine(x1, y1, 0.1, x2, y1, 0.1, RGB(255, 0, 255), True, False)
                    ThisChildForm.dx.DXAddOneTempLine(x2, y1, 0.1, x2, y2, 0.1, RGB(255, 0, 255), True, False)
                    ThisChildForm.dx.DXAddOneTempLine(x2, y2, 0.1, x1, y2, 0.1, RGB(255, 0, 255), True, False)
                    ThisChildForm.dx.DXAddOneTempLine(x1, y2, 0.1, x1, y1, 0.1, RGB(255, 0, 255), True, False)
                End If
            Else
                cGdiPlus.BoxPlace(ipw, x1, y1, x2, y2)
                xMdi.QuicklyDrawCurrentSnap(ipw)
                cGdiPlus.RefreshModelWindowDrawArea(ipw)
            End If
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
        End Try
    End Sub


    <System.Diagnostics.DebuggerStepThrough()> Public Overridable Sub BoxUpFromVB6(ByVal ipw As Integer, ByVal currentgraphicsmode As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
        'this handles the case of a mouse up while box drawing on the screen
        Try
            Dim ThisChildForm As ChildForm
            ThisChildForm = xMdi.GetChildForm(ipw)
            If ThisChildForm Is Nothing Then
                Exit Sub
            End If
            ' DrawingBox is reset before the mode check so the child form leaves box-drawing state
            ' in both graphics paths.
            ThisChildForm.DrawingBox = False
            If currentgraphicsmode = 3 Then
                If ThisChildForm.dx Is Nothing = False Then
                    ' In mode 3, ending the box just clears the temp lines, so the outline is not
                    ' rebuilt.
                    ThisChildForm.dx.DXInitializeTempLinesAndTexts()
                End If
            Else
                ' The non-3 path goes through this class's SetCurrentDA wrapper with background 0
                ' and all flags False, then redraws the snap and refreshes, instead of drawing
                ' another box.
                Call SetCurrentDA(ipw, 0, False, False, False)
                xMdi.QuicklyDrawCurrentSnap(ipw)
                cGdiPlus.RefreshModelWindowDrawArea(ipw)
            End If
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
        End Try
    End Sub


    <System.Diagnostics.DebuggerStepThrough()> Public Overridable Sub SetToolIsDrawingFromVB6(ByVal ipw As Integer, ByVal ToolIsDrawing As Boolean)
        Try
            Dim ThisChildForm As ChildForm
            ' ThisChildForm may be Nothing here; the loop below still runs, and only the steps
            ' that use the form check it.
            ThisChildForm = xMdi.GetChildForm(ipw)
            ' The flag is copied to every ChildForm docked in MDIMe.dockPanel, not just window
            ' ipw, so all model windows agree on whether a tool is drawing.
            For Each dockContent As ZENLELIXForm.IDockContent In xApplication.MDIMe.dockPanel.Contents
                Dim dockContentAsControl As Control = CType(dockContent, Control)
                ' Dock contents that are not ChildForms, such as tool panes, are skipped.
                If TypeOf dockContentAsControl Is ChildForm Then
                    Dim DockChildForm As ChildForm = dockContentAsControl
                    If DockChildForm Is Nothing = False Then
                        DockChildForm.ToolIsDrawing = ToolIsDrawing
                    End If
                End If
            Next
            ' Only switching drawing off does extra work: window ipw's draw area is reset with its
            ' picture box back colour, the draw-area images are updated, and the form repaints.
            If ToolIsDrawing = False Then
                If ThisChildForm Is Nothing = False Then
                    cGdiPlus.SetCurrentDA(ipw, ThisChildForm.pic.BackColor.ToArgb, False, False, False)
                End If
                ' UpdateModelDrawAreaImages runs even when no child form was found for ipw; only
                ' the SetCurrentDA and repaint steps need the form.
                cGdiPlus.UpdateModelDrawAreaImages(ipw)
                If ThisChildForm Is Nothing = False Then
                    ThisChildForm.ModelDrawAreaPaintByForce(False)
                End If
            End If
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Public Overridable Function SetLinesForZoomAndPan(ByRef NumberLines As Integer, ByRef X1() As Double, ByRef Y1() As Double, ByRef X2() As Double, ByRef Y2() As Double, ByRef Clr() As Integer) As Boolean
        ' The counts and five arrays are passed ByRef straight through, so any changes
        ' cDrawForZoomAndPan.SetLines makes reach the VB6 caller. An exception returns False.
        Try
            Return cDrawForZoomAndPan.SetLines(NumberLines, X1, Y1, X2, Y2, Clr)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
            Return False
        End Try
    End Function


    <System.Diagnostics.DebuggerStepThrough()> Public Overridable Function ReleaseMemoryForZoomAndPanLines() As Boolean
        Try
            ' Counterpart of SetLinesForZoomAndPan; the result of cDrawForZoomAndPan.ReleaseMemory
            ' is returned, or False after an exception.
            Return cDrawForZoomAndPan.ReleaseMemory()
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' IsComplete, CurrentObjectNumber and ExtraMargin are ByRef, so values set by
    ''' cDrawForZoomAndPan reach the VB6 caller: a pass that runs out of time hands back the line
    ''' to resume from.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Public Overridable Sub UpdateWindowForZoomAndPan(ByVal i As Integer, ByRef IsComplete As Boolean, ByRef CurrentObjectNumber As Integer, ByRef ExtraMargin As Double, ByVal OrthoView As Integer, ByVal Grid As Boolean, ByVal MARGINFACTor As Double, ByVal dx As Double, ByVal dy As Double)
        Try
            ' If the callee throws after setting a ByRef value, the caller still sees that partial
            ' value, because the Catch does not reset IsComplete, CurrentObjectNumber or
            ' ExtraMargin.
            Call cDrawForZoomAndPan.UpdateWindowForZoomAndPan(i, IsComplete, CurrentObjectNumber, ExtraMargin, OrthoView, Grid, MARGINFACTor, dx, dy)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Public Overridable Sub UpdateWindowForMouseWheel(ByVal i As Integer, ByRef IsComplete As Boolean, ByRef CurrentObjectNumber As Integer, ByRef ExtraMargin As Double, ByVal OrthoView As Integer, ByVal Grid As Boolean, ByVal MARGINFACTor As Double, ByVal dx As Double, ByVal dy As Double, ByVal xmin As Double, ByVal ymin As Double, ByVal xmax As Double, ByVal ymax As Double, ByVal factor As Double)
        Try
            ' Wheel variant of the zoom-and-pan update: it also receives the current extents xmin,
            ' ymin, xmax, ymax and a factor, with the same ByRef outputs for resuming.
            Call cDrawForZoomAndPan.UpdateWindowForMouseWheel(i, IsComplete, CurrentObjectNumber, ExtraMargin, OrthoView, Grid, MARGINFACTor, dx, dy, xmin, ymin, xmax, ymax, factor)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Public Overridable Sub PicPaintByForce(ByVal i As Integer, ByVal updatewindow As Boolean)
        Try
            ' No Nothing check is made here, so an i with no child form ends in the Catch below
            ' instead of returning early.
            Call xMdi.GetChildForm(i).PicPaintByForce(updatewindow)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
        End Try
        Exit Sub
    End Sub


    Public Overridable Sub ClearDrawingArea(ByVal i As Integer, ByVal BackGround As Integer, ByVal BackGroundLowerLeft As Integer, ByVal BackGroundLowerRight As Integer, ByVal BackGroundUpperRight As Integer)
        'remove any drafting graphics from screen
        Try
            ' The child form's pic control and the four background values (overall, lower-left,
            ' lower-right, upper-right) go to cGdiPlus.DrawDummy.
            Call cGdiPlus.DrawDummy(i, xMdi.GetChildForm(i).pic, BackGround, BackGroundLowerLeft, BackGroundLowerRight, BackGroundUpperRight)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
        End Try
    End Sub


    Public Overridable Sub LoadAssignPropertyGridForm()
        Try
            Dim AssignPropGridForm As AssignPropGridForm
            ' Any existing instance is closed before a new one is made, so only one property-grid
            ' form stays open.
            If (xApplication.AssignPropertyGridForm Is Nothing) = False Then
                AssignPropGridForm = xApplication.AssignPropertyGridForm
                If (AssignPropGridForm Is Nothing = False) Then
                    AssignPropGridForm.Close()
                End If
            End If
            AssignPropGridForm = New AssignPropGridForm
            ' Shown modelessly with MDIMe as owner, so it stays above the main window without
            ' blocking it.
            AssignPropGridForm.Show(xApplication.MDIMe)
            ' Storing the instance here lets the unload, hide, show and combo-setting methods
            ' below find it.
            xApplication.AssignPropertyGridForm = AssignPropGridForm
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
        End Try
    End Sub

    Public Overridable Sub UnLoadAssignPropertyGridForm()
        Try
            ' Close is used here, unlike HideAssignPropertyGridForm, and the stored reference in
            ' xApplication.AssignPropertyGridForm is left as it is.
            If (xApplication.AssignPropertyGridForm Is Nothing) = False Then
                Dim AssignPropGridForm As AssignPropGridForm
                AssignPropGridForm = xApplication.AssignPropertyGridForm
                If (AssignPropGridForm Is Nothing = False) Then
                    AssignPropGridForm.Close()
                End If
            End If
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
        End Try
    End Sub

    Public Overridable Sub HideAssignPropertyGridForm()
        Try
            ' Hide keeps the instance alive so ShowAssignPropertyGridForm can bring the same form
            ' back with its state.
            If (xApplication.AssignPropertyGridForm Is Nothing) = False Then
                Dim AssignPropGridForm As AssignPropGridForm
                AssignPropGridForm = xApplication.AssignPropertyGridForm
                If (AssignPropGridForm Is Nothing = False) Then
                    AssignPropGridForm.Hide()
                End If
            End If
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
        End Try
    End Sub

    Public Overridable Sub ShowAssignPropertyGridForm()
        Try
            ' Does nothing if LoadAssignPropertyGridForm has not yet stored a form.
            If (xApplication.AssignPropertyGridForm Is Nothing) = False Then
                Dim AssignPropGridForm As AssignPropGridForm
                AssignPropGridForm = xApplication.AssignPropertyGridForm
                If (AssignPropGridForm Is Nothing = False) Then
                    AssignPropGridForm.Show()
                End If
            End If
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
        End Try
    End Sub

    Public Overridable Sub ShowWelcomeForm()
        Try
            Dim ThisWelcomeForm As WelcomeForm = New WelcomeForm
            ' ShowDialog blocks until the form closes; a form shown with ShowDialog is not
            ' disposed on close, so Dispose is called explicitly.
            ThisWelcomeForm.ShowDialog()
            ThisWelcomeForm.Dispose()
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
        End Try
    End Sub

    Public Overridable Function AssignPropGridFormCboConstListIndex(ByVal invalue As Integer)
        Try
            Dim AssignPropGridForm As AssignPropGridForm
            AssignPropGridForm = xApplication.AssignPropertyGridForm
            If AssignPropGridForm Is Nothing = False Then
                ' A ComboBox SelectedIndex of -1 clears the selection, while a value past the last
                ' item throws ArgumentOutOfRangeException, which lands in the Catch.
                AssignPropGridForm.cboConst.SelectedIndex = invalue
            End If
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
        End Try
    End Function


    Public Overridable Function AssignPropGridFormpreviousConstraintType(ByVal invalue As Integer)
        Try
            Dim AssignPropGridForm As AssignPropGridForm
            AssignPropGridForm = xApplication.AssignPropertyGridForm
            If AssignPropGridForm Is Nothing = False Then
                ' Writes invalue into ConstraintType on the form's previous member; no form stored
                ' means no change.
                AssignPropGridForm.previous.ConstraintType = invalue
            End If
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
        End Try
    End Function

    Public Overridable Sub DashLineFromVB6(ByVal ipw As Integer, ByRef OP As String, ByVal Color As Integer, ByRef daxy As SAP2000Form.DAXYARRAY, Optional ByVal Dashed As Boolean = True)
        Dim xpa As Double, ypa As Double, xpb As Double, ypb As Double
        Try
            Dim zpa As Double, zpb As Double, ThisChildForm As ChildForm
            Dim LngColor As Integer, rColor As System.Drawing.Color
            Dim i As Integer
            Dim DashHeight As Double, cf2 As ChildForm
            ' Whatever alpha the caller passes is replaced by 255 and the RGB is kept; for example
            ' Color &H00FF0000 gives LngColor &HFFFF0000 (-65536), which is opaque.
            rColor = System.Drawing.Color.FromArgb(Color)
            LngColor = System.Drawing.Color.FromArgb(255, rColor).ToArgb
            ThisChildForm = xMdi.GetChildForm(ipw)
            If ThisChildForm Is Nothing Then
                Exit Sub
            End If
            ' CurrentGraphics 1 depends on the dx object, so a window without one exits before any
            ' drawing or clearing.
            If ThisChildForm.CurrentGraphics = 1 Then
                If ThisChildForm.dx Is Nothing Then
                    Exit Sub
                End If
            End If
            Dim withTemp_Ws As SAP2000Form.WINDOWSTATEARRAY
            withTemp_Ws = ThisChildForm.wsVB6
            If ThisChildForm.GlobalSnapType <> "" Then          'how many layers out below do we need to go to achieve the snap position of the mouse
                ThisChildForm.GlobalSnapType = ThisChildForm.GlobalSnapType     'this is here as the object of a debug statement
            End If
            If ThisChildForm.wsVB6.Display.Orthoview = 3 Then
                DashHeight = 0
            Else
                DashHeight = 0
            End If
            ' OP selects the phase. "Down" and "Move" both draw the segment from daxy, using its
            ' ypa/ypb as the second coordinate, and "End" only clears dx temp lines. Any other
            ' string draws nothing but still clears other windows and refreshes.
            Select Case OP
                Case "Down"
                    xpa = daxy.xpa
                    zpa = daxy.ypa
                    xpb = daxy.xpb
                    zpb = daxy.ypb
                    If ThisChildForm.CurrentGraphics = 0 Then 'do gdi+ drawing
                        ' SetCurrentDA is called with background 0 before each GDI+ line, the same
                        ' call BoxUpFromVB6 makes when a box ends.
                        Call cGdiPlus.SetCurrentDA(ipw, 0, False, False, False)
                        Call cGdiPlus.DrawLine(ipw, xpa, zpa, xpb, zpb, LngColor, 0, False, 128, Dashed, 0, False)
                    Else  'do directx drawing
                        ' Clearing and then adding one line means only the latest dashed segment
                        ' is held in the dx temp list.
                        ThisChildForm.dx.DXInitializeTempLinesAndTexts()
                        ThisChildForm.dx.DXAddOneTempLine(xpa, zpa, 0, xpb, zpb, 0, LngColor, Dashed, False)
                    End If
                Case "Move"
                    xpa = daxy.xpa
                    zpa = daxy.ypa
                    xpb = daxy.xpb
                    zpb = daxy.ypb
                    If ThisChildForm.CurrentGraphics = 0 Then 'do gdi+ drawing
                        Call cGdiPlus.SetCurrentDA(ipw, 0, False, False, False)
                        Call cGdiPlus.DrawLine(ipw, xpa, zpa, xpb, zpb, LngColor, 0, False, 128, Dashed, 0, False)
                    Else  'do directx drawing
                        ThisChildForm.dx.DXInitializeTempLinesAndTexts()
                        ' The Move path places the segment at z DashHeight, while the Down path
                        ' uses 0.
                        ThisChildForm.dx.DXAddOneTempLine(xpa, zpa, DashHeight, xpb, zpb, DashHeight, LngColor, Dashed, False)
                    End If
                Case "End"
                    If ThisChildForm.CurrentGraphics <> 0 Then 'do directx drawing
                        ThisChildForm.dx.DXInitializeTempLinesAndTexts()
                    End If
            End Select
            ' Every other ChildForm in the dock panel has its dx temp lines cleared too, so a
            ' dashed line from a previous window does not remain there.
            For i = 0 To xApplication.MDIMe.dockPanel.Contents.Count - 1
                ' TryCast yields Nothing for dock contents that are not ChildForms, and the check
                ' below skips them.
                cf2 = TryCast(xApplication.MDIMe.dockPanel.Contents(i), ChildForm)

                If cf2 Is Nothing Then
                    Continue For
                End If
                ' Tag holds the window index. CInt(Nothing) is 0, and a non-numeric Tag throws
                ' InvalidCastException into the Catch.
                If CInt(cf2.Tag) <> ipw Then
                    If cf2.CurrentGraphics <> 0 Then
                        cf2.dx.DXInitializeTempLinesAndTexts() 'need to move any temp lines, texts, and handles shared by all windows
                    End If
                End If
            Next
            ' Only the GDI+ path redraws the snap; the draw-area refresh runs for both paths.
            If ThisChildForm.CurrentGraphics = 0 Then
                Call xMdi.QuicklyDrawCurrentSnap(ipw)
            End If
            Call cGdiPlus.RefreshModelWindowDrawArea(ipw)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
        End Try
    End Sub


    Public Overridable Function DraftingHandles() As strDraftingHandles
        Try
            ' Returns the handle state held by cDraftingHandles. After an exception the function
            ' ends without a Return, so the caller gets the default value of strDraftingHandles.
            Return cDraftingHandles.DraftingHandles
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
        End Try
    End Function


    ''' <summary>
    ''' The exception variable is ex2 because VB names are case-insensitive and the parameter Ex
    ''' already takes that name. ipw, X and Y are ByRef so changes made by cDraftingHandles reach
    ''' the caller, and an exception yields the Boolean default False.
    ''' </summary>
    Public Overridable Function PerformHandleMouseDown(ByRef ipw As Integer, ByRef X As Double, ByRef Y As Double, ByVal Ex As Double, ByVal Ey As Double) As Boolean
        Try
            Return cDraftingHandles.PerformHandleMouseDown(ipw, X, Y, Ex, Ey)
        Catch ex2 As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex2)
            End If
        End Try
    End Function

    Public Overridable Function PerformHandleMouseMove(ByRef ipw As Integer, ByRef X As Double, ByRef Y As Double, ByVal HighlitedObject As Integer) As Boolean
        Try
            ' Move step of the handle drag, between PerformHandleMouseDown and
            ' PerformHandleMouseUp; the ByRef coordinates pass through in the same way.
            Return cDraftingHandles.PerformHandleMouseMove(ipw, X, Y, HighlitedObject)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
        End Try
    End Function

    Public Overridable Function PerformHandleMouseUp(ByRef ipw As Integer, ByRef X As Double, ByRef Y As Double) As Boolean
        Try
            ' Up step of the handle drag; an exception leaves the function without a Return, so it
            ' gives False.
            Return cDraftingHandles.PerformHandleMouseUp(ipw, X, Y)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
        End Try
    End Function

    Public Overridable Function IntializeDraftingHandles(ByVal ipw As Integer, ByVal HighlitedObjectNumber As Integer, ByVal HighlitedObjectType As String) As Boolean
        Try
            ' Passes the highlighted object's number and type string to cDraftingHandles for
            ' window ipw; the method name is used exactly as the callee spells it.
            Return cDraftingHandles.IntializeDraftingHandles(ipw, HighlitedObjectNumber, HighlitedObjectType)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
        End Try
    End Function


    Public Overridable Function ActivateDraftingHandles()
        Try
            ' Declared without a return type, so it returns whatever
            ' cDraftingHandles.ActivateDraftingHandles gives, as Object.
            Return cDraftingHandles.ActivateDraftingHandles()
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
        End Try
    End Function

    Public Overridable Function ShowModificationHandlesForPointObject(ByVal ipw As Integer, ByVal ObjectNumber As Integer) As Boolean
        Try
            Dim ThisWS As SAP2000Form.WINDOWSTATEARRAY
            ' The window state for ipw is read from cSapDataStructures.OneWS so the handle code
            ' sees the current view of that window. The line and area variants below follow the
            ' same pattern.
            ThisWS = cSapDataStructures.OneWS(ipw)
            Return cDraftingHandles.ShowModificationHandlesForPointObject(ipw, ObjectNumber, ThisWS)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
            Return False
        End Try
    End Function

    Public Overridable Function ShowModificationHandlesForLineObject(ByVal ipw As Integer, ByVal ObjectNumber As Integer) As Boolean
        Try
            Dim ThisWS As SAP2000Form.WINDOWSTATEARRAY
            ThisWS = cSapDataStructures.OneWS(ipw)
            ' Same as the point-object version, but for a line object.
            Return cDraftingHandles.ShowModificationHandlesForLineObject(ipw, ObjectNumber, ThisWS)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
            Return False
        End Try
    End Function

    Public Overridable Function ShowModificationHandlesForAreaObject(ByVal ipw As Integer, ByVal ObjectNumber As Integer) As Boolean
        Try
            Dim ThisWS As SAP2000Form.WINDOWSTATEARRAY
            ThisWS = cSapDataStructures.OneWS(ipw)
            ' Same as the point-object version, but for an area object.
            Return cDraftingHandles.ShowModificationHandlesForAreaObject(ipw, ObjectNumber, ThisWS)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
            Return False
        End Try
    End Function

    Public Overridable Function MouseDownForPointerToolCheck(ByVal Sourcepw As Integer, ByVal x As Double, ByVal y As Double, ByVal ex As Double, ByVal ey As Double) As Boolean
        Try
            ' ex2 avoids a clash with the ex parameter under VB's case-insensitive names; an
            ' exception returns False.
            Return cDraftingHandles.MouseDownForPointerToolCheck(Sourcepw, x, y, ex, ey)
        Catch ex2 As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex2)
            End If
            Return False
        End Try
    End Function

    Public Overridable Function DrawDraftingHandles() As Boolean
        Try
            Dim Sourcepw As Integer
            ' Handles are drawn only for the present window; a PresentWindow of 0 returns False
            ' without reading any window state.
            Sourcepw = xApplication.PresentWindow
            If Sourcepw = 0 Then
                Return False
            End If
            Dim ThisWS As SAP2000Form.WINDOWSTATEARRAY
            ThisWS = cSapDataStructures.OneWS(Sourcepw)
            ' Passes that window's state from OneWS, and a constant 0 as the second argument.
            Return cDraftingHandles.DrawDraftingHandles(ThisWS, 0)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
            Return False
        End Try
    End Function

    Public Overridable Function CreateNewImageForModelWindowFromPicDummy(ByVal ipw As Integer, ByVal BackGround As Integer, Optional ByVal UseOriginalBackGround As Boolean = False) As Boolean
        Try
            ' Straight pass-through to cGdiPlus; UseOriginalBackGround defaults to False for VB6
            ' callers that omit it.
            Return cGdiPlus.CreateNewImageForModelWindowFromPicDummy(ipw, BackGround, UseOriginalBackGround)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
            Return False
        End Try
    End Function

    Public Overridable Sub ShowObjectNodes(ByRef ipw As Integer, ByVal HighlitedObjectType As String, ByVal HighlitedObject As Integer)
        Try
            Dim ThisChildForm As ChildForm
            Dim ThisWS As SAP2000Form.WINDOWSTATEARRAY
            ThisWS = cSapDataStructures.OneWS(ipw)
            ' cDraftingHandles draws the nodes first. Then, only for a window whose dx object
            ' exists, the snap is redrawn and the handle, temp and blinker lines are cleared, in
            ' that order.
            Call cDraftingHandles.ShowObjectNodes(ipw, HighlitedObjectType, HighlitedObject, ThisWS)
            ThisChildForm = xMdi.GetChildForm(ipw)
            If ThisChildForm Is Nothing = False Then
                If (ThisChildForm.dx Is Nothing) = False Then
                    Call xMdi.QuicklyDrawCurrentSnap(ipw)
                    ThisChildForm.dx.DXInitializeHandleLinesAndTexts()
                    ThisChildForm.dx.DXInitializeTempLinesAndTexts()
                    ThisChildForm.dx.DXInitializeBlinkerLines()
                End If
            End If
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
        End Try
    End Sub

    Public Overridable Sub SetCurrentDA(ByRef ipw As Integer, ByVal background As Integer, Optional ByVal isnew As Boolean = False, Optional ByVal DonotChangeModelArea As Boolean = False, Optional ByVal UseOriginalBackGround As Boolean = False)
        Try
            ' Used within this class too: BoxUpFromVB6 calls it with background 0 and all three
            ' optional flags False.
            Call cGdiPlus.SetCurrentDA(ipw, background, isnew, DonotChangeModelArea, UseOriginalBackGround)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
        End Try
    End Sub


    '   Refreshes the current snap into a memory bitmap.
    ' This will prevent the need to execute sam "refresh" commands all the time

    Public Overridable Sub RefreshCurrentShownSnap(ByRef ipw As Integer, ByVal KeepPreviousBuffer As Boolean)
        Try
            Dim ThisWS As SAP2000Form.WINDOWSTATEARRAY
            ' The window state from OneWS is passed so cSnap works with the current view settings
            ' of window ipw.
            ThisWS = cSapDataStructures.OneWS(ipw)
            Call cSnap.RefreshCurrentShownSnap(ipw, KeepPreviousBuffer, ThisWS)
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
        End Try
    End Sub


    Public Overridable Sub DoSnapForHandles(ByVal ipw As Integer, ByVal x As Integer, ByVal y As Integer)
        Try
            Dim XX As Double, YY As Double
            ' The integer pixel coordinates are widened to Doubles because
            ' cDraftingHandles.DoSnapForHandles is called with Double arguments.
            XX = x : YY = y
            Call cDraftingHandles.DoSnapForHandles(ipw, XX, YY)
            y = YY : x = XX
        Catch ex As Exception
            If xApplication.ProgramForRelease = False Then
                Call xGlobal.PgmMsgBox(ex)
            End If
        End Try
    End Sub


End Class
End Namespace
