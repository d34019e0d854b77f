' Reads the base-plate inputs from the form into the shared Connection model, regenerates its
' geometry, and draws the plate plan in the MyZed chart. Each input handler first checks the
' AfterLoad flag, then replaces text that is not numeric, and then runs SetConnection followed by
' DrawBasePlate. That order matters because the drawing reads only Connection: the plate outline,
' the column point lists, the bolt coordinates and the stiffener lists. Changing plate size,
' offset or column orientation also clears any existing stiffeners. Changing the bolt inputs does
' not.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports ZedGraph

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies every input into Connection in stages: plate, then offsets and orientation with the
    ''' column drawing, then bolts, then stiffeners, then the force, load, material and design
    ''' settings. Each Create call follows the values assigned above it, so a new input belongs
    ''' ahead of the call that comes after it.
    ''' </summary>
    Private Sub SetConnection()
        Try

            ' An empty box is written back as "0" before it is read. The model therefore never
            ' receives an empty string, and the user sees the default in the box.
            If txtBX.Text = "" Then txtBX.Text = "0"
            If txtBY.Text = "" Then txtBY.Text = "0"
            If txttB.Text = "" Then txttB.Text = "0"

            If txteX.Text = "" Then txteX.Text = "0"
            If txteY.Text = "" Then txteY.Text = "0"
            If txtBoltCover.Text = "" Then txtBoltCover.Text = "0"
            If txtBoltNX.Text = "" Then txtBoltNX.Text = "0"
            If txtBoltNY.Text = "" Then txtBoltNY.Text = "0"
            If txthBolt.Text = "" Then txthBolt.Text = "0"
            If cmbBoltDiam.Text = "" Then cmbBoltDiam.Text = "0"

            If txttS.Text = "" Then txttS.Text = "0"
            If txthS.Text = "" Then txthS.Text = "0"
            ' Unlike every other field, an empty column height falls back to a non-zero default
            ' instead of 0.
            If txtHcol.Text = "" Then txtHcol.Text = "3300"

            ' Text is assigned directly to the model properties and converted implicitly. A value
            ' that cannot be converted raises an exception, which the Catch below handles.
            Connection.Base.Bx = txtBX.Text
            Connection.Base.By = txtBY.Text
            Connection.Base.tB = txttB.Text
            Connection.Base.CreateCoordinates()

            Connection.Base.eX = txteX.Text
            Connection.Base.ey = txteY.Text
            ' Only the zero-degree radio is tested here, so the column is treated as non-zero
            ' whenever that button is unchecked.
            If rdoZeroDeg.Checked Then
                Connection.Base.ColumnIsZero = True
            Else
                Connection.Base.ColumnIsZero = False
            End If

            Connection.CreateDrawingColumn()
            Connection.Bolts.Cover = txtBoltCover.Text
            Connection.Bolts.Nx = txtBoltNX.Text
            Connection.Bolts.Ny = txtBoltNY.Text
            Connection.Bolts.H = txthBolt.Text
            Connection.Bolts.Diam = cmbBoltDiam.Text
            ' Row count comes from the numeric up-down, not from a text box, so it needs no
            ' empty-string default.
            Connection.Bolts.RowNumbers = NumRow.Value
            Connection.Bolts.CreateBoltCenters()

            Connection.Stiffners.ts = txttS.Text
            Connection.Stiffners.Hs = txthS.Text
            Connection.Hcol = txtHcol.Text

            Connection.Stiffners.CreateMainGuideLines()
            Connection.Stiffners.CreateGudeLines()
            Connection.Stiffners.CreateStiffners()
            Connection.SetHandyForce()
            Connection.CheckLoadIsSpecial()
            Connection.SetMaterial()
            ' Any state other than ASD checked selects LRFD, so exactly one design type is always
            ' set.
            If rdoASD.Checked Then
                Connection.DesignType = DsignType.ASD
            Else
                Connection.DesignType = DsignType.LRFD
            End If
            If ChkV.Checked Then
                Connection.IsShearConsidered = True
            Else
                Connection.IsShearConsidered = False
            End If
        Catch ex As Exception
            MsgBox("مشکلی در مقدار دهی مدل به وجود آمد")
        End Try
    End Sub
    Private Sub MyZed_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyZed.Load
    End Sub

    ''' <summary>
    ''' Rebuilds the whole chart from Connection on every call: global axes, column axes, column
    ''' outline, numbered bolts, stiffeners and the filled plate outline, all in plate coordinates.
    ''' IsforCol skips the screen capture at the end.
    ''' </summary>
    Private Sub DrawBasePlate(Optional ByVal IsforCol As Boolean = False)
        Try
            Dim mg As New GraphPane
            Dim myPaneList As MasterPane
            ' Curves, graph objects and panes are all cleared first, so repeated calls redraw from
            ' scratch instead of stacking objects.
            MyZed.GraphPane.CurveList.Clear()
            mg = MyZed.GraphPane

            myPaneList = MyZed.MasterPane
            mg.GraphObjList.Clear()
            myPaneList.PaneList.Clear()

            myPaneList.Title.IsVisible = True
            myPaneList.Margin.All = 10
            myPaneList.InnerPaneGap = 10
            myPaneList.Legend.IsVisible = True
            myPaneList.Legend.Border.Style = Drawing2D.DashStyle.DashDot

            myPaneList.Legend.Position = ZedGraph.LegendPos.TopFlushLeft
            myPaneList.Fill = New Fill(Color.White, Color.FromArgb(220, 220, 255), 45)
            mg.Title.Text = "پلان مقطع کف ستون"
            mg.Title.FontSpec.Size = 16
            mg.Legend.IsVisible = False


            myPaneList.Legend.IsVisible = False
            mg.XAxis.MajorGrid.IsVisible = True
            mg.YAxis.MajorGrid.IsVisible = True

            mg.XAxis.MinorGrid.IsVisible = False
            mg.YAxis.MinorGrid.IsVisible = False

            mg.XAxis.Title.Text = "محور X"
            mg.XAxis.Title.FontSpec.Size = 14
            mg.YAxis.Title.Text = "محور Y"
            mg.YAxis.Title.FontSpec.Size = 14

            mg.XAxis.Title.IsVisible = False
            mg.YAxis.Title.IsVisible = False

            myPaneList.Fill = New Fill(Color.White, Color.FromArgb(220, 220, 255), 45)
            mg.Fill = New Fill(Color.White, Color.LightYellow, 45)

            mg.Chart.Fill = New Fill(Color.WhiteSmoke, Color.White, 90)
            mg.BaseDimension = 6
            mg.IsPenWidthScaled = False
            ' With automatic minimums off, the fixed ranges set near the end are kept when
            ' AxisChange runs.
            mg.XAxis.Scale.MinAuto = False
            mg.YAxis.Scale.MinAuto = False

            Dim mBaseList As DrawBaseList
            ReDim mBaseList.Arrow(1)
            ' Global X and Y arrows start at the origin and are each 100 plot units long. Their
            ' labels sit 10 units off the tip, across the arrow.
            mBaseList.Arrow(0) = New ArrowObj(Color.Red, 15, 0, 0, 100, 0)
            mBaseList.Arrow(1) = New ArrowObj(Color.Blue, 15, 0, 0, 0, 100)
            ReDim mBaseList.TextAxis(1)

            mBaseList.TextAxis(0) = New TextObj("X", 100, 10)

            mBaseList.TextAxis(1) = New TextObj("Y", 10, 100)

            mBaseList.TextAxis(0).FontSpec.FontColor = Color.Red
            mBaseList.TextAxis(0).FontSpec.Size = 15
            mBaseList.TextAxis(0).FontSpec.IsBold = True
            mBaseList.TextAxis(0).FontSpec.Border.IsVisible = False

            mBaseList.TextAxis(0).FontSpec.Fill.IsVisible = False

            mBaseList.TextAxis(1).FontSpec.FontColor = Color.Blue
            mBaseList.TextAxis(1).FontSpec.Size = 15
            mBaseList.TextAxis(1).FontSpec.IsBold = True
            mBaseList.TextAxis(1).FontSpec.Border.IsVisible = False
            mBaseList.TextAxis(1).FontSpec.Fill.IsVisible = False

            mg.GraphObjList.Add(mBaseList.Arrow(0))
            mg.GraphObjList.Add(mBaseList.Arrow(1))
            mg.GraphObjList.Add(mBaseList.TextAxis(0))
            mg.GraphObjList.Add(mBaseList.TextAxis(1))

            Dim mColumn As DrawBaseList
            ReDim mColumn.Arrow(1)
            ReDim mColumn.TextAxis(1)
            ' Column axes start at the plate centre shifted by the eccentricity. For example, with
            ' Bx = 400 and eX = 20, the "1" arrow runs from x = 220 to x = 320, at y = By/2 + ey.
            mColumn.Arrow(0) = New ArrowObj(Color.Red, 15, Connection.Base.Bx / 2 + Connection.Base.eX, Connection.Base.By / 2 + Connection.Base.ey, Connection.Base.Bx / 2 + Connection.Base.eX + 100, Connection.Base.By / 2 + Connection.Base.ey)
            mColumn.Arrow(1) = New ArrowObj(Color.Blue, 15, Connection.Base.Bx / 2 + Connection.Base.eX, Connection.Base.By / 2 + Connection.Base.ey, Connection.Base.Bx / 2 + Connection.Base.eX, Connection.Base.By / 2 + Connection.Base.ey + 100)

            mColumn.TextAxis(0) = New TextObj("1", Connection.Base.Bx / 2 + Connection.Base.eX + 100, Connection.Base.By / 2 + Connection.Base.ey + 10)
            mColumn.TextAxis(1) = New TextObj("2", Connection.Base.Bx / 2 + Connection.Base.eX + 10, Connection.Base.By / 2 + Connection.Base.ey + 100)

            mColumn.TextAxis(0).FontSpec.FontColor = Color.Red
            mColumn.TextAxis(0).FontSpec.Size = 15
            mColumn.TextAxis(0).FontSpec.IsBold = True
            mColumn.TextAxis(0).FontSpec.Border.IsVisible = False
            mColumn.TextAxis(0).FontSpec.Fill.IsVisible = False

            mColumn.TextAxis(1).FontSpec.FontColor = Color.Blue
            mColumn.TextAxis(1).FontSpec.Size = 15
            mColumn.TextAxis(1).FontSpec.IsBold = True
            mColumn.TextAxis(1).FontSpec.Border.IsVisible = False
            mColumn.TextAxis(1).FontSpec.Fill.IsVisible = False

            mg.GraphObjList.Add(mColumn.Arrow(0))
            mg.GraphObjList.Add(mColumn.Arrow(1))
            mg.GraphObjList.Add(mColumn.TextAxis(0))
            mg.GraphObjList.Add(mColumn.TextAxis(1))

            If Connection.ColSec.type = Sectype.I Then

                mColumn.MyCurve = mg.AddCurve("", Connection.ColPointLists.List(0), Color.Black, SymbolType.Default)
                mColumn.MyCurve.Line.Width = 10

                mColumn.MyCurve.Line.Color = Color.DarkRed


                mColumn.MyCurve = mg.AddCurve("", Connection.ColPointLists.List(1), Color.Black, SymbolType.Default)
                mColumn.MyCurve.Line.Width = 10

                mColumn.MyCurve.Line.Color = Color.DarkRed


                mColumn.MyCurve = mg.AddCurve("", Connection.ColPointLists.List(2), Color.Black, SymbolType.Default)
                mColumn.MyCurve.Line.Width = 10

                mColumn.MyCurve.Line.Color = Color.DarkRed

            Else

                mColumn.MyCurve = mg.AddCurve("", Connection.ColPointLists.List(0), Color.Black, SymbolType.Default)
                mColumn.MyCurve.Line.Width = 10

                mColumn.MyCurve.Line.Color = Color.DarkRed


                mColumn.MyCurve = mg.AddCurve("", Connection.ColPointLists.List(1), Color.Black, SymbolType.Default)
                mColumn.MyCurve.Line.Width = 10

                mColumn.MyCurve.Line.Color = Color.DarkRed


                mColumn.MyCurve = mg.AddCurve("", Connection.ColPointLists.List(2), Color.Black, SymbolType.Default)
                mColumn.MyCurve.Line.Width = 10

                mColumn.MyCurve.Line.Color = Color.DarkRed


                mColumn.MyCurve = mg.AddCurve("", Connection.ColPointLists.List(3), Color.Black, SymbolType.Default)
                mColumn.MyCurve.Line.Width = 10

                mColumn.MyCurve.Line.Color = Color.DarkRed


            End If


            ' Arrays are sized from Bolts.Number. With zero bolts the upper bound is -1, so the
            ' arrays are empty and the loop does not run.
            Dim mText(Connection.Bolts.Number - 1) As TextObj
            Dim mcurve(Connection.Bolts.Number - 1) As PointPairList
            Dim MyCurve(Connection.Bolts.Number - 1)
            For i = 0 To Connection.Bolts.Number - 1
                mcurve(i) = New PointPairList

                ' Each bolt is its own one-point curve taken from the first coordinate list, so it
                ' appears as a grey circle symbol rather than a connected line.
                mcurve(i).Add(Connection.Bolts.Coord.List(0)(i).X, Connection.Bolts.Coord.List(0)(i).Y)
                MyCurve(i) = mg.AddCurve("", mcurve(i), Color.Black, SymbolType.Circle)
                MyCurve(i).Line.Fill = New ZedGraph.Fill(Color.Gray, Brushes.Gray, 45.0F)
                MyCurve(i).Symbol.Fill = New Fill(Color.Gray)
                MyCurve(i).Symbol.Size = 8.0F
                MyCurve(i).Line.Width = 4
                ' Labels are numbered from 1 and offset 15 units right and up from the bolt
                ' centre. For example, bolt index 0 at (50, 50) gets the label "1" at (65, 65).
                mText(i) = New TextObj((i + 1).ToString, Connection.Bolts.Coord.List(0)(i).X + 15, Connection.Bolts.Coord.List(0)(i).Y + 15)
                mText(i).FontSpec.Border.IsVisible = False
                mText(i).FontSpec.Fill.IsVisible = False
                mText(i).FontSpec.FontColor = Color.Blue
                mText(i).FontSpec.Size = 15
                mText(i).FontSpec.IsBold = True
                mg.GraphObjList.Add(mText(i))
            Next

            Dim mStiffners As DrawBaseList
            ReDim mStiffners.List(0)
            ' X and Y stiffener lists are drawn as separate red curves. Their loop bounds come
            ' from XNumber and YNumber, not from the list lengths.
            For i = 0 To Connection.Stiffners.Stiffners.XNumber - 1
                mStiffners.MyCurve = mg.AddCurve("", Connection.Stiffners.Stiffners.ListX(i), Color.Red, SymbolType.Default)
                mStiffners.MyCurve.Line.Width = 5
                mStiffners.MyCurve.Line.Color = Color.Red
            Next

            For i = 0 To Connection.Stiffners.Stiffners.YNumber - 1
                mStiffners.MyCurve = mg.AddCurve("", Connection.Stiffners.Stiffners.ListY(i), Color.Red, SymbolType.Default)
                mStiffners.MyCurve.Line.Width = 5
                mStiffners.MyCurve.Line.Color = Color.Red
            Next


            ReDim mBaseList.List(0)
            ' The plate outline is added after the column, bolts and stiffeners. It is drawn with
            ' a translucent blue fill below the line.
            mBaseList.List(0) = Connection.Base.Points.List(0)

            mBaseList.MyCurve = mg.AddCurve("", mBaseList.List(0), Color.Black, SymbolType.Default)
            mBaseList.MyCurve.Line.Width = 4
            mBaseList.MyCurve.Line.Color = Color.FromArgb(250, 0, 0, 0)
            mBaseList.MyCurve.Line.Fill = New ZedGraph.Fill(Color.FromArgb(80, 0, 148, 255), Color.FromArgb(0, 148, 255), 90.0F)


            ' Axis ranges are fixed to the plate size, so the view frames the plate from 0 to Bx
            ' and from 0 to By.
            mg.XAxis.Scale.Min = 0
            mg.XAxis.Scale.Max = Connection.Base.Bx

            mg.YAxis.Scale.Min = 0
            mg.YAxis.Scale.Max = Connection.Base.By

            ' The pane list was emptied above, so the pane must be added back here or nothing
            ' would be shown.
            myPaneList.Add(mg)
            Using g As Graphics = Me.CreateGraphics()
                ' A temporary Graphics from the form is needed to lay out the master pane. The
                ' Using block disposes it after the axes are recalculated.
                myPaneList.SetLayout(g, PaneLayout.SingleColumn)
                MyZed.AxisChange()
            End Using
            MyZed.Refresh()

            MyZed.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowOnly
            ' Zooming out resets any user zoom back to the fixed plate ranges set above.
            MyZed.ZoomOutAll(mg)
            If IsforCol = False Then
                CaptureScreen()
            End If
        Catch ex As Exception
            ' Any drawing error, such as a missing point list or bolt coordinate, leaves the chart
            ' partly drawn and shows this message.
            MsgBox("مشکلی در ترسیم به وجود آمد")
        End Try
    End Sub

    ''' <summary>
    ''' Runs only after AfterLoad is set, so the form's initial filling of the boxes does not
    ''' trigger a rebuild.
    ''' </summary>
    Private Sub txtBX_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBX.TextChanged
        If AfterLoad = True Then
            ' When guide lines exist, a notice is shown, and the stiffeners are cleared only if
            ' the box returns OK. A new plate size invalidates the stiffeners.
            If Connection.Stiffners.GuideLines.NumberItem > 0 Then
                If MsgBox("سخت کننده ها پاک شد") = MsgBoxResult.Ok Then
                    Connection.Stiffners.ClearStiffners()
                End If
            End If

            ' IsNumeric is False for empty text as well, so clearing the box also resets it to 0.
            ' Setting Text raises TextChanged again, so the handler runs a nested update with "0"
            ' before this call continues.
            If Not IsNumeric(txtBX.Text) Then
                txtBX.Text = 0
                txtBX.Focus()

            End If

            SetConnection()
            DrawBasePlate()
        End If
    End Sub
    ''' <summary>
    ''' Same flow as the X size: clear stiffeners, reset non-numeric text to 0, then rebuild and
    ''' redraw.
    ''' </summary>
    Private Sub txtBY_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBY.TextChanged
        If AfterLoad = True Then
            If Connection.Stiffners.GuideLines.NumberItem > 0 Then
                If MsgBox("سخت کننده ها پاک شد") = MsgBoxResult.Ok Then
                    Connection.Stiffners.ClearStiffners()
                End If
            End If
            If Not IsNumeric(txtBY.Text) Then
                txtBY.Text = 0
                txtBY.Focus()

            End If
            SetConnection()
            DrawBasePlate()
        End If
    End Sub

    ''' <summary>
    ''' Changing the X eccentricity moves the column axes and clears stiffeners, following the same
    ''' steps as the plate size handlers.
    ''' </summary>
    Private Sub txteX_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txteX.TextChanged
        If AfterLoad = True Then
            If Connection.Stiffners.GuideLines.NumberItem > 0 Then
                If MsgBox("سخت کننده ها پاک شد") = MsgBoxResult.Ok Then
                    Connection.Stiffners.ClearStiffners()
                End If
            End If

            If Not IsNumeric(txteX.Text) Then
                txteX.Text = 0
                txteX.Focus()

            End If
            SetConnection()
            DrawBasePlate()

        End If
    End Sub
    ''' <summary>
    ''' Y eccentricity follows the same clear, validate and redraw steps as the X eccentricity.
    ''' </summary>
    Private Sub txteY_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txteY.TextChanged
        If AfterLoad = True Then
            If Connection.Stiffners.GuideLines.NumberItem > 0 Then
                If MsgBox("سخت کننده ها پاک شد") = MsgBoxResult.Ok Then
                    Connection.Stiffners.ClearStiffners()
                End If
            End If
            If Not IsNumeric(txteY.Text) Then
                txteY.Text = 0
                txteY.Focus()

            End If
            SetConnection()
            DrawBasePlate()
        End If
    End Sub

    ''' <summary>
    ''' Switching between the two orientation radios raises CheckedChanged on both, so one switch
    ''' runs the clear, setup and redraw once per radio.
    ''' </summary>
    Private Sub rdoZeroDeg_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoZeroDeg.CheckedChanged
        If AfterLoad = True Then
            If Connection.Stiffners.GuideLines.NumberItem > 0 Then
                If MsgBox("سخت کننده ها پاک شد") = MsgBoxResult.Ok Then
                    Connection.Stiffners.ClearStiffners()
                End If
            End If
            SetConnection()
            DrawBasePlate()
        End If

    End Sub

    ''' <summary>
    ''' Same flow as the zero-degree radio. Either handler leaves the model consistent, because
    ''' SetConnection reads only rdoZeroDeg.
    ''' </summary>
    Private Sub rdoNineDeg_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoNineDeg.CheckedChanged
        If AfterLoad = True Then
            If Connection.Stiffners.GuideLines.NumberItem > 0 Then
                If MsgBox("سخت کننده ها پاک شد") = MsgBoxResult.Ok Then
                    Connection.Stiffners.ClearStiffners()
                End If
            End If
            SetConnection()
            DrawBasePlate()
        End If
    End Sub

    ''' <summary>
    ''' Bolt inputs do not touch the stiffeners. Non-numeric cover text is reset to 0, which raises
    ''' a nested TextChanged before this update runs.
    ''' </summary>
    Private Sub txtBoltCover_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBoltCover.TextChanged
        If AfterLoad = True Then
            If Not IsNumeric(txtBoltCover.Text) Then
                txtBoltCover.Text = 0
                txtBoltCover.Focus()

            End If
            SetConnection()
            DrawBasePlate()
        End If

    End Sub
    ''' <summary>
    ''' Non-numeric bolt counts are reset to 3 rather than 0. An empty box therefore never reaches
    ''' SetConnection's empty-string default.
    ''' </summary>
    Private Sub txtBoltNX_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBoltNX.TextChanged
        If AfterLoad = True Then
            If Not IsNumeric(txtBoltNX.Text) Then
                txtBoltNX.Text = 3
                txtBoltNX.Focus()

            End If
            SetConnection()
            DrawBasePlate()
        End If

    End Sub
    ''' <summary>
    ''' Same as the X bolt count: invalid or empty text becomes 3, then the model is rebuilt and
    ''' redrawn.
    ''' </summary>
    Private Sub txtBoltNY_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBoltNY.TextChanged
        If AfterLoad = True Then
            If Not IsNumeric(txtBoltNY.Text) Then
                txtBoltNY.Text = 3
                txtBoltNY.Focus()

            End If
            SetConnection()
            DrawBasePlate()
        End If

    End Sub
End Class
