Option Strict Off
Option Explicit On

Imports ZENLELIXForm

Partial Public Class xMdi

#Region " Model windows "
    ''' <summary>
    ''' The open model windows. Tag holds the window number (1 to MaxWindows) the host uses as ipw.
    ''' </summary>
    Private Shared m_ChildForms As New List(Of ChildForm)

    ''' <summary>
    ''' The model window numbered ipw, or Nothing when no such window is open.
    ''' </summary>
    Public Shared Function GetChildForm(ByVal ipw As Integer) As ChildForm
        For Each cf As ChildForm In m_ChildForms
            If Not cf.IsDisposed AndAlso CInt(Val(cf.Tag)) = ipw Then Return cf
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Creates a model window with the lowest free number and returns that number. The first window
    ''' is shown as a document of the dock panel and becomes its current pane; later windows are
    ''' placed by the caller (Interop.MainForm.AddOneChildFormFromVB6).
    ''' </summary>
    Public Shared Function AddChildForm(ByVal InName As String) As Integer
        m_ChildForms.RemoveAll(Function(f) f.IsDisposed)
        Dim mdi As MainForm = xApplication.MDIMe
        Dim n As Integer = 1
        While GetChildForm(n) IsNot Nothing
            n += 1
        End While
        Dim frm As New ChildForm
        frm.Tag = CStr(n)
        frm.Name = "ChildForm" & n
        frm.Text = InName
        m_ChildForms.Add(frm)
        mdi.NumberWindows = m_ChildForms.Count
        If mdi.CurrentDockPane Is Nothing OrElse mdi.CurrentDockPane.IsDisposed Then
            frm.Show(mdi.dockPanel, DockState.Document)
            mdi.CurrentDockPane = frm.Pane
        End If
        xApplication.PresentWindow = n
        Return n
    End Function

    ''' <summary>
    ''' Closes and forgets model window FormNumber.
    ''' </summary>
    Public Shared Sub RemoveChildForm(ByVal FormNumber As Integer)
        Dim frm As ChildForm = GetChildForm(FormNumber)
        If frm Is Nothing Then Return
        m_ChildForms.Remove(frm)
        xApplication.MDIMe.NumberWindows = m_ChildForms.Count
        frm.Close()
        If xApplication.MDIMe.CurrentDockPane IsNot Nothing AndAlso xApplication.MDIMe.CurrentDockPane.IsDisposed Then
            xApplication.MDIMe.CurrentDockPane = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Renumbers the open windows 1..n in their order of creation and returns n.
    ''' </summary>
    Public Shared Sub RearrangeChildFormsTags(ByRef NumberLoadedForms As Integer)
        m_ChildForms.RemoveAll(Function(f) f.IsDisposed)
        For i As Integer = 0 To m_ChildForms.Count - 1
            m_ChildForms(i).Tag = CStr(i + 1)
        Next
        NumberLoadedForms = m_ChildForms.Count
        xApplication.MDIMe.NumberWindows = NumberLoadedForms
    End Sub
#End Region

#Region " Status bar "
    ''' <summary>
    ''' Shows the animation controls of the status bar when window ipw is animating.
    ''' </summary>
    Public Shared Function SetAniControls(ByVal ipw As Integer) As Boolean
        Dim mdi As MainForm = xApplication.MDIMe
        Dim Animating As Boolean = False
        Dim Speed As Integer = 0
        Try
            Dim wsi As SAP2000Form.WINDOWSTATEARRAY = cSapDataStructures.OneWs(ipw)
            Animating = (wsi.Animate <> 0)
            Speed = wsi.speed
        Catch ex As Exception
        End Try
        mdi.cmdAnimation.Visible = Animating
        mdi.cmdVectorUp.Visible = Animating
        mdi.cmdVectorDown.Visible = Animating
        mdi.hsbSpeed.Visible = Animating
        If Animating Then
            If Speed >= mdi.hsbSpeed.Minimum AndAlso Speed <= mdi.hsbSpeed.Maximum Then mdi.hsbSpeed.Value = Speed
            mdi.cmdAnimation.Text = GetTranslation("Stop", "MainForm")
        Else
            mdi.cmdAnimation.Text = GetTranslation("Start", "MainForm")
        End If
        Return True
    End Function

    ''' <summary>
    ''' Lays out the status bar for the host's state: StatusBarType 1 is an analysis run (run
    ''' buttons and progress), any other value the model view (units, coordinate systems, animation).
    ''' </summary>
    Public Shared Function SetStatusBarContols(ByVal StatusBarType As Integer, ByVal OCXModelViewerIsOpen As Boolean, ByVal Animate As Boolean, ByVal WaveAnimationOn As Boolean, ByVal Speed As Integer, ByVal AnalysisFormVisible As Boolean, ByVal ModelOpen As Boolean) As Boolean
        Dim mdi As MainForm = xApplication.MDIMe
        Dim Running As Boolean = (StatusBarType = 1)
        mdi.cmdRunCancel.Visible = Running
        mdi.cmdRunDetails.Visible = Running
        mdi.cmdRunMoreLess.Visible = Running
        mdi.ProgressBar.Visible = Running
        mdi.lblXY.Visible = Not Running
        mdi.cboUnits.Visible = Not Running AndAlso ModelOpen
        mdi.cboCSys.Visible = Not Running AndAlso ModelOpen AndAlso Not OCXModelViewerIsOpen
        If Running Then
            mdi.cmdRunDetails.Text = If(AnalysisFormVisible, GetTranslation("Hide Details", "MainForm"), GetTranslation("Show Details", "MainForm"))
        End If
        Dim ShowAnimation As Boolean = Animate Or WaveAnimationOn
        mdi.cmdAnimation.Visible = ShowAnimation
        mdi.cmdVectorUp.Visible = ShowAnimation AndAlso Not WaveAnimationOn
        mdi.cmdVectorDown.Visible = ShowAnimation AndAlso Not WaveAnimationOn
        mdi.hsbSpeed.Visible = ShowAnimation
        If ShowAnimation AndAlso Speed >= mdi.hsbSpeed.Minimum AndAlso Speed <= mdi.hsbSpeed.Maximum Then mdi.hsbSpeed.Value = Speed
        Return True
    End Function

    ''' <summary>
    ''' Starts a progress display of TotalToBeDoneValue steps with its caption in the status bar.
    ''' </summary>
    Public Shared Sub PercentStart(ByVal TotalToBeDoneValue As Integer, ByVal PercentCaption As String)
        TotalToBeDone = TotalToBeDoneValue
        TotalDone = 0
        PercentCaptionToDisplay = PercentCaption
        PercentStartTime = Microsoft.VisualBasic.Timer
        PercentDisplayedFirstTime = True
        DisplayPercent = True
        Dim mdi As MainForm = xApplication.MDIMe
        mdi.ProgressBar.Minimum = 0
        mdi.ProgressBar.Maximum = 100
        mdi.ProgressBar.Value = 0
        mdi.ProgressBar.Visible = True
        mdi.lblStatus.Text = PercentCaption
        mdi.lblStatus.Refresh()
    End Sub

    ''' <summary>
    ''' One more step done: the bar shows TotalDone / TotalToBeDone.
    ''' </summary>
    Public Shared Sub PercentUpdate()
        If Not DisplayPercent Then Return
        TotalDone += 1
        Dim p As Integer = 100
        If TotalToBeDone > 0 Then p = CInt(Math.Min(100, 100.0 * TotalDone / TotalToBeDone))
        Dim mdi As MainForm = xApplication.MDIMe
        mdi.ProgressBar.Value = p
        If PercentDisplayedFirstTime Then
            mdi.lblStatus.Text = PercentCaptionToDisplay
            PercentDisplayedFirstTime = False
        End If
        mdi.ProgressBar.Refresh()
    End Sub

    Public Shared Sub PercentEnd()
        DisplayPercent = False
        TotalDone = 0
        TotalToBeDone = 0
        Dim mdi As MainForm = xApplication.MDIMe
        mdi.ProgressBar.Value = 0
        mdi.ProgressBar.Visible = False
        mdi.lblStatus.Text = ""
    End Sub
