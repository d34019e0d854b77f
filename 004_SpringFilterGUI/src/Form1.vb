' Loads spring force–displacement series from a semicolon-separated CSV, or from a CSV produced by
' running an external helper on an .inp input, and plots the selected spring with ZedGraph. Every
' load path (drag-drop, command line, external run) ends in readCSV. readCSV fills the tabelle
' dictionary and the list box and records one time per data row in timeSerie. Selecting a spring
' copies its points into the shared list, which resizeplot scales, CreateGraph draws and the
' export button writes out. Form1_Load sets a "." decimal culture first, so CDbl parsing and
' number-to-text output depend on it.
Imports ZedGraph
Public Class Form1

    ''' <summary>
    ''' Spring name to its series; readCSV and readCSV2 add entries, drag-drop and molleinp clear
    ''' it.
    ''' </summary>
    Dim tabelle As New Dictionary(Of String, serie)
    ''' <summary>
    ''' Spring names stored as both key and value; its Count sets how many pairs each data row is
    ''' read for, and Add throws on a repeated name.
    ''' </summary>
    Dim mollel As New Dictionary(Of String, String)
    ''' <summary>
    ''' Points of the currently plotted spring, shared by resizeplot, the redraw button and the CSV
    ''' export, so all of them act on the last selection.
    ''' </summary>
    Dim list As New PointPairList
    ''' <summary>
    ''' Full path of the last loaded file; the extract button uses its folder and base name to build
    ''' output names.
    ''' </summary>
    Dim fileinpg As String
    Dim titolo As String = "SpringFilter GUI v2.1 - J. Doe 2010-2013"
    ''' <summary>
    ''' When True, reselecting a spring also marks the point at the time typed in timesel.
    ''' </summary>
    Dim timeActive As Boolean = False
    ''' <summary>
    ''' One entry per data row, in row order, so index a is meant to match point a of every spring.
    ''' </summary>
    Dim timeSerie As New List(Of Double)

    ''' <summary>
    ''' Adds a curve without clearing the pane, so calling it twice overlays curves; callers clear
    ''' CurveList first when they need a fresh plot.
    ''' </summary>
    Private Sub CreateGraph(ByVal zgc As ZedGraphControl, ByVal list As PointPairList, ByVal title As String, ByVal xtit As String, ByVal ytit As String, Optional ByVal punti As Boolean = False)
        ' get a reference to the GraphPane 
        Dim myPane As GraphPane = zgc.GraphPane

        '------------------------------------------------- TITLES 
        ' Set the Titles 
        myPane.Title.Text = title
        myPane.XAxis.Title.Text = xtit
        myPane.YAxis.Title.Text = ytit
        myPane.Legend.IsVisible = False

        '------------------------------------------------- CURVE ITEM 
        Dim myCurve As LineItem = myPane.AddCurve(title, list, System.Drawing.Color.Blue, SymbolType.None)

        ' Marker mode draws red circles, used to highlight the single point picked by time over
        ' the plain blue line.
        If punti = True Then
            myCurve.Symbol.Type = SymbolType.Circle
            myCurve.Symbol.Fill = New Fill(Color.Red)
        End If

        myPane.Chart.Fill = New Fill(Color.White)
        myPane.Fill = New Fill(Color.White)

        'Calculate the Axis Scale Ranges 
        zgc.AxisChange()

        ' Force a re-draw 
        zgc.Refresh()

    End Sub

    ''' <summary>
    ''' Rebuilds list from the selected spring, tracks the largest absolute X and Y for the max
    ''' boxes, then plots; errors while copying points show a message and plotting goes on with what
    ''' was copied.
    ''' </summary>
    Private Sub listb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listb.SelectedIndexChanged
        If listb.SelectedIndex <> -1 Then
            ' Clearing here, then adding in CreateGraph, keeps only one spring curve on screen.
            zgc1.GraphPane.CurveList.Clear()
            Dim valmaxX As Double = 0
            Dim valmaxY As Double = 0
            list.Clear()
            Dim r As String = listb.SelectedItem
            Try
                For i As Integer = 0 To tabelle(r).vX.Count - 1
                    list.Add(tabelle(r).vX(i), tabelle(r).vY(i))
                    valmaxX = Math.Max(Math.Abs(tabelle(r).vX(i)), valmaxX)
                    valmaxY = Math.Max(Math.Abs(tabelle(r).vY(i)), valmaxY)
                Next
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            resizeplot()

            CreateGraph(zgc1, list, "Spring " & listb.Items(listb.SelectedIndex), "Disp", "Force")

            ' The highlighted point is drawn as a second curve on top of the full one, using the
            ' row index found in timeSerie to index vX and vY.
            If timeActive = True Then
                Dim tslist As New PointPairList
                For a As Integer = 0 To timeSerie.Count - 1
                    ' Exact equality against the typed text, so the value entered must match a
                    ' stored time exactly; text that is not a number matches none.
                    If IsNumeric(timesel.Text) AndAlso timeSerie(a) = timesel.Text Then
                        tslist.Add(tabelle(r).vX(a), tabelle(r).vY(a))
                        xval.Text = tabelle(r).vX(a)
                        yval.Text = tabelle(r).vY(a)
                        Exit For
                    End If
                Next
                CreateGraph(zgc1, tslist, "Spring " & listb.Items(listb.SelectedIndex), "Disp", "Force", True)
            End If

            ' Rounded to 10 decimals so the text boxes show no long binary tails.
            maxX.Text = Math.Round(valmaxX, 10)
            maxY.Text = Math.Round(valmaxY, 10)

        End If
    End Sub

    ''' <summary>
    ''' Accepts only file drops so the list box can take a dragged file.
    ''' </summary>
    Private Sub fileconv_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles listb.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub

    Private Sub listb_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles listb.DragDrop
        Me.Cursor = Cursors.WaitCursor
        Me.Refresh()
        zgc1.GraphPane.CurveList.Clear()
        Dim str As String
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim dragfiles() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
            ' Only the first dropped file is loaded; the rest are ignored.
            str = dragfiles(0)
            fileinpg = str
            listb.Items.Clear()
            tabelle.Clear()
            Me.Text = titolo & " - " & IO.Path.GetFileName(str)

            ' Extension is checked in lower or upper case only; other files clear the view and
            ' load nothing.
            If IO.Path.GetExtension(str) = ".csv" Or IO.Path.GetExtension(str) = ".CSV" Then
                readCSV(str)
            ElseIf IO.Path.GetExtension(str) = ".inp" Or IO.Path.GetExtension(str) = ".INP" Then
                molleinp(str)
            End If


        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Header layout: column 0 then pairs of columns, where the second column of each pair holds
    ''' the spring name (index 2a+2); data rows hold time at 0 and X, Y at 1+2a and 2+2a.
    ''' </summary>
    Public Sub readCSV(ByVal filename As String)
        Dim lettore As New IO.StreamReader(filename)
        Dim number_spr As Integer
        Dim splitter As String = ";"
        ' Not read afterwards.
        Dim linee(10000) As String
        Dim colonne() As String = lettore.ReadLine.Split(splitter.ToCharArray, StringSplitOptions.None)
        ' Columns from a later "Time" header on are dropped by keeping only indexes 0 to c-1.
        For c As Integer = 1 To colonne.Length - 1
            If colonne(c) = "Time" Then
                ReDim Preserve colonne(c - 1)
                Exit For
            End If
        Next
        ' A trailing ";" on the header gives an empty last field, removed so it isn't counted as a
        ' column.
        If colonne(colonne.Length - 1) = "" Then ReDim Preserve colonne(colonne.Length - 2)

        timeSerie.Clear()

        ' Example: header "T;A;A;B;B;" splits to 6 fields, 5 after the trim, so (5-1)/2 = 2
        ' springs named "A" and "B". CInt rounds halves to even, so 4 fields give 1.5 and then 2.
        number_spr = CInt((colonne.Length - 1) / 2)
        mollel.Clear()
        For a As Integer = 0 To number_spr - 1
            Try
                ' A repeated name makes Add throw; the catch stops the loop, so later springs in
                ' the header are not registered.
                mollel.Add(colonne(2 * a + 2), colonne(2 * a + 2))
                listb.Items.Add(colonne((2 * a) + 2))
                Dim s As New serie
                s.num = colonne(2 * a + 2)
                tabelle.Add(s.num, s)
            Catch ex As Exception
                MsgBox("readCSV - " & ex.Message)
                Exit For
            End Try
        Next
 
        Do While lettore.Peek() <> -1
            ' Empty fields are removed here, so a blank cell shifts the later values left.
            Dim linee2() As String = lettore.ReadLine.Split(splitter.ToCharArray, StringSplitOptions.RemoveEmptyEntries)
            Try
                ' A non-numeric first field is skipped silently and adds no time entry.
                timeSerie.Add(CDbl(linee2(0)))
            Catch ex As Exception

            End Try
            For a As Integer = 0 To mollel.Count - 1
                Try
                    ' Rows shorter than two values per spring are skipped for all springs, keeping
                    ' vX and vY the same length.
                    If linee2.Length >= mollel.Count * 2 Then
                        tabelle(colonne(2 + a * 2)).vX.Add(CDbl(linee2(1 + a * 2)))
                        tabelle(colonne(2 + a * 2)).vY.Add(CDbl(linee2(1 + a * 2 + 1)))
                    End If
                Catch ex As Exception
                    MsgBox("readCSV - " & ex.Message & " " & colonne(2 + a * 2) & vbCrLf & a & " su" & vbCrLf & linee2(1 + a * 2).Length)
                End Try
            Next
        Loop
        lettore.Close()

        'INIZIO ricerca deformazione massima
        Try
            Dim maxvalX As String = ""
            Dim maxvalY As String = ""
            Dim tempmaxX As Double = 0
            Dim tempmaxY As Double = 0

            For Each i In tabelle
                For j As Integer = 0 To i.Value.vX.Count - 1
                    ' ">=" makes a tie go to the spring met later in dictionary order.
                    If Math.Abs(i.Value.vX(j)) >= tempmaxX Then
                        tempmaxX = Math.Abs(i.Value.vX(j))
                        maxvalX = i.Key
                    End If
                    If Math.Abs(i.Value.vY(j)) >= tempmaxY Then
                        tempmaxY = Math.Abs(i.Value.vY(j))
                        maxvalY = i.Key
                    End If
                Next
            Next
            allmaxX.Text = tempmaxX
            sprDmax.Text = (maxvalX.Trim)
            allmaxY.Text = tempmaxY
            sprFmax.Text = (maxvalY.Trim)
            ' Shows the last time read; with no data rows the index is -1 and the catch shows the
            ' message.
            timeMax.Text = timeSerie(timeSerie.Count - 1)
            'FINE ricerca deformazione massima

            If comboc.Checked = True Then
                ' In combo mode each spring is counted as two entries, so e.g. 10 entries show as
                ' 5.
                totmolle.Text = tabelle.Count / 2
            Else
                totmolle.Text = tabelle.Count
            End If
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles resizebutt.Click
        ' Redraws the current list with freshly computed axis limits, without rereading the
        ' spring.
        If listb.Items.Count <> 0 And listb.SelectedIndex <> -1 Then
            zgc1.GraphPane.CurveList.Clear()
            resizeplot()
            CreateGraph(zgc1, list, "Spring " & listb.Items(listb.SelectedIndex), "Disp", "Force")
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exportIMG.Click
        Dim myPane As GraphPane = zgc1.GraphPane
        ' Saves the pane image to the path picked in the save dialog.
        If saveimage.ShowDialog() = Windows.Forms.DialogResult.OK Then
            myPane.GetImage().Save(saveimage.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Sets axis limits from list: min and max start at 0 so zero is always in range, the negative
    ''' side is widened to at least 30% of the positive max, and both ends get 20% margin. Example:
    ''' X from 2 to 10 gives Xmin 0, widened to -3, so the axis runs -3.6 to 12.
    ''' </summary>
    Public Sub resizeplot()
        Dim Xmax As Single = 0
        Dim Ymax As Single = 0
        Dim Xmin As Single = 0
        Dim Ymin As Single = 0
        For a As Integer = 0 To list.Count - 1
            Xmax = Math.Max(list(a).X, Xmax)
            Ymax = Math.Max(list(a).Y, Ymax)
            Xmin = Math.Min(list(a).X, Xmin)
            Ymin = Math.Min(list(a).Y, Ymin)
        Next

        If Xmin > 0 Then
            Xmin = 0
        End If

        If Ymin > 0 Then
            Ymin = 0
        End If

        If Math.Abs(Xmin) < (0.3 * Xmax) Then
            Xmin = -0.3 * Xmax
        End If

        If Math.Abs(Ymin) < (0.3 * Ymax) Then
            Ymin = -0.3 * Ymax
        End If

        Dim myPane As GraphPane = zgc1.GraphPane
        myPane.XAxis.Scale.Max = Xmax * 1.2
        myPane.XAxis.Scale.Min = Xmin * 1.2
        myPane.YAxis.Scale.Max = Ymax * 1.2
        myPane.YAxis.Scale.Min = Ymin * 1.2
    End Sub

    ''' <summary>
    ''' The culture must be set before any file is read, because CDbl and number-to-text conversions
    ''' here use the thread culture.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim MyCultureInfo As System.Globalization.CultureInfo
        MyCultureInfo = System.Globalization.CultureInfo.CreateSpecificCulture("en-us")
        MyCultureInfo.NumberFormat.NumberDecimalSeparator = "."
        MyCultureInfo.NumberFormat.NumberGroupSeparator = ""
        System.Threading.Thread.CurrentThread.CurrentCulture = MyCultureInfo

        ' Arguments: file path, then a mode word ("combo" or "hide"), then "1" to select the
        ' 64-bit option.
        If My.Application.CommandLineArgs.Count > 0 Then
            ' Shown first so the form is visible while the file loads.
            Me.Show()

            If My.Application.CommandLineArgs.Count < 2 Then
                MsgBox("Error in command line arguments. The program will exit.")
            Else
                If My.Application.CommandLineArgs(1).ToLower.Trim = "combo" Then
                    comboc.Checked = True
                End If
                If My.Application.CommandLineArgs.Count = 3 Then
                    If My.Application.CommandLineArgs(2).Trim = "1" Then
                        b64.Checked = True
                    End If
                End If
                If My.Application.CommandLineArgs(1).ToLower.Trim = "hide" Then
                    b64.Visible = False
                    comboc.Visible = False
                End If
            End If

            fileinpg = IO.Path.GetFullPath(My.Application.CommandLineArgs(0))
            Me.Cursor = Cursors.WaitCursor
            ' Any extension other than .csv is passed to molleinp.
            If IO.Path.GetExtension(fileinpg).ToLower = ".csv" Then
                readCSV(fileinpg)
            Else
                molleinp(fileinpg)
            End If
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Runs the external command on the input file's folder, waits for it to exit, then reads the
    ''' &lt;name&gt;_SPRINGS.CSV it is expected to write next to the input.
    ''' </summary>
    Public Sub molleinp(ByVal Myfile As String)
        tabelle.Clear()

        Dim myfilo As String
        ' The helper passed to the command depends on combo and 64-bit options, giving four
        ' choices.
        If comboc.Checked = True Then
            myfilo = "Filter_sp_combo.exe"
            If b64.Checked = True Then
                myfilo = "Filter_sp_combo_612_64.exe"
            End If
        Else
            myfilo = "Filter_sp.exe"
            If b64.Checked = True Then
                myfilo = "Filter_sp_612_64.exe"
            End If
        End If
        Dim proc As New Process
        proc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden 'Settaggi iniziali proc e StartInfo
        ' The process-wide current directory is changed to the input folder, which affects later
        ' relative paths too.
        System.IO.Directory.SetCurrentDirectory(IO.Path.GetDirectoryName(Myfile))

        'argomento
        Dim arg As String = " """ & My.Application.Info.DirectoryPath & "\" & myfilo & """ """ & IO.Path.GetDirectoryName(Myfile) & "\" & IO.Path.GetFileNameWithoutExtension(Myfile) & """"

        ' Passes the helper path in quotes and the input base name without folder or extension;
        ' the working directory supplies the folder.
        Dim args As String = " """ & My.Application.Info.DirectoryPath & "\" & myfilo & """ " & IO.Path.GetFileNameWithoutExtension(Myfile)

        proc.StartInfo.FileName = "abaqus"
        ' The 64-bit option also switches the command name.
        If b64.Checked = True Then
            proc.StartInfo.FileName = "abaqus64"
        End If
        proc.StartInfo.Arguments = args
        proc.StartInfo.WorkingDirectory = IO.Path.GetDirectoryName(Myfile)
        proc.Start()
        ' Blocks the UI thread until the external run ends, so the CSV exists before readCSV opens
        ' it.
        proc.WaitForExit()
        proc.Close()

        readCSV(IO.Path.GetDirectoryName(Myfile) & IO.Path.DirectorySeparatorChar & IO.Path.GetFileNameWithoutExtension(Myfile) & "_SPRINGS.CSV")
    End Sub

    Private Sub extrCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles extrSV.Click
        ' Only a path containing lower-case ".inp" runs the external extractor; otherwise the
        ' plotted series of the loaded file is written out.
        If fileinpg <> "" AndAlso fileinpg.Contains(".inp") Then
            If listb.SelectedIndex = -1 Then Exit Sub
            Dim temp As Integer
            ' In combo mode the item's first character is dropped before the number is taken, so
            ' "C12" gives 12.
            If comboc.Checked = True Then
                temp = CInt(listb.SelectedItem.ToString.Substring(1, listb.SelectedItem.ToString.Length - 1))
            Else
                temp = CInt(listb.SelectedItem)
            End If

            Me.Cursor = Cursors.WaitCursor
            Dim myfilo As String = "SDV69.exe"
            If b64.Checked = True Then
                myfilo = "SDV612_64.exe"
            End If
            Dim proc As New Process
            proc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden 'Settaggi iniziali proc e StartInfo
            System.IO.Directory.SetCurrentDirectory(IO.Path.GetDirectoryName(fileinpg))

            ' Argument order: helper path, the fixed value 60, input base name, spring number.
            Dim args As String = " """ & My.Application.Info.DirectoryPath & "\" & myfilo & """ 60 " & IO.Path.GetFileNameWithoutExtension(fileinpg) & " " & temp
            proc.StartInfo.FileName = "abaqus"
            If b64.Checked = True Then
                proc.StartInfo.FileName = "abaqus64"
            End If
            proc.StartInfo.Arguments = args
            proc.StartInfo.WorkingDirectory = IO.Path.GetDirectoryName(fileinpg)
            proc.Start()
            proc.WaitForExit()
            proc.Close()
            Me.Cursor = Cursors.Default
            If MessageBox.Show("CSV file created! Open it?", "Open results?", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                ' Process.Start with a file path opens it with the shell's default program for
                ' .csv.
                Process.Start(IO.Path.GetDirectoryName(fileinpg) & IO.Path.DirectorySeparatorChar & IO.Path.GetFileNameWithoutExtension(fileinpg) & "_SDV_" & temp & ".csv")
            End If
        ElseIf fileinpg <> "" Then
            ' Writes the last plotted points, which match the selected spring only if it was
            ' plotted after selection.
            Dim r As String = listb.SelectedItem
            Dim sw As New IO.StreamWriter(IO.Path.GetDirectoryName(fileinpg) & IO.Path.DirectorySeparatorChar & IO.Path.GetFileNameWithoutExtension(fileinpg) & "_spring_" & r & ".csv", False)
            sw.WriteLine("U;F")
            For i As Integer = 0 To list.Count - 1
                ' Doubles are joined with the culture Form1_Load set, so the decimal mark is ".".
                sw.WriteLine(list(i).X & ";" & list(i).Y)
            Next
            sw.Close()
            If MessageBox.Show("CSV file created! Open it?", "Open results?", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                Process.Start(IO.Path.GetDirectoryName(fileinpg) & IO.Path.DirectorySeparatorChar & IO.Path.GetFileNameWithoutExtension(fileinpg) & "_spring_" & r & ".csv")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Matches by substring, so "1" also matches "10" and "21"; the loop goes on, leaving the last
    ''' match selected.
    ''' </summary>
    Private Sub findbutt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles findbutt.Click
        ' Searching needs at least two items and a non-empty entry other than "0".
        If listb.Items.Count > 1 And sprnum.Text <> "" And sprnum.Text <> "0" Then
            For a As Integer = 0 To listb.Items.Count - 1
                If listb.Items(a).ToString.Contains(sprnum.Text) Then
                    listb.SelectedIndex = a
                    ' Called directly as well as through the SelectedIndexChanged event that
                    ' setting SelectedIndex fires.
                    listb_SelectedIndexChanged(Me, EventArgs.Empty)
                End If
            Next
        End If
    End Sub

    Private Sub sprnum_Return(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles sprnum.KeyPress
        ' Enter in either box acts like pressing its button.
        If e.KeyChar = ChrW(Keys.Enter) Then
            findbutt_Click(Me, EventArgs.Empty)
        End If
    End Sub

    Private Sub timesel_Return(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles timesel.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            findtime_event(Me, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Reads every row first, then uses the first remaining row as header; up to two leading rows
    ''' whose first field is blank are dropped.
    ''' </summary>
    Public Sub readCSV2(ByVal filename As String)
        Dim lettore As New IO.StreamReader(filename)
        Dim number_spr As Integer
        Dim splitter As String = ";"

        Dim datalist As New List(Of String())

        Do While lettore.Peek() <> -1
            datalist.Add(lettore.ReadLine.Split(splitter.ToCharArray, StringSplitOptions.RemoveEmptyEntries))
        Loop
        lettore.Close()

        Dim noheader As Boolean = False
        If Trim(datalist(0)(0)) = "" Then
            datalist.RemoveAt(0)
        End If
        If Trim(datalist(0)(0)) = "" Then
            datalist.RemoveAt(0)
            ' A second blank leading row marks the file as headerless; numbered names are
            ' generated and extraction is disabled.
            noheader = True
        End If

        number_spr = CInt((datalist(0).Length - 1) / 2)
        mollel.Clear()

        If noheader = True Then
            Dim nhead(number_spr) As String
            For a As Integer = 0 To number_spr - 1
                nhead(2 * a - 1) = a
                nhead(2 * a) = a
            Next
            datalist.Insert(0, nhead)
            extrSV.Enabled = False
        End If

        For a As Integer = 0 To number_spr - 1
            Try
                mollel.Add(datalist(0)(2 * a + 2), datalist(0)(2 * a + 2))
                listb.Items.Add(datalist(0)((2 * a) + 2))
                Dim s As New serie
                s.num = datalist(0)(2 * a + 2)
                tabelle.Add(s.num, s)
            Catch ex As Exception
                MsgBox("readCSV - " & ex.Message)
                Exit For
            End Try
        Next

        For Each linee2 In datalist
            For a As Integer = 0 To mollel.Count - 1
                Try
                    If linee2.Length >= mollel.Count * 2 Then
                        ' Each row's own field at 2+2a is used as the dictionary key here.
                        tabelle(linee2(2 + a * 2)).vX.Add(CDbl(linee2(1 + a * 2)))
                        tabelle(linee2(2 + a * 2)).vY.Add(CDbl(linee2(1 + a * 2 + 1)))
                    End If
                Catch ex As Exception
                    MsgBox("readCSV - " & ex.Message & " " & mollel(a) & vbCrLf & a & " su" & vbCrLf & linee2(1 + a * 2).Length)
                End Try
            Next
        Next

        Dim valmaxX As Double = 0
        Dim valmaxY As Double = 0

        For Each s In tabelle
            For a As Integer = 0 To s.Value.vX.Count - 1
                valmaxX = Math.Max(Math.Abs(s.Value.vX(a)), valmaxX)
                valmaxY = Math.Max(Math.Abs(s.Value.vY(a)), valmaxY)
            Next
        Next

        ' Only the overall max values are shown; the per-spring and time boxes are left unchanged.
        allmaxX.Text = CStr(valmaxX)
        allmaxY.Text = CStr(valmaxY)

    End Sub

    ''' <summary>
    ''' One spring's data; vX and vY are filled together so index i in both is one point.
    ''' </summary>
    Public Class serie
        Public num As String
        Public vX As New List(Of Double)
        Public vY As New List(Of Double)
    End Class

    ''' <summary>
    ''' Turns on time marking and redraws the current spring with the point at the typed time.
    ''' </summary>
    Private Sub findtime_event(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        timeActive = True
        listb_SelectedIndexChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Turns off time marking and redraws the plain curve.
        timeActive = False
        listb_SelectedIndexChanged(Me, EventArgs.Empty)
    End Sub
End Class
