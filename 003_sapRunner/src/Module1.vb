' Runs a SAP2000 model from the command line and exports link time-history results and modal
' periods to semicolon-separated files. Main reads the flags, opens the model through the SAP2000
' API and calls RunAnalysis when needed. It then copies each link's deformations into a U object
' and its forces into an F object, both keyed by link name. The SAP2000 session is closed before
' the link file is written, so all output data must already be in those dictionaries and the
' shared times list. Checked failures jump to theEnd, and a finished link file is handed to a
' viewer program in the same directory.
Imports SAP2000v16
Imports System.IO
Imports Microsoft.VisualBasic.ApplicationServices

Module Module1

    Sub Main()

        Dim softwareVersion As String = "1.1"

        'Commandline args
        Dim pathToSap As String = ""
        Dim caseName As String = ""
        Dim modalCaseName As String = ""
        ' Maps every case name in the model to whether its run flag counts as already run; its
        ' only use is to decide whether RunAnalysis must be called.
        Dim caseAlreadyRun As New Dictionary(Of String, Boolean)
        ' Holds the case name given after -l. An empty string means no link extraction, which
        ' skips the result setup, the extraction loop and the LINKS file.
        Dim th As String = ""
        Dim removeLines As Boolean = False

        ' These dictionaries are filled only when th is set, keyed by the names from GetNameList;
        ' the output loops index them with the same names in the same order.
        Dim fnaU As New Dictionary(Of String, U)
        Dim fnaF As New Dictionary(Of String, F)
        ' Filled from the first link's step numbers only. Its count sets the number of data rows
        ' in the LINKS file, so every link's lists are read up to that count with the same index.
        Dim times As New List(Of Double)

        ' The result files take '.' for decimals on any system, as the viewer reads them.
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture

        Console.WriteLine("-----------------------------------------------------")
        Console.WriteLine("SapRunner v." & softwareVersion & " - Batch operations with SAP2000")
        Console.WriteLine("Paolo Verdi (c) 2014 - paolo.verdi@example.com")
        Console.WriteLine("-----------------------------------------------------")

        If My.Application.CommandLineArgs.Count = 0 Then
            Console.WriteLine("Usage: sapRunner.exe full-path-to-SAP-file [-l THcaseName] [-r] [-m modalCase]")
            Console.WriteLine("The optional flag -l extracts links force-displacement diagrams from FNA analysis.")
            Console.WriteLine("The optional flag -r removes from the output the link responses with zero force.")
            Console.WriteLine("The optional flag -m extracts periods from the specified modalCase.")
            Console.WriteLine("Eg: sapRunner.exe C:\test.s2k -l thloadcase")
            GoTo theEnd
        End If

        ' The first argument is always taken as the model path, even if it looks like a flag.
        pathToSap = My.Application.CommandLineArgs(0)

        If File.Exists(pathToSap) = False Then
            Console.WriteLine("ERROR: SAP file not found. Exiting...")
            GoTo theEnd
        End If

        ' Each flag scan walks all arguments, so a repeated -l keeps the last value. When -l is
        ' the final argument, CommandLineArgs(i + 1) throws and the Catch reports the missing
        ' name.
        For i = 0 To My.Application.CommandLineArgs.Count - 1
            If My.Application.CommandLineArgs(i) = "-l" Then
                Try
                    th = My.Application.CommandLineArgs(i + 1)
                Catch ex As Exception
                    Console.WriteLine("ERROR: Please specify the TH case name. Exiting...")
                    GoTo theEnd
                End Try
            End If
        Next

        For i = 0 To My.Application.CommandLineArgs.Count - 1
            If My.Application.CommandLineArgs(i) = "-r" Then
                removeLines = True
            End If
        Next

        For i = 0 To My.Application.CommandLineArgs.Count - 1
            If My.Application.CommandLineArgs(i) = "-m" Then
                Try
                    modalCaseName = My.Application.CommandLineArgs(i + 1)
                Catch ex As Exception
                    Console.WriteLine("ERROR: Please specify the modal case name. Exiting...")
                    GoTo theEnd
                End Try
            End If
        Next

        Dim SapObject As New SapObject
        ' SAP2000 is started in kip/inch/Fahrenheit units. Throughout, a nonzero ret from the API
        ' is treated as failure.
        SapObject.ApplicationStart(eUnits.kip_in_F, True, "")
        Dim SapModel = SapObject.SapModel
        Dim ret = SapModel.InitializeNewModel()

        If ret <> 0 Then
            Console.WriteLine("ERROR: Cannot initialize model. Exiting...")
            GoTo theEnd
        End If

        ret = SapModel.File.OpenFile(pathToSap)

        If ret <> 0 Then
            Console.WriteLine("ERROR: Cannot open model. Exiting...")
            GoTo theEnd
        End If

        Dim numberCases As Long
        Dim ModelCaseName() As String
        Dim RunFlagModelCase() As Integer

        ' GetCaseStatus fills parallel arrays of case names and run flags; its ret is not checked,
        ' and the loop below is driven by the name array's length.
        ret = SapModel.Analyze.GetCaseStatus(numberCases, ModelCaseName, RunFlagModelCase)

        For i = 0 To ModelCaseName.Length - 1
            ' Flags 3 and 4 both count as already run; any other value marks the case as needing
            ' analysis.
            If RunFlagModelCase(i) = 4 Or RunFlagModelCase(i) = 3 Then
                caseAlreadyRun.Add(ModelCaseName(i), True)
            Else
                caseAlreadyRun.Add(ModelCaseName(i), False)
            End If
        Next

        ' Without -l, th is empty and is not a case name, so the Else branch prints the warning
        ' and still calls RunAnalysis before continuing.
        If caseAlreadyRun.ContainsKey(th) Then
            If caseAlreadyRun(th) = False Then
                ret = SapModel.Analyze.RunAnalysis
                If ret <> 0 Then
                    Console.WriteLine("ERROR: Cannot run analysis. Exiting...")
                    GoTo theEnd
                End If
            End If
        Else
            Console.WriteLine("WARNING: TH case not found in the model. Exiting...")
            ret = SapModel.Analyze.RunAnalysis
            If ret <> 0 Then
                Console.WriteLine("ERROR: Cannot run analysis. Exiting...")
                GoTo theEnd
            End If
        End If

        Dim numberNames As Long
        Dim MyName As String()

        ' numberNames and MyName drive both the extraction loop and the column order of the LINKS
        ' file.
        ret = SapModel.LinkObj.GetNameList(numberNames, MyName)

        If ret <> 0 Then
            Console.WriteLine("ERROR: Cannot found any link in the model. Exiting...")
            GoTo theEnd
        End If

        If Not th = "" Then
            ' Deselecting everything first leaves the th case as the only one selected, so the
            ' result calls below return rows for that case alone.
            ret = SapModel.Results.Setup.DeselectAllCasesAndCombosForOutput
            ret = SapModel.Results.Setup.SetCaseSelectedForOutput(th)
            If ret <> 0 Then
                Console.WriteLine("ERROR: Cannot find TH loadcase. Exiting...")
                GoTo theEnd
            End If
            ret = SapModel.Results.Setup.SetOptionModalHist(2)
            If ret <> 0 Then
                Console.WriteLine("ERROR: Cannot get step-by-step output. Exiting...")
                GoTo theEnd
            End If
        End If

        If Not th = "" Then

            ' FNA Links
            Dim numResults As Long
            Dim Obj() As String
            Dim Elm() As String
            Dim PointElm() As String
            Dim ACase() As String
            Dim stepType() As String
            Dim stepNum() As Double
            Dim F() As Double
            Dim U1() As Double
            Dim U2() As Double
            Dim U3() As Double
            Dim R1() As Double
            Dim R2() As Double
            Dim R3() As Double
            Dim firstLink As Boolean = True
            Dim V2() As Double
            Dim V3() As Double
            Dim T() As Double
            Dim M2() As Double
            Dim M3() As Double

            ' Each link gets a fresh U and F before its results are fetched. The result arrays are
            ' reused from link to link, and every list is copied out with ToList before the next
            ' call overwrites them.
            For i = 0 To numberNames - 1
                fnaU.Add(MyName(i), New U)
                fnaF.Add(MyName(i), New F)
                ' Passing ObjectElm as the item type makes MyName(i) be read as a link object name.
                ret = SapModel.Results.LinkDeformation(MyName(i), eItemTypeElm.ObjectElm, numResults, Obj, Elm, ACase, stepType, stepNum, U1, U2, U3, R1, R2, R3)
                If ret <> 0 Then
                    Console.WriteLine("ERROR: Cannot get U-links. Exiting...")
                    GoTo theEnd
                End If
                fnaU(MyName(i)).U1 = U1.ToList()
                fnaU(MyName(i)).U2 = U2.ToList()
                fnaU(MyName(i)).U3 = U3.ToList()
                fnaU(MyName(i)).R1 = R1.ToList()
                fnaU(MyName(i)).R2 = R2.ToList()
                fnaU(MyName(i)).R3 = R3.ToList()
                ' Only the first link's step numbers are kept, on the assumption that all links
                ' share the same steps.
                If firstLink Then
                    times = stepNum.ToList()
                    firstLink = False
                End If
                ' The stepNum array filled by LinkForce is not stored; only the six force arrays
                ' are copied.
                ret = SapModel.Results.LinkForce(MyName(i), eItemTypeElm.ObjectElm, numResults, Obj, Elm, PointElm, ACase, stepType, stepNum, F, V2, V3, T, M2, M3)
                If ret <> 0 Then
                    Console.WriteLine("ERROR: Cannot get Fi-links. Exiting...")
                    GoTo theEnd
                End If
                fnaF(MyName(i)).P = F.ToList()
                fnaF(MyName(i)).V2 = V2.ToList()
                fnaF(MyName(i)).V3 = V3.ToList()
                fnaF(MyName(i)).T = T.ToList()
                fnaF(MyName(i)).M2 = M2.ToList()
                fnaF(MyName(i)).M3 = M3.ToList()

                ' Removing even lines
                Dim lines As New List(Of Long)
                For j = 1 To fnaF(MyName(i)).P.Count - 1 Step 2
                    lines.Add(j)
                Next
                For j = lines.Count - 1 To 0 Step -1
                    fnaF(MyName(i)).P.RemoveAt(lines(j))
                    fnaF(MyName(i)).V2.RemoveAt(lines(j))
                    fnaF(MyName(i)).V3.RemoveAt(lines(j))
                    fnaF(MyName(i)).T.RemoveAt(lines(j))
                    fnaF(MyName(i)).M2.RemoveAt(lines(j))
                    fnaF(MyName(i)).M3.RemoveAt(lines(j))
                Next
            Next

        End If

        ' The modal section deselects all cases again, so the period results come only from
        ' modalCaseName and not from th.
        If Not modalCaseName = "" Then
            ret = SapModel.Results.Setup.DeselectAllCasesAndCombosForOutput
            ret = SapModel.Results.Setup.SetCaseSelectedForOutput(modalCaseName)
            If ret <> 0 Then
                Console.WriteLine("ERROR: Cannot find modal loadcase. Exiting...")
                GoTo theEnd
            End If
            Dim numVals As Long
            Dim Period() As Double
            Dim LoadCase() As String
            Dim StepTypeModal() As String
            Dim StepNumModal() As Double
            Dim Frequency() As Double
            Dim CircFreq() As Double
            Dim EigVal() As Double
            ret = SapModel.Results.ModalPeriod(numVals, LoadCase, StepTypeModal, StepNumModal, Period, Frequency, CircFreq, EigVal)
            ' A Period array of Nothing is treated like a failed call, because the loop below
            ' reads Period.Length.
            If ret <> 0 Or Period Is Nothing Then
                Console.WriteLine("ERROR: Cannot get modal periods. Exiting...")
                GoTo theEnd
            End If

            ' TrimEnd strips any trailing run of the characters '.', 'c', 's' and 'v' rather than
            ' a suffix. For example, C:\test.s2k keeps its name and gives C:\test.s2k-PERIODS.csv.
            Dim sw = New StreamWriter(My.Application.CommandLineArgs(0).TrimEnd(".csv".ToCharArray) & "-PERIODS.csv", False)
            sw.WriteLine("Mode;Period;Frequency;")

            For i = 0 To Period.Length - 1
                ' One row is written per mode, with StepNumModal as the mode column; Frequency is
                ' read with the same index as Period.
                sw.WriteLine(StepNumModal(i) & ";" & Period(i) & ";" & Frequency(i) & ";")
            Next
            sw.Close()
        End If

        ' SAP2000 can be closed here because all link results are already copied into lists.
        ' Setting SapObject to Nothing keeps theEnd from calling ApplicationExit a second time.
        SapObject.ApplicationExit(False)
        SapModel = Nothing
        SapObject = Nothing

        ' FNA OUTPUT
        If Not th = "" Then
            Dim sw = New StreamWriter(My.Application.CommandLineArgs(0).TrimEnd(".csv".ToCharArray) & "-LINKS.csv", False)
            Dim tmpStr = "Time"
            ' Each link adds up to six column pairs to the header, displacement before force for
            ' each direction. With -r, a pair is dropped when its force list has max and min both
            ' zero, which means every value is zero. For example, P = {0, 0, 0} drops the U1/F1
            ' pair.
            For j = 0 To numberNames - 1
                If removeLines Then
                    If Not fnaF(MyName(j)).P.Max = 0 Or Not fnaF(MyName(j)).P.Min = 0 Then
                        If Not fnaF(MyName(j)).P.Max = 0 Or Not fnaF(MyName(j)).P.Min = 0 Then
                            tmpStr += ";U1-" & MyName(j) & ";F1-" & MyName(j)
                        End If
                    End If
                    If Not fnaF(MyName(j)).V2.Max = 0 Or Not fnaF(MyName(j)).V2.Min = 0 Then
                        tmpStr += ";U2-" & MyName(j) & ";F2-" & MyName(j)
                    End If
                    If Not fnaF(MyName(j)).V3.Max = 0 Or Not fnaF(MyName(j)).V3.Min = 0 Then
                        tmpStr += ";U3-" & MyName(j) & ";F3-" & MyName(j)
                    End If
                    If Not fnaF(MyName(j)).T.Max = 0 Or Not fnaF(MyName(j)).T.Min = 0 Then
                        tmpStr += ";R1-" & MyName(j) & ";M1-" & MyName(j)
                    End If
                    If Not fnaF(MyName(j)).M2.Max = 0 Or Not fnaF(MyName(j)).M2.Min = 0 Then
                        tmpStr += ";R2-" & MyName(j) & ";M2-" & MyName(j)
                    End If
                    If Not fnaF(MyName(j)).M3.Max = 0 Or Not fnaF(MyName(j)).M3.Min = 0 Then
                        tmpStr += ";R3-" & MyName(j) & ";M3-" & MyName(j)
                    End If
                Else
                    tmpStr += ";U1-" & MyName(j) & ";F1-" & MyName(j)
                    tmpStr += ";U2-" & MyName(j) & ";F2-" & MyName(j)
                    tmpStr += ";U3-" & MyName(j) & ";F3-" & MyName(j)
                    tmpStr += ";R1-" & MyName(j) & ";M1-" & MyName(j)
                    tmpStr += ";R2-" & MyName(j) & ";M2-" & MyName(j)
                    tmpStr += ";R3-" & MyName(j) & ";M3-" & MyName(j)
                End If
            Next
            sw.WriteLine(tmpStr)
            ' Each row is the time followed by the same pairs as the header, chosen by the same
            ' tests, so values stay under their headings.
            For i = 0 To times.Count - 1
                Dim timeStr = times(i).ToString()
                For j = 0 To numberNames - 1
                    If removeLines Then
                        If Not fnaF(MyName(j)).P.Max = 0 Or Not fnaF(MyName(j)).P.Min = 0 Then
                            ' E10 and the time value are formatted with the invariant culture set at
                            ' the start, so the decimal separator is always '.'.
                            timeStr += ";" & fnaU(MyName(j)).U1(i).ToString("E10") & ";" & fnaF(MyName(j)).P(i).ToString("E10")
                        End If
                        If Not fnaF(MyName(j)).V2.Max = 0 Or Not fnaF(MyName(j)).V2.Min = 0 Then
                            timeStr += ";" & fnaU(MyName(j)).U2(i).ToString("E10") & ";" & fnaF(MyName(j)).V2(i).ToString("E10")
                        End If
                        If Not fnaF(MyName(j)).V3.Max = 0 Or Not fnaF(MyName(j)).V3.Min = 0 Then
                            timeStr += ";" & fnaU(MyName(j)).U3(i).ToString("E10") & ";" & fnaF(MyName(j)).V3(i).ToString("E10")
                        End If
                        If Not fnaF(MyName(j)).T.Max = 0 Or Not fnaF(MyName(j)).T.Min = 0 Then
                            timeStr += ";" & fnaU(MyName(j)).R1(i).ToString("E10") & ";" & fnaF(MyName(j)).T(i).ToString("E10")
                        End If
                        If Not fnaF(MyName(j)).M2.Max = 0 Or Not fnaF(MyName(j)).M2.Min = 0 Then
                            timeStr += ";" & fnaU(MyName(j)).R2(i).ToString("E10") & ";" & fnaF(MyName(j)).M2(i).ToString("E10")
                        End If
                        If Not fnaF(MyName(j)).M3.Max = 0 Or Not fnaF(MyName(j)).M3.Min = 0 Then
                            timeStr += ";" & fnaU(MyName(j)).R3(i).ToString("E10") & ";" & fnaF(MyName(j)).M3(i).ToString("E10")
                        End If
                    Else
                        ' Without -r, each link adds twelve values, so a row has 1 + 12 ×
                        ' numberNames fields.
                        timeStr += ";" & fnaU(MyName(j)).U1(i).ToString("E10") & ";" & fnaF(MyName(j)).P(i).ToString("E10")
                        timeStr += ";" & fnaU(MyName(j)).U2(i).ToString("E10") & ";" & fnaF(MyName(j)).V2(i).ToString("E10")
                        timeStr += ";" & fnaU(MyName(j)).U3(i).ToString("E10") & ";" & fnaF(MyName(j)).V3(i).ToString("E10")

                        timeStr += ";" & fnaU(MyName(j)).R1(i).ToString("E10") & ";" & fnaF(MyName(j)).T(i).ToString("E10")
                        timeStr += ";" & fnaU(MyName(j)).R2(i).ToString("E10") & ";" & fnaF(MyName(j)).M2(i).ToString("E10")
                        timeStr += ";" & fnaU(MyName(j)).R3(i).ToString("E10") & ";" & fnaF(MyName(j)).M3(i).ToString("E10")
                    End If
                Next
                sw.WriteLine(timeStr)
            Next
            sw.Close()
        End If

        ' The viewer starts only when a LINKS file exists. The path is wrapped in quotes so a path
        ' with spaces stays one argument, and "hide 0" is passed as is.
        If File.Exists(My.Application.CommandLineArgs(0).TrimEnd(".csv".ToCharArray) & "-LINKS.csv") Then
            Process.Start(Path.Combine(My.Application.Info.DirectoryPath, "SpringFilterGUI.exe"), """" & My.Application.CommandLineArgs(0).TrimEnd(".csv".ToCharArray) & "-LINKS.csv"" hide 0")
        End If

' Every exit path reaches this label. SapObject is Nothing when the jump happens before SAP2000
' was started, or after the normal close.
theEnd:
        If SapObject IsNot Nothing Then
            SapObject.ApplicationExit(False)
            SapObject = Nothing
        End If
        Console.WriteLine("Execution ended without errors.")

    End Sub

    ''' <summary>
    ''' Holds one link's six deformation series, one entry per LinkDeformation row, read with the
    ''' same index as times.
    ''' </summary>
    Public Class U
        Public U1 As New List(Of Double)
        Public U2 As New List(Of Double)
        Public U3 As New List(Of Double)
        Public R1 As New List(Of Double)
        Public R2 As New List(Of Double)
        Public R3 As New List(Of Double)
    End Class

    ''' <summary>
    ''' Holds one link's six force series, already reduced by the row-removal loop so that the
    ''' output loop can read them with the same index as U.
    ''' </summary>
    Public Class F
        Public P As New List(Of Double)
        Public V2 As New List(Of Double)
        Public V3 As New List(Of Double)
        Public T As New List(Of Double)
        Public M2 As New List(Of Double)
        Public M3 As New List(Of Double)
    End Class

End Module