#End Region

#Region " Blinker (highlighted shapes) "
    ''' <summary>
    ''' Stores highlight shape i: Itype 1 is the line x1,y1-x2,y2, 2 a triangle, 3 a quad (model
    ''' units of the present window), drawn at once in Color.
    ''' </summary>
    Public Shared Sub BlinkerPack(ByRef i As Integer, ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef x3 As Double, ByRef y3 As Double, ByRef x4 As Double, ByRef y4 As Double, ByRef Color As Integer, ByRef Itype As Integer)
        If Blinker Is Nothing OrElse UBound(Blinker) < i Then ReDim Preserve Blinker(i)
        Blinker(i).Itype = Itype
        Dim n As Integer = Math.Max(1, Math.Min(4, Itype + 1))
        If LS Is Nothing OrElse UBound(LS, 1) < i Then
            Dim old(,) As LSArray = LS
            ReDim LS(i, 4)
            If old IsNot Nothing Then
                For a As Integer = 0 To UBound(old, 1)
                    For b As Integer = 0 To 4
                        LS(a, b) = old(a, b)
                    Next
                Next
            End If
        End If
        Dim px() As Double = {x1, x2, x3, x4}
        Dim py() As Double = {y1, y2, y3, y4}
        For k As Integer = 1 To 4
            LS(i, k) = New LSArray
        Next
        Dim nseg As Integer = If(Itype <= 1, 1, n)
        For k As Integer = 0 To nseg - 1
            Dim k2 As Integer = If(Itype <= 1, 1, (k + 1) Mod n)
            LS(i, k + 1).x1 = px(k) : LS(i, k + 1).y1 = py(k)
            LS(i, k + 1).x2 = px(k2) : LS(i, k + 1).y2 = py(k2)
            LS(i, k + 1).Color = Color
            LS(i, k + 1).Thickness = 2
            LS(i, k + 1).TFactor = 255
            cGdiPlus.DrawLine(xApplication.PresentWindow, px(k), py(k), px(k2), py(k2), Color, 2, False)
        Next
        cGdiPlus.RefreshModelWindowDrawArea(xApplication.PresentWindow)
    End Sub

    ''' <summary>
    ''' Highlights the polyline xx(1..n), yy(1..n); with NoCommonPoints the points pair up as
    ''' separate segments (1-2, 3-4, ...).
    ''' </summary>
    Public Shared Sub BlinkerPackLineArray(ByRef i As Integer, ByRef xx() As Double, ByRef yy() As Double, ByRef Color As Integer, Optional ByVal NoCommonPoints As Boolean = False)
        BlinkArrayXX = xx
        BlinkArrayYY = yy
        Dim n As Integer = UBound(xx)
        Dim stepk As Integer = If(NoCommonPoints, 2, 1)
        Dim k As Integer = 1
        While k + 1 <= n
            cGdiPlus.DrawLine(xApplication.PresentWindow, xx(k), yy(k), xx(k + 1), yy(k + 1), Color, 2, False)
            k += stepk
        End While
        cGdiPlus.RefreshModelWindowDrawArea(xApplication.PresentWindow)
    End Sub

    ''' <summary>
    ''' Removes all highlights: the window is reset to its stored background unless
    ''' DonNotRefreshBuffer.
    ''' </summary>
    Public Shared Sub BlinkerOff(Optional ByVal DonNotRefreshBuffer As Boolean = False)
        Blinker = Nothing
        LS = Nothing
        BlinkArrayXX = Nothing
        BlinkArrayYY = Nothing
        If DonNotRefreshBuffer Then Return
        Dim ipw As Integer = xApplication.PresentWindow
        Dim frm As ChildForm = GetChildForm(ipw)
        If frm Is Nothing Then Return
        If frm.CurrentGraphics = GraphicType.GDI Then
            cGdiPlus.CreateNewImageForModelWindowFromPicDummySnap(ipw)
        End If
        cGdiPlus.RefreshModelWindowDrawArea(ipw)
    End Sub
#End Region

#Region " Snap dot "
    ''' <summary>
    ''' Shows the snap at model point x,y,z in window pw with its label: the point is projected to
    ''' the window's drawing plane and kept in the window (GlobalSnap*).
    ''' </summary>
    Public Shared Sub ShowSnapDot(ByVal pw As Integer, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal inText As String)
        Dim frm As ChildForm = GetChildForm(pw)
        If frm Is Nothing Then Return
        Dim xp As Double, yp As Double, zp As Double, h As Double
        c2D.SetProjectedCoor(pw, x, y, z, xp, yp, zp, h, cSapDataStructures.OneWs(pw))
        frm.GlobalSnapX = x : frm.GlobalSnapY = y : frm.GlobalSnapZ = z
        frm.GlobalSnapXp = xp : frm.GlobalSnapYp = yp
        frm.GlobalSnapType = inText
        ShowSnapDotRefresh(pw, xp, yp, 0, inText)
    End Sub

    ''' <summary>
    ''' Draws the snap dot at drawing-plane point x,y of window pw over the window's background and
    ''' writes the label beside it.
    ''' </summary>
    Public Shared Sub ShowSnapDotRefresh(ByVal pw As Integer, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal inText As String)
        Dim frm As ChildForm = GetChildForm(pw)
        If frm Is Nothing OrElse frm.MainBuffer Is Nothing Then Return
        cGdiPlus.SetCurrentDA(pw, cSapDataStructures.ac.BackGround)
        Dim g As Graphics = frm.MainBuffer.Graphics
        Dim sx As Integer = cGdiPlus.getXOrdinate(x)
        Dim sy As Integer = cGdiPlus.getYordinate(y)
        Dim r As Integer = 4
        Using b As New SolidBrush(Color.Yellow)
            g.FillEllipse(b, sx - r, sy - r, 2 * r, 2 * r)
            If inText <> "" Then
                Using f As New Font(FontFamily.GenericSansSerif, 8)
                    g.DrawString(inText, f, b, sx + r + 2, sy + r)
                End Using
            End If
        End Using
        frm.ShowingSnap = True
        frm.MainBuffer.Render()
    End Sub

    ''' <summary>
    ''' Redraws window ipw with its current snap (if one is shown).
    ''' </summary>
    Public Shared Sub QuicklyDrawCurrentSnap(ByVal ipw As Integer)
        Dim frm As ChildForm = GetChildForm(ipw)
        If frm Is Nothing Then Return
        If frm.CurrentGraphics = GraphicType.DirectX Then
            If frm.dx IsNot Nothing Then frm.dx.oneFrameRender()
        ElseIf frm.ShowingSnap AndAlso frm.GlobalSnapType <> "" Then
            ShowSnapDotRefresh(ipw, frm.GlobalSnapXp, frm.GlobalSnapYp, 0, frm.GlobalSnapType)
        ElseIf frm.MainBuffer IsNot Nothing Then
            frm.MainBuffer.Render()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Colour of a hex string such as "#BFDBFF" or "E0E4F5" (RRGGBB, or AARRGGBB with alpha).
    ''' </summary>
    Public Shared Function FromHex(ByVal hex As String) As Color
        Dim s As String = hex.Trim().TrimStart("#"c)
        Dim v As Long = Convert.ToInt64(s, 16)
        If s.Length <= 6 Then
            Return Color.FromArgb(255, CInt((v >> 16) And 255), CInt((v >> 8) And 255), CInt(v And 255))
        End If
        Return Color.FromArgb(CInt((v >> 24) And 255), CInt((v >> 16) And 255), CInt((v >> 8) And 255), CInt(v And 255))
    End Function

    ''' <summary>
    ''' Local part of a Tools menu or ribbon Tools item: the drop-down is closed so the host's
    ''' dialog for the item (raised next through MainMenuClicked) is not covered by it.
    ''' </summary>
    Public Shared Function MenuTools(ByVal mdiMe As MainForm, ByVal ItemName As String) As Boolean
        mdiMe.mnuTools.HideDropDown()
        Return ItemName <> ""
    End Function

    ''' <summary>
    ''' Recent files set by the host (MainForm.SetPreviousFilesFromVB6), 1-based.
    ''' </summary>
    Public Shared ReadOnly Property NumberPreviousFiles() As Integer
        Get
            Return m_NumberPreviousFiles
        End Get
    End Property
    Public Shared ReadOnly Property PreviousFile(ByVal i As Integer) As String
        Get
            Return m_PreviousFile(i)
        End Get
    End Property

End Class
