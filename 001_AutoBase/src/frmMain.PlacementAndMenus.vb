' Handles the base plate form's events, in three groups. A ZedGraph chart colours each supported
' point of the base by the ratio chosen in ListBox1. Nine placement buttons clear any stiffeners
' and zero the eccentricity boxes txteX/txteY, then call SetConnection so the main guide lines are
' recomputed. They then write offsets derived from those guide lines and the plate size Bx/By,
' call SetConnection again and redraw with DrawBasePlate. Menu items switch tabs, generate the
' SAP2000 model, build the report or open help files. Most handlers share the AfterLoad guard, the
' Connection object and the two eccentricity text boxes.
Imports System 
Imports System.Math
Imports SAP2000v16
Imports System.Drawing.Drawing2D

Imports System.IO
Imports ZedGraph

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the chart from scratch for the ratio column picked in the list box: the selected
    ''' index indexes each supported point's FpRatio array. Each point becomes its own one-point
    ''' curve with a square symbol, so it can carry its own colour.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Dim Index As New Integer
        Index = ListBox1.SelectedIndex
        Dim Pane As New GraphPane
        Dim MPane As MasterPane
        ' Curves, graph objects and panes are all cleared, and the same pane is re-added further
        ' down, so repeated selections never stack old points or extra panes.
        Z1.GraphPane.CurveList.Clear()
        Pane = Z1.GraphPane
        MPane = Z1.MasterPane
        Pane.GraphObjList.Clear()
        MPane.PaneList.Clear()
        MPane.Title.IsVisible = True
        MPane.Margin.All = 10
        MPane.InnerPaneGap = 10 ' gap between graphs
        MPane.Legend.IsVisible = True
        MPane.Legend.Border.Style = Drawing2D.DashStyle.DashDot
        MPane.Legend.Position = LegendPos.TopFlushLeft
        MPane.Fill = New Fill(Color.White, Color.FromArgb(220, 220, 255), 45.0F)

        Pane.Title.Text = "نسبت تنش فشاری بتن"
        Pane.Title.FontSpec.Size = 16
        Pane.Legend.IsVisible = False
        MPane.Legend.IsVisible = False
        Pane.XAxis.MajorGrid.IsVisible = True
        Pane.YAxis.MajorGrid.IsVisible = True
        Pane.XAxis.MinorGrid.IsVisible = False
        Pane.YAxis.MinorGrid.IsVisible = False
        Pane.XAxis.Title.Text = "محور X"
        Pane.XAxis.Title.FontSpec.Size = 14
        Pane.YAxis.Title.Text = "محور Y"
        Pane.YAxis.Title.FontSpec.Size = 14
        Pane.XAxis.Title.IsVisible = False
        Pane.YAxis.Title.IsVisible = False
        MPane.Fill = New Fill(Color.White, Color.FromArgb(220, 220, 255), 45.0F)
        Pane.Fill = New Fill(Color.White, Color.LightYellow, 45.0F)
        Pane.Chart.Fill = New Fill(Color.WhiteSmoke, Color.White, 90.0F)
        Pane.BaseDimension = 6
        Pane.IsPenWidthScaled = False
        ' Turning off automatic minimums lets the fixed 0-based ranges set after the loop take
        ' effect.
        Pane.XAxis.Scale.MinAuto = False
        Pane.YAxis.Scale.MinAuto = False
        ' Both arrays hold NumberItems*4 slots, but the loop fills SupportedPointNumber of them,
        ' so SupportedPointNumber must not exceed NumberItems*4 or the indexing throws.
        Dim List(Connection.SAPModelling.BaseStress.NumberItems * 4 - 1) As PointPairList
        Dim mycurve(Connection.SAPModelling.BaseStress.NumberItems * 4 - 1)
        Dim i As Integer
        For i = 0 To Connection.SAPModelling.BaseStress.SupportedPointNumber - 1
            List(i) = New PointPairList
            List(i).Add(Connection.SAPModelling.BaseStress.SupportedPoint(i).X, Connection.SAPModelling.BaseStress.SupportedPoint(i).Y)
            mycurve(i) = Pane.AddCurve("", List(i), Color.Black, SymbolType.Square)
            ' Colour bands by ratio: exactly 0 is white, (0, 0.25] green, (0.25, 0.5] yellow,
            ' (0.5, 0.75] orange, anything else red. For example 0.6 gives orange and 0.9 gives
            ' red; a negative ratio also falls through to red.
            If Connection.SAPModelling.BaseStress.SupportedPoint(i).FpRatio(Index) = 0 Then
                mycurve(i).Line.Fill = New Fill(Color.White, Brushes.White, 45.0F)
                mycurve(i).Symbol.Fill = New Fill(Color.White)
                mycurve(i).Symbol.Size = 16
                mycurve(i).Line.Width = 1

            ElseIf Connection.SAPModelling.BaseStress.SupportedPoint(i).FpRatio(Index) <= 0.25 And Connection.SAPModelling.BaseStress.SupportedPoint(i).FpRatio(Index) > 0 Then
                mycurve(i).Line.Fill = New Fill(Color.Green, Brushes.Green, 45.0F)
                mycurve(i).Symbol.Fill = New Fill(Color.Green)
                mycurve(i).Symbol.Size = 16
                mycurve(i).Line.Width = 1

            ElseIf Connection.SAPModelling.BaseStress.SupportedPoint(i).FpRatio(Index) > 0.25 And Connection.SAPModelling.BaseStress.SupportedPoint(i).FpRatio(Index) <= 0.5 Then
                mycurve(i).Line.Fill = New Fill(Color.Yellow, Brushes.Yellow, 45.0F)
                mycurve(i).Symbol.Fill = New Fill(Color.Yellow)
                mycurve(i).Symbol.Size = 16
                mycurve(i).Line.Width = 1
            ElseIf Connection.SAPModelling.BaseStress.SupportedPoint(i).FpRatio(Index) > 0.5 And Connection.SAPModelling.BaseStress.SupportedPoint(i).FpRatio(Index) <= 0.75 Then
                mycurve(i).Line.Fill = New Fill(Color.Orange, Brushes.Orange, 45.0F)
                mycurve(i).Symbol.Fill = New Fill(Color.Orange)
                mycurve(i).Symbol.Size = 16
                mycurve(i).Line.Width = 1
            Else
                mycurve(i).Line.Fill = New Fill(Color.Red, Brushes.Red, 45.0F)
                mycurve(i).Symbol.Fill = New Fill(Color.Red)
                mycurve(i).Symbol.Size = 16
                mycurve(i).Line.Width = 1
            End If
        Next
        ' Axes are pinned to the plate dimensions, so points plot in plate coordinates from 0 to
        ' Bx and 0 to By.
        Pane.XAxis.Scale.Min = 0
        Pane.XAxis.Scale.Max = Connection.Base.Bx
        Pane.YAxis.Scale.Min = 0
        Pane.YAxis.Scale.Max = Connection.Base.By
        MPane.Add(Pane)
        ' SetLayout needs a Graphics object to measure the pane; AxisChange then recalculates the
        ' scales before the refresh, and ZoomOutAll discards any zoom left from earlier use.
        Using g As Graphics = Me.CreateGraphics()
            MPane.SetLayout(g, PaneLayout.SingleColumn)
            Z1.AxisChange()
        End Using
        Z1.Refresh()
        Z1.AutoSizeMode = AutoSizeMode.GrowOnly
        Z1.ZoomOutAll(Pane)
    End Sub
    ''' <summary>
    ''' Centres the column on the plate: stiffeners are removed if any guide lines exist, both
    ''' eccentricities go to zero, and the connection is recomputed and redrawn.
    ''' </summary>
    Private Sub btnC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnC.Click
        ' Every placement handler does nothing while AfterLoad is False.
        If AfterLoad = False Then Exit Sub
        If Connection.Stiffners.GuideLines.NumberItem > 0 Then
            ' With OkOnly the message box can only return Ok, so the stiffeners are cleared once
            ' the user dismisses the notice.
            If MsgBox("سخت کننده ها پاک شد", MsgBoxStyle.OkOnly) = MsgBoxResult.Ok Then
                Connection.Stiffners.ClearStiffners()
            End If
        End If
        txteX.Text = "0"
        txteY.Text = "0"
        SetConnection()
        DrawBasePlate(False)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Moves the column to the top edge. The first SetConnection at zero offset makes
    ''' MainGuideLines.X(1) describe the centred layout before it is read. eY = By - X(1); for
    ''' example By = 600 and X(1) = 450 give eY = 150.
    ''' </summary>
    Private Sub btnCTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCTop.Click
        If AfterLoad = False Then Exit Sub
        If Connection.Stiffners.GuideLines.NumberItem > 0 Then
            If MsgBox("سخت کننده ها پاک شد", MsgBoxStyle.OkOnly) = MsgBoxResult.Ok Then
                Connection.Stiffners.ClearStiffners()
            End If
        End If
        txteX.Text = "0"
        txteY.Text = "0"
        SetConnection()
        txteX.Text = "0"
        ' Reading X(1) before the zero-offset recompute would pick up the previous placement's
        ' offset and shift the column by the wrong amount.
        txteY.Text = (-Connection.Stiffners.MainGuideLines.X(1) + Connection.Base.By).ToString()
        SetConnection()
        DrawBasePlate(False)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Same steps as the top button with the sign flipped: eY = X(1) - By, so the example numbers
    ''' give -150.
    ''' </summary>
    Private Sub btnCBot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCBot.Click
        If AfterLoad = False Then Exit Sub
        If Connection.Stiffners.GuideLines.NumberItem > 0 Then
            If MsgBox("سخت کننده ها پاک شد", MsgBoxStyle.OkOnly) = MsgBoxResult.Ok Then
                Connection.Stiffners.ClearStiffners()
            End If
        End If
        txteX.Text = "0"
        txteY.Text = "0"
        SetConnection()
        txteX.Text = "0"
        txteY.Text = (Connection.Stiffners.MainGuideLines.X(1) - Connection.Base.By).ToString()
        SetConnection()
        DrawBasePlate(False)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Moves the column to the right edge: eX = Bx - MainGuideLines.Y(1), read after the
    ''' zero-offset recompute, with eY kept at 0.
    ''' </summary>
    Private Sub btnR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnR.Click
        If AfterLoad = False Then Exit Sub
        If Connection.Stiffners.GuideLines.NumberItem > 0 Then
            If MsgBox("سخت کننده ها پاک شد", MsgBoxStyle.OkOnly) = MsgBoxResult.Ok Then
                Connection.Stiffners.ClearStiffners()
            End If
        End If
        txteX.Text = "0"
        txteY.Text = "0"
        SetConnection()
        txteX.Text = (-Connection.Stiffners.MainGuideLines.Y(1) + Connection.Base.Bx).ToString()
        txteY.Text = "0"
        SetConnection()
        DrawBasePlate(False)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Mirror of the right edge: eX = Y(1) - Bx, with eY at 0.
    ''' </summary>
    Private Sub btnL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnL.Click
        If AfterLoad = False Then Exit Sub
        If Connection.Stiffners.GuideLines.NumberItem > 0 Then
            If MsgBox("سخت کننده ها پاک شد", MsgBoxStyle.OkOnly) = MsgBoxResult.Ok Then
                Connection.Stiffners.ClearStiffners()
            End If
        End If
        txteX.Text = "0"
        txteY.Text = "0"
        SetConnection()
        txteX.Text = (Connection.Stiffners.MainGuideLines.Y(1) - Connection.Base.Bx).ToString()
        txteY.Text = "0"
        SetConnection()
        DrawBasePlate(False)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Corner placements combine the edge formulas. Here eX = Bx - Y(1) and eY = By - X(1), both
    ''' read from the same zero-offset layout before the second SetConnection.
    ''' </summary>
    Private Sub btnRTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRTop.Click
        If AfterLoad = False Then Exit Sub
        If Connection.Stiffners.GuideLines.NumberItem > 0 Then
            If MsgBox("سخت کننده ها پاک شد", MsgBoxStyle.OkOnly) = MsgBoxResult.Ok Then
                Connection.Stiffners.ClearStiffners()
            End If
        End If
        txteX.Text = "0"
        txteY.Text = "0"
        SetConnection()
        txteX.Text = (-Connection.Stiffners.MainGuideLines.Y(1) + Connection.Base.Bx).ToString()
        txteY.Text = (-Connection.Stiffners.MainGuideLines.X(1) + Connection.Base.By).ToString()
        SetConnection()
        DrawBasePlate(False)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Right-bottom corner: eX = Bx - Y(1) and eY = X(1) - By.
    ''' </summary>
    Private Sub btnRBot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRBot.Click
        If AfterLoad = False Then Exit Sub
        If Connection.Stiffners.GuideLines.NumberItem > 0 Then
            If MsgBox("سخت کننده ها پاک شد", MsgBoxStyle.OkOnly) = MsgBoxResult.Ok Then
                Connection.Stiffners.ClearStiffners()
            End If
        End If
        txteX.Text = "0"
        txteY.Text = "0"
        SetConnection()
        txteX.Text = (-Connection.Stiffners.MainGuideLines.Y(1) + Connection.Base.Bx).ToString()
        txteY.Text = (Connection.Stiffners.MainGuideLines.X(1) - Connection.Base.By).ToString()
        SetConnection()
        DrawBasePlate(False)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Left-top corner: eX = Y(1) - Bx and eY = By - X(1).
    ''' </summary>
    Private Sub btnLTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLTop.Click
        If AfterLoad = False Then Exit Sub
        If Connection.Stiffners.GuideLines.NumberItem > 0 Then
            If MsgBox("سخت کننده ها پاک شد", MsgBoxStyle.OkOnly) = MsgBoxResult.Ok Then
                Connection.Stiffners.ClearStiffners()
            End If
        End If
        txteX.Text = "0"
        txteY.Text = "0"
        SetConnection()
        txteX.Text = (Connection.Stiffners.MainGuideLines.Y(1) - Connection.Base.Bx).ToString()
        txteY.Text = (-Connection.Stiffners.MainGuideLines.X(1) + Connection.Base.By).ToString()
        SetConnection()
        DrawBasePlate(False)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Left-bottom corner: both offsets are negative forms, eX = Y(1) - Bx and eY = X(1) - By.
    ''' </summary>
    Private Sub btnLBot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLBot.Click
        If AfterLoad = False Then Exit Sub
        If Connection.Stiffners.GuideLines.NumberItem > 0 Then
            If MsgBox("سخت کننده ها پاک شد", MsgBoxStyle.OkOnly) = MsgBoxResult.Ok Then
                Connection.Stiffners.ClearStiffners()
            End If
        End If
        txteX.Text = "0"
        txteY.Text = "0"
        SetConnection()
        txteX.Text = (Connection.Stiffners.MainGuideLines.Y(1) - Connection.Base.Bx).ToString()
        txteY.Text = (Connection.Stiffners.MainGuideLines.X(1) - Connection.Base.By).ToString()
        SetConnection()
        DrawBasePlate(False)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Saves a fixed 407 by 407 pixel desktop region, offset 38 and 108 pixels from the form's
    ''' top-left corner, as desktopregion.png in the user's temp folder. Moving the controls inside
    ''' the form would misalign this capture.
    ''' </summary>
    Private Sub CaptureScreen()
        Dim scrc As New ScreenShot.ScreenCapture
        Dim img As Image
        Dim img2 As Image
        img2 = scrc.CaptureWindow(Me.Handle)
        img = scrc.CaptureScreen()
        Dim imgtest As Bitmap = scrc.CaptureDeskTopRectangle(New Rectangle(Me.Location.X + 38, Me.Location.Y + 108, 407, 407), 407, 407)
        imgtest.Save(IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "desktopregion.png"), System.Drawing.Imaging.ImageFormat.Png)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Loads forces from a spreadsheet. The chosen workbook is opened through Excel interop into
    ''' the xlApp and xlWorkBook fields before LoadForce_ETABS runs. The load grid is then refilled
    ''' and the second page of TabControl2 is shown. Any exception along the way ends in the same
    ''' single message.
    ''' </summary>
    Private Sub btnETABSLoading_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnETABSLoading.Click
        Try
            'Parameters
            OpenFileDialog1.Title = "باز کردن فایل اکسل"
            OpenFileDialog1.Filter = "ETABS Database files (*.xls;*.xlsx)|*.xls;*.xlsx|All files (*.*)|*.*"
            OpenFileDialog1.FilterIndex = 1
            OpenFileDialog1.FileName = "Choose a file"
            'ShowDialog
            Dim dr As DialogResult = OpenFileDialog1.ShowDialog()
            ' Cancelling returns before an Excel instance is created.
            If dr = DialogResult.Cancel Then Exit Sub

            xlApp = New Microsoft.Office.Interop.Excel.Application
            xlWorkBook = xlApp.Workbooks.Open(OpenFileDialog1.FileName)

            Connection.LoadForce_ETABS()
            FillDataGridLoad()
            TabControl2.SelectedTab = TabControl2.TabPages.Item(1)
        Catch Ex As Exception
            MsgBox("مشکلی در فراخوانی فایل وجود دارد",MsgBoxStyle.OkOnly)
        End Try

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        MsgBox("این قابلیت در نسخه آتی خواهد بود",MsgBoxStyle.OkOnly)
    End Sub

    ''' <summary>
    ''' Whenever the stored run counter is a multiple of 10, a modal frmSerial dialog is shown
    ''' before the counter is incremented. The plate is then drawn so the view is populated on first
    ''' display.
    ''' </summary>
    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If My.Settings.NumberOfRuns Mod 10 = 0 Then
            Dim myform as New frmSerial()
            frmSerial.ShowDialog()
        End If
        My.Settings.NumberOfRuns = My.Settings.NumberOfRuns + 1
        DrawBasePlate(False)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
    End Sub

    ''' <summary>
    ''' Menu item that only switches TabControl1 to its third page.
    ''' </summary>
    Private Sub تحلیلخطاهاToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles تحلیلخطاهاToolStripMenuItem.Click
        TabControl1.SelectedTab = TabControl1.TabPages.Item(2)
    End Sub

    ''' <summary>
    ''' SetConnection runs first so model generation uses the current form inputs; the load check
    ''' runs before Generate.
    ''' </summary>
    Private Sub تولیدمدلاجزاءمحدودToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles تولیدمدلاجزاءمحدودToolStripMenuItem.Click
        SetConnection()
        Connection.CheckLoadIsSpecial()
        Connection.SAPModelling.Generate()
    End Sub

    ''' <summary>
    ''' Switches TabControl1 to its fourth page.
    ''' </summary>
    Private Sub تحلیلتنشفشاریبتنToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles تحلیلتنشفشاریبتنToolStripMenuItem.Click
        TabControl1.SelectedTab = TabControl1.TabPages.Item(3)
    End Sub

    Private Sub نمایشگزارشToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles نمایشگزارشToolStripMenuItem.Click
        ' Starting from Nothing lets the Catch block tell whether the progress form was ever
        ' created before closing it.
        Dim frm As frmMeshing = Nothing
        Try
            ' frm stays open only while WriteDoc runs, and is closed when it fails.
            frm = New frmMeshing(4)
            frm.Show()
            WriteDoc()
            frm.Close()
        Catch Ex As Exception
            If frm IsNot Nothing Then frm.Close()
            MsgBox("خطايي در ساخت گزارش رخ داد") : Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Opens the product website through the shell's default handler for the address.
    ''' </summary>
    Private Sub وبسایتنرمافزارToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles وبسایتنرمافزارToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://www.software.example")
    End Sub

    Private Sub یادداشتهایفنیToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles یادداشتهایفنیToolStripMenuItem1.Click
        Try
            ' A bare file name is resolved against the process's current working directory and
            ' opened with the associated viewer; if the file is missing, Process.Start throws and
            ' the message is shown instead.
            Dim path = "documentation.pdf"
            System.Diagnostics.Process.Start(path)
        Catch ex As Exception
            MsgBox("یادداشت های فنی موجود نیست") : Exit Sub
        End Try
    End Sub

    Private Sub راهنماینرمافزارToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles راهنماینرمافزارToolStripMenuItem1.Click
        Try
            ' Same lookup as the technical notes item, for the help file.
            Dim path = "Help.pdf"
            System.Diagnostics.Process.Start(path)
        Catch ex As Exception
            MsgBox("راهنما موجود نیست") : Exit Sub
        End Try
    End Sub

    Private Sub دربارهنرمافزارToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles دربارهنرمافزارToolStripMenuItem1.Click
        ' The About window is shown modeless, so the main form stays usable.
        Dim about As New About
        about.Show()
    End Sub

    ''' <summary>
    ''' Non-numeric text is replaced with 0. That assignment raises TextChanged again, and the
    ''' nested call passes the check and recomputes and redraws. The outer call then continues and
    ''' does the same again, so a bad entry triggers two recomputes.
    ''' </summary>
    Private Sub txthBolt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txthBolt.TextChanged
        If AfterLoad = False Then Exit Sub
        If IsNumeric(txthBolt.Text) = False Then
            txthBolt.Text = 0
            txthBolt.Focus()
        End If
        SetConnection()
        DrawBasePlate(False)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim My_Sum As Double = 0.0

    End Sub

End Class
