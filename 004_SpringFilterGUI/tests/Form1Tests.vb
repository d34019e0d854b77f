Imports System.IO
Imports System.Reflection
Imports SpringFilterGUI
Imports Xunit
Imports ZedGraph

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class Form1Tests
    ''' <summary>
    ''' Five folders up from the test output is the folder that holds all the projects, where the
    ''' built GUI and the helper program folder are found.
    ''' </summary>
    Private Shared ReadOnly root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", ".."))
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "springfilter-tests-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' xUnit constructs the class once per test, so every test starts with a fresh form and an
    ''' empty dialogTexts.
    ''' </summary>
    Private ReadOnly form As New Form1()
    ''' <summary>
    ''' Filled by AnswerNextDialog with every string field of each dialog it answers, so a test can
    ''' check a message after the dialog has closed.
    ''' </summary>
    Private ReadOnly dialogTexts As New List(Of String)

    ''' <summary>
    ''' Two springs, L1 and L2, over three time steps. L2 gives both the largest |U| (0.02 at t 0.1,
    ''' against L1's 0.015) and the largest |F| (9, against 7), and the last time is 0.2.
    ''' </summary>
    Private Const Links As String =
        "Time;U1-L1;F1-L1;U1-L2;F1-L2;" & vbLf &
        "0;0;0;0;0;" & vbLf &
        "0.1;0.01;5;-0.02;-9;" & vbLf &
        "0.2;0.015;7;0.01;4;" & vbLf

    ''' <summary>
    ''' A job with two SPRING2 elements, 11 and 12, of stiffness 150 and 80, driven by the SHAKE
    ''' amplitude on nodes 2 and 3.
    ''' </summary>
    Private Const Inp As String =
        "*Heading" & vbLf & "*Node" & vbLf & "1, 0., 0., 0." & vbLf & "2, 0., 0., 1." & vbLf & "3, 1., 0., 1." & vbLf &
        "*Element, type=SPRING2, elset=SPRA" & vbLf & "11, 1, 2" & vbLf &
        "*Element, type=SPRING2, elset=SPRB" & vbLf & "12, 2, 3" & vbLf &
        "*Spring, elset=SPRA" & vbLf & "1, 1" & vbLf & "150." & vbLf &
        "*Spring, elset=SPRB" & vbLf & "1, 1" & vbLf & "80." & vbLf &
        "*Amplitude, name=SHAKE" & vbLf & "0., 0., 0.1, 0.004, 0.2, -0.006" & vbLf &
        "*Boundary, amplitude=SHAKE" & vbLf & "2, 1, 1, 1." & vbLf & "3, 1, 1, 2.5" & vbLf

    Public Sub New()
        Directory.CreateDirectory(dir)
    End Sub

    Private Function Write(ByVal name As String, ByVal text As String) As String
        Dim file As String = Path.Combine(dir, name)
        IO.File.WriteAllText(file, text)
        Return file
    End Function

    ''' <summary>
    ''' Searches the whole control tree and takes the first match, so the names used must be unique
    ''' within the form.
    ''' </summary>
    Private Function Ctl(Of T As Control)(ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    Private Function Txt(ByVal name As String) As String
        Return form.Controls.Find(name, True)(0).Text
    End Function

    ''' <summary>
    ''' Calls a private handler by reflection. With no arguments it passes (form, EventArgs.Empty),
    ''' the pair a click handler expects.
    ''' </summary>
    Private Sub Handler(ByVal name As String, ParamArray args() As Object)
        GetType(Form1).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, If(args.Length = 0, {form, EventArgs.Empty}, args))
    End Sub

    Private Sub Drop(ByVal file As String)
        ' Acts as if one file were dropped onto the spring list, with every drag effect allowed.
        Handler("listb_DragDrop", form, New DragEventArgs(New DataObject(DataFormats.FileDrop, {file}), 0, 0, 0, DragDropEffects.All, DragDropEffects.All))
    End Sub

    ''' <summary>Answers the modal window the next action opens: its No button, or closes it.</summary>
    Private Sub AnswerNextDialog(Optional ByVal answer As Action(Of Form) = Nothing)
        ' A modal dialog blocks the test inside the handler call, so a WinForms timer, which ticks
        ' on that dialog's message loop, answers it. Every 200 ms it looks for an open form other
        ' than the main one; when it finds one it stops and handles it.
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                    If f Is form Then Continue For
                    timer.Stop()
                    ' Strings are recorded before the answer closes the dialog, since its fields
                    ' are gone after that.
                    For Each field As FieldInfo In f.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance)
                        If field.FieldType Is GetType(String) Then dialogTexts.Add(CStr(field.GetValue(f)))
                    Next
                    If answer IsNot Nothing Then
                        answer(f)
                    Else
                        ' The No button is found by its text with the "&" mnemonic removed. If the
                        ' dialog has no such button, it is simply closed.
                        Dim no As Control() = f.Controls.Cast(Of Control)().Where(Function(c) c.Text.Replace("&", "") = "No").ToArray()
                        If no.Length > 0 Then CType(no(0), Button).PerformClick() Else f.Close()
                    End If
                Next
            End Sub
        timer.Start()
    End Sub

    <Fact>
    Public Sub StartsOnTheCommandLineFile()
        Dim csv As String = Write("t-LINKS.csv", Links)
        Dim exe As String = Path.Combine(root, "004_SpringFilterGUI", "src", "bin", "Debug", "net48", "SpringFilterGUI.exe")
        ' Starts the built GUI on "<csv> hide 0". The test passes if the process is still running
        ' after 6 s, and it is killed then.
        Dim p As Process = Process.Start(New ProcessStartInfo("mono", """" & exe & """ """ & csv & """ hide 0") With {.UseShellExecute = False})
        Dim exited As Boolean = p.WaitForExit(6000)
        If Not exited Then p.Kill()
        Assert.False(exited)
    End Sub

    <Fact>
    Public Sub DroppedCsvListsSpringsMaximaAndLastTime()
        Drop(Write("t-LINKS.csv", Links))
        ' Only the force columns are listed as springs, one per link.
        Assert.Equal({"F1-L1", "F1-L2"}, Ctl(Of ListBox)("listb").Items.Cast(Of String)().ToArray())
        ' From the data: max |U| 0.02 and max |F| 9 both come from F1-L2, the last time is 0.2,
        ' and two springs are counted.
        Assert.Equal({"0.02", "F1-L2", "9", "F1-L2", "0.2", "2"},
                     {Txt("allmaxX"), Txt("sprDmax"), Txt("allmaxY"), Txt("sprFmax"), Txt("timeMax"), Txt("totmolle")})
    End Sub

    <Fact>
    Public Sub UnreadableCellGivesTheReadersMessage()
        AnswerNextDialog()
        ' The U cell of the only row holds "x". The reader's message must begin "readCSV - " and
        ' name the spring whose column failed.
        form.readCSV(Write("bad.csv", "Time;U1-L1;F1-L1;" & vbLf & "0.1;x;5;" & vbLf))
        Assert.Contains(dialogTexts, Function(t) t IsNot Nothing AndAlso t.StartsWith("readCSV - ") AndAlso t.Contains("F1-L1"))
    End Sub

    Private Sub LoadAndSelect(ByVal index As Integer)
        Drop(Write("t-LINKS.csv", Links))
        Ctl(Of ListBox)("listb").SelectedIndex = index
    End Sub

    <Fact>
    Public Sub SelectedSpringIsPlotted()
        LoadAndSelect(1)
        Dim zgc As ZedGraphControl = Ctl(Of ZedGraphControl)("zgc1")
        ' One point per time step (0, 0.1, 0.2) of spring L2.
        Assert.Equal(3, zgc.GraphPane.CurveList(0).Points.Count)
        Assert.Equal("Spring F1-L2", zgc.GraphPane.Title.Text)
        Assert.Equal({"0.02", "9"}, {Txt("maxX"), Txt("maxY")})
        ' L2's smallest U is -0.02, and -0.02 × 1.2 gives the expected axis minimum of -0.024.
        Assert.Equal(-0.024, zgc.GraphPane.XAxis.Scale.Min, 5)
    End Sub

    <Fact>
    Public Sub ResizeRestoresTheSpringsLimits()
        LoadAndSelect(1)
        Dim zgc As ZedGraphControl = Ctl(Of ZedGraphControl)("zgc1")
        ' The Y limit is overwritten so the resize button has something to restore. The expected
        ' 4.8 is L2's largest force, 4, × 1.2.
        zgc.GraphPane.YAxis.Scale.Max = 100
        Handler("Button1_Click")
        Assert.Equal(4.8, zgc.GraphPane.YAxis.Scale.Max, 5)
    End Sub

    <Fact>
    Public Sub GoMarksTheTypedTimeAndDelRemovesIt()
        LoadAndSelect(1)
        ' At t 0.1, L2's point is (-0.02, -9). Go shows it in xval/yval and adds a second curve
        ' holding the marker, and Button2_Click_1 removes that curve again.
        Ctl(Of TextBox)("timesel").Text = "0.1"
        Handler("findtime_event")
        Dim zgc As ZedGraphControl = Ctl(Of ZedGraphControl)("zgc1")
        Assert.Equal({"-0.02", "-9"}, {Ctl(Of TextBox)("xval").Text, Ctl(Of TextBox)("yval").Text})
        Assert.Equal(2, zgc.GraphPane.CurveList.Count)
        Handler("Button2_Click_1")
        Assert.Equal(1, zgc.GraphPane.CurveList.Count)
    End Sub

    <Fact>
    Public Sub GoWithTheFirstTimeMarksItsPoint()
        LoadAndSelect(1)
        ' Time 0 is the first row, and it still has to be found and marked with one point.
        Ctl(Of TextBox)("timesel").Text = "0"
        Handler("findtime_event")
        Assert.Equal(1, Ctl(Of ZedGraphControl)("zgc1").GraphPane.CurveList(1).Points.Count)
    End Sub

    <Fact>
    Public Sub GoWithTextThatIsNoTimeMarksNothing()
        LoadAndSelect(1)
        ' Text that does not parse as a time still leaves the marker curve in place, but with no
        ' points.
        Ctl(Of TextBox)("timesel").Text = "abc"
        Handler("findtime_event")
        Assert.Equal(0, Ctl(Of ZedGraphControl)("zgc1").GraphPane.CurveList(1).Points.Count)
    End Sub

    <Fact>
    Public Sub FindSelectsTheSpring()
        LoadAndSelect(1)
        ' Typing only the link part "L1" selects F1-L1, which is at index 0.
        Ctl(Of TextBox)("sprnum").Text = "L1"
        Handler("findbutt_Click")
        Assert.Equal(0, Ctl(Of ListBox)("listb").SelectedIndex)
    End Sub

    <Fact>
    Public Sub ExtractSeriesWritesThePlottedPoints()
        LoadAndSelect(0)
        AnswerNextDialog()
        Handler("extrCSV_Click")
        ' The file name is the CSV's base name plus "_spring_" and the spring name. It holds a
        ' "U;F" header and then the plotted points in time order.
        Assert.Equal({"U;F", "0;0", "0.01;5", "0.015;7"}, IO.File.ReadAllLines(Path.Combine(dir, "t-LINKS_spring_F1-L1.csv")))
    End Sub

    <Fact>
    Public Sub ExportSavesThePlotImage()
        LoadAndSelect(0)
        Dim target As String = Path.Combine(dir, "plot.bmp")
        ' Types the name into the save dialog and presses its Save button.
        Dim dialog As Object = GetType(Form1).GetProperty("saveimage", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
        ' fileNameComboBox and openSaveButton are private fields of the runtime's FileDialog,
        ' reached by reflection on the dialog object the form uses.
        AnswerNextDialog(Sub(f)
                             Dim field As Func(Of String, Control) = Function(n) CType(GetType(FileDialog).GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog), Control)
                             field("fileNameComboBox").Text = target
                             CType(field("openSaveButton"), Button).PerformClick()
                         End Sub)
        Handler("Button2_Click")
        ' Loading the saved file as an image and finding a positive width shows that a readable
        ' image was written.
        Assert.True(Drawing.Image.FromFile(target).Width > 0)
    End Sub

    <Fact>
    Public Sub ExtractBeforeAnyFileDoesNothing()
        ' With no file loaded, extracting must write nothing to the folder.
        Handler("extrCSV_Click")
        Assert.Empty(Directory.GetFiles(dir))
    End Sub

    <Fact>
    Public Sub CancelledExportKeepsTheEarlierImage()
        LoadAndSelect(0)
        Dim target As String = Path.Combine(dir, "plot.bmp")
        Dim dialog As SaveFileDialog = CType(GetType(Form1).GetProperty("saveimage", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), SaveFileDialog)
        ' The name an earlier save left in the dialog; Cancel is pressed this time.
        dialog.FileName = target
        AnswerNextDialog(Sub(f) CType(GetType(FileDialog).GetField("cancelButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog), Button).PerformClick())
        Handler("Button2_Click")
        ' Cancel must not save, even though the dialog still holds a file name from before.
        Assert.False(IO.File.Exists(target))
    End Sub

    ''' <summary>
    ''' Puts the helper program folder first on PATH. The StartsWith check keeps repeated tests in
    ''' the same process from adding it again.
    ''' </summary>
    Private Sub WithAbaqusOnPath()
        Dim abaqus As String = Path.Combine(root, "stubs", "Abaqus")
        If Not Environment.GetEnvironmentVariable("PATH").StartsWith(abaqus) Then
            Environment.SetEnvironmentVariable("PATH", abaqus & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        End If
    End Sub

    <Fact>
    Public Sub InpJobIsFilteredThroughAbaqus()
        WithAbaqusOnPath()
        Drop(Write("shake.inp", Inp))
        ' For an input job, springs are listed by element number rather than by column name.
        Assert.Equal({"11", "12"}, Ctl(Of ListBox)("listb").Items.Cast(Of String)().ToArray())
        ' The last time shown is that of the springs file the filter left beside the job.
        Assert.Equal(IO.File.ReadAllLines(Path.Combine(dir, "shake_SPRINGS.CSV")).Last().Split(";"c)(0), Txt("timeMax"))
    End Sub

    <Fact>
    Public Sub ExtractSeriesOfAnInpJobRunsTheSdvProgram()
        WithAbaqusOnPath()
        Drop(Write("shake.inp", Inp))
        Ctl(Of ListBox)("listb").SelectedIndex = 1
        AnswerNextDialog()
        Handler("extrCSV_Click")
        ' The element number of the selected spring (12) becomes part of the output name
        ' shake_SDV_12.csv.
        Assert.True(IO.File.Exists(Path.Combine(dir, "shake_SDV_12.csv")))
    End Sub

    <Fact>
    Public Sub ExtractOfAComboJobBeforePickingASpringDoesNothing()
        WithAbaqusOnPath()
        ' With combo checked and no spring picked after the drop, extract must produce no SDV
        ' file.
        Ctl(Of CheckBox)("comboc").Checked = True
        Drop(Write("shake.inp", Inp))
        Handler("extrCSV_Click")
        Assert.Empty(Directory.GetFiles(dir, "*_SDV_*"))
    End Sub

    <Fact>
    Public Sub ExtractAfterStartingOnAFileNameWritesBesideTheFile()
        ' Starts the form on the command line "t-LINKS.csv hide 0" from the file's folder.
        Dim app As Object = GetType(Form1).Assembly.GetType("SpringFilterGUI.My.MyProject").GetProperty("Application", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        ' CommandLineArgs cannot be set, so the private InternalCommandLine setter is used to give
        ' the form a command line. The old arguments are kept so Finally can put them back.
        Dim commandLine As PropertyInfo = app.GetType().GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim oldArgs As Object = app.CommandLineArgs
        Dim oldDir As String = Environment.CurrentDirectory
        Try
            Write("t-LINKS.csv", Links)
            ' The command line gives only a relative file name, so the current folder must be the
            ' test folder for the form to find the file and for the extracted series to land
            ' beside it.
            Environment.CurrentDirectory = dir
            commandLine.SetValue(app, New ObjectModel.ReadOnlyCollection(Of String)({"t-LINKS.csv", "hide", "0"}))
            ' Showing the form runs its load code, which reads the command line set above.
            form.Show()
            Ctl(Of ListBox)("listb").SelectedIndex = 0
            AnswerNextDialog()
            Handler("extrCSV_Click")
            Assert.True(IO.File.Exists(Path.Combine(dir, "t-LINKS_spring_F1-L1.csv")))
        Finally
            Environment.CurrentDirectory = oldDir
            commandLine.SetValue(app, oldArgs)
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CommandLineCsvReadsDotDecimalsUnderACommaCulture()
        ' Starts the form on the command line "<file> hide" with the thread in a comma-decimal culture.
        Dim app As Object = GetType(Form1).Assembly.GetType("SpringFilterGUI.My.MyProject").GetProperty("Application", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim commandLine As PropertyInfo = app.GetType().GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim oldArgs As Object = app.CommandLineArgs
        Dim oldCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Try
            commandLine.SetValue(app, New ObjectModel.ReadOnlyCollection(Of String)({Write("t-LINKS.csv", Links), "hide"}))
            ' The culture is switched after the file is written and before Show, so the form reads
            ' "0.02" under de-DE rules. The expected results are still the dot-decimal values.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            form.Show()
            Assert.Equal({"0.02", "9", "0.2"}, {Txt("allmaxX"), Txt("allmaxY"), Txt("timeMax")})
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            commandLine.SetValue(app, oldArgs)
            form.Close()
        End Try
    End Sub
End Class
