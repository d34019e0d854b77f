Imports System.IO
Imports Xunit

' Each test runs the built sapRunner.exe (Module1.Main reads the process's own command line)
' on a copy of the sample model shipped with the SAP2000v16 stand-in.
Public Class SapRunnerTests
    Implements IDisposable
    ''' <summary>
    ''' xUnit creates a new instance per test, so each test has its own folder and model copy, and
    ''' Dispose deletes them.
    ''' </summary>
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "sapRunnerTests-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Model As String = Path.Combine(Dir, "model.s2k")

    Public Sub New()
        Directory.CreateDirectory(Dir)
        ' The outputs are named from the model path plus "-LINKS.csv" or "-PERIODS.csv", so
        ' working on a copy keeps them out of the shipped sample's folder.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.s2k"), Model)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Dir, True)
    End Sub

    ' Runs sapRunner and gives its output when asked (a viewer it starts would hold the output
    ' open); viewers it started on this folder's files are ended and counted in viewers.
    Private Function Run(args As String, Optional read As Boolean = True, Optional ByRef viewers As Integer = 0) As String
        Dim psi As New ProcessStartInfo(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sapRunner.exe"), args)
        psi.UseShellExecute = False
        ' Output is redirected only when it will be read. ReadToEnd comes before WaitForExit so
        ' that a full pipe cannot stall the child.
        psi.RedirectStandardOutput = read
        Dim p = Process.Start(psi)
        Dim output = If(read, p.StandardOutput.ReadToEnd(), "")
        p.WaitForExit()
        ' Looks for viewers through /proc/<id>/cmdline, so this works only on Linux. Processes
        ' that exit meanwhile or cannot be read throw and are skipped, and only viewers whose
        ' command line holds this test's folder are counted and killed.
        For Each q In Process.GetProcesses()
            Try
                Dim cmd = File.ReadAllText("/proc/" & q.Id & "/cmdline")
                If cmd.Contains("SpringFilterGUI.exe") AndAlso cmd.Contains(Dir) Then
                    viewers += 1
                    q.Kill()
                End If
            Catch ex As Exception
            End Try
        Next
        Return output
    End Function

    <Fact>
    Public Sub WritesLinksAndPeriodsAndOpensViewer()
        Dim viewers As Integer
        Run("""" & Model & """ -l TH1 -m MODAL", False, viewers)
        Dim links = File.ReadAllLines(Model & "-LINKS.csv")
        Assert.Equal(1 + 4 * 12, links(0).Split(";"c).Length)
        Assert.StartsWith("Time;U1-1;F1-1;U2-1;F2-1;", links(0))
        Assert.Equal(1 + 21, links.Length)
        Dim periods = File.ReadAllLines(Model & "-PERIODS.csv")
        Assert.Equal("Mode;Period;Frequency;", periods(0))
        ' One header line plus one row for each of three modes.
        Assert.Equal(4, periods.Length)
        Assert.Equal(1, viewers)
    End Sub

    <Fact>
    Public Sub RemovesZeroForceResponses()
        Run("""" & Model & """ -l TH1 -r", False)
        ' With -r, only the U1/F1 pairs of the four links are left and there is no trailing
        ' separator. With no -m given, no periods file is written.
        Assert.Equal("Time;U1-1;F1-1;U1-2;F1-2;U1-3;F1-3;U1-4;F1-4", File.ReadAllLines(Model & "-LINKS.csv")(0))
        Assert.False(File.Exists(Model & "-PERIODS.csv"))
    End Sub

    <Fact>
    Public Sub PrintsUsageWithoutArguments()
        Assert.Contains("Usage: sapRunner.exe", Run(""))
    End Sub

    <Fact>
    Public Sub ReportsMissingModel()
        Assert.Contains("ERROR: SAP file not found.", Run("""" & Path.Combine(Dir, "none.s2k") & """"))
    End Sub

    <Fact>
    Public Sub ReportsMissingCaseNameAfterLastFlag()
        ' "-l" as the last argument leaves no case name, and the run must stop before writing any
        ' links file.
        Dim output = Run("""" & Model & """ -l")
        Assert.Contains("ERROR: Please specify the TH case name.", output)
        Assert.False(File.Exists(Model & "-LINKS.csv"))
    End Sub

    <Fact>
    Public Sub ReportsUnknownModalCase()
        Assert.Contains("ERROR: Cannot find modal loadcase.", Run("""" & Model & """ -m NONE"))
        Assert.False(File.Exists(Model & "-PERIODS.csv"))
    End Sub

    <Fact>
    Public Sub WritesDotDecimalsOnACommaDecimalSystem()
        ' LANG is changed only long enough for the child to inherit it, and Finally restores it so
        ' later tests run in the original locale.
        Dim lang = Environment.GetEnvironmentVariable("LANG")
        Environment.SetEnvironmentVariable("LANG", "de_DE.UTF-8")
        Try
            Run("""" & Model & """ -l TH1 -r -m MODAL", False)
        Finally
            Environment.SetEnvironmentVariable("LANG", lang)
        End Try
        ' Row 2 of the links file is a data row past the first step, and row 1 of the periods file
        ' is the first mode; both must keep dot decimals.
        For Each row In {File.ReadAllLines(Model & "-LINKS.csv")(2), File.ReadAllLines(Model & "-PERIODS.csv")(1)}
            Assert.DoesNotContain(",", row)
            Assert.Contains(".", row)
        Next
    End Sub
End Class
