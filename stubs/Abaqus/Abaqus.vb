' Stand-in for the abaqus command running the spring post-processing programs (Filter_sp*.exe,
' SDV69.exe, SDV612_64.exe). Instead of reading analysis results it works the spring histories
' out of the job's .inp file: the spring elements (*Element, type=SPRING1/SPRING2), their linear
' stiffness (*Spring), and the displacements imposed on their nodes (*Boundary, amplitude=...)
' with their time histories (*Amplitude). Force = stiffness x relative displacement.
'   abaqus <dir>\Filter_sp[_combo][_612_64].exe <job>   writes <job>_SPRINGS.CSV
'   abaqus <dir>\SDV69.exe|SDV612_64.exe <count> <job> <element>   writes <job>_SDV_<element>.csv
Imports System.Globalization
Imports System.IO

''' <summary>
''' Reads the job's .inp once into the module-level springs, amplitudes and imposed tables, then
''' writes one row per distinct time found in any amplitude, each spring's force being its stiffness
''' times Relative.
''' </summary>
Module Abaqus
    Private ReadOnly inv As CultureInfo = CultureInfo.InvariantCulture

    Private Class Spring
        Public name As String
        Public nodes As New List(Of String)
        Public dof As Integer = 1
        Public k As Double
    End Class

    Private springs As New List(Of Spring)
    Private amplitudes As New Dictionary(Of String, List(Of Double()))(StringComparer.OrdinalIgnoreCase)
    ' (node, dof) -> amplitude name and magnitude
    Private imposed As New Dictionary(Of String, Tuple(Of String, Double))

    Function Main(ByVal args() As String) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: abaqus <program> [count] <job> [element]")
            Return 1
        End If
        Dim program As String = args(0).Substring(Math.Max(args(0).LastIndexOf("\"c), args(0).LastIndexOf("/"c)) + 1).ToLower()
        Dim sdv As Boolean = program.StartsWith("sdv")
        Dim job As String = If(sdv, args(2), args(1))
        If Not File.Exists(job & ".inp") Then
            Console.Error.WriteLine("abaqus: " & job & ".inp not found")
            Return 1
        End If
        ReadInp(job & ".inp")
        Dim times As List(Of Double) = AllTimes()

        If sdv Then
            Dim s As Spring = springs.Find(Function(x) x.name = args(3))
            If s Is Nothing Then
                Console.Error.WriteLine("abaqus: element " & args(3) & " is not a spring")
                Return 1
            End If
            Using w As New StreamWriter(job & "_SDV_" & args(3) & ".csv")
                w.WriteLine("Time;SDV1;SDV2")
                For Each t As Double In times
                    Dim u As Double = Relative(s, t)
                    w.WriteLine(t & ";" & u & ";" & s.k * u)
                Next
            End Using
        ElseIf program.StartsWith("filter_sp") Then
            ' Combo lists each spring twice, against the displacement of its first (I) and second
            ' (J) node; otherwise once, against its deformation.
            Dim combo As Boolean = program.Contains("combo")
            Using w As New StreamWriter(job & "_SPRINGS.CSV")
                Dim head As String = "Time"
                For Each s As Spring In springs
                    If combo Then
                        head &= ";U-I" & s.name & ";I" & s.name & ";U-J" & s.name & ";J" & s.name
                    Else
                        head &= ";U-" & s.name & ";" & s.name
                    End If
                Next
                w.WriteLine(head)
                For Each t As Double In times
                    Dim row As String = t.ToString()
                    For Each s As Spring In springs
                        Dim f As Double = s.k * Relative(s, t)
                        If combo Then
                            row &= ";" & NodeDisp(s.nodes(0), s.dof, t) & ";" & f & ";" & NodeDisp(s.nodes(s.nodes.Count - 1), s.dof, t) & ";" & f
                        Else
                            row &= ";" & Relative(s, t) & ";" & f
                        End If
                    Next
                    w.WriteLine(row)
                Next
            End Using
        Else
            Console.Error.WriteLine("abaqus: unknown program " & args(0))
            Return 1
        End If
        Return 0
    End Function

    Private Sub ReadInp(ByVal file As String)
        Dim keyword As String = "", params As New Dictionary(Of String, String)
        Dim elements As New Dictionary(Of String, List(Of Spring))(StringComparer.OrdinalIgnoreCase)
        Dim springLine As Integer = 0
        For Each raw As String In IO.File.ReadAllLines(file)
            Dim line As String = raw.Trim()
            If line = "" Or line.StartsWith("**") Then Continue For
            ' Abaqus continues a keyword line that ends in a comma onto the next line; here such a
            ' line is taken as complete and its continuation is read as data.
            If line.StartsWith("*") Then
                Dim parts() As String = line.Split(","c)
                keyword = parts(0).Trim().ToLower()
                params = New Dictionary(Of String, String)
                For i As Integer = 1 To parts.Length - 1
                    Dim kv() As String = parts(i).Split("="c)
                    params(kv(0).Trim().ToLower()) = If(kv.Length > 1, kv(1).Trim(), "")
                Next
                springLine = 0
                Continue For
            End If
            Dim cells() As String = line.TrimEnd(","c).Split(","c)
            For i As Integer = 0 To cells.Length - 1
                cells(i) = cells(i).Trim()
            Next
            Select Case keyword
                Case "*element"
                    If params.ContainsKey("type") AndAlso params("type").ToUpper().StartsWith("SPRING") Then
                        Dim s As New Spring With {.name = cells(0)}
                        For i As Integer = 1 To cells.Length - 1
                            s.nodes.Add(cells(i))
                        Next
                        springs.Add(s)
                        Dim elset As String = If(params.ContainsKey("elset"), params("elset"), "")
                        If Not elements.ContainsKey(elset) Then elements(elset) = New List(Of Spring)
                        elements(elset).Add(s)
                    End If
                Case "*spring"
                    ' First data line: the degree of freedom; second: the stiffness.
                    springLine += 1
                    If elements.ContainsKey(params("elset")) Then
                        For Each s As Spring In elements(params("elset"))
                            ' Only the first field of the first line is read, so for SPRING2 the
                            ' second degree of freedom, which Abaqus reads from the second field,
                            ' is ignored and both nodes use the same dof.
                            If springLine = 1 Then s.dof = CInt(cells(0)) Else If springLine = 2 Then s.k = Double.Parse(cells(0), inv)
                        Next
                    End If
                Case "*amplitude"
                    If Not amplitudes.ContainsKey(params("name")) Then amplitudes(params("name")) = New List(Of Double())
                    For i As Integer = 0 To cells.Length - 2 Step 2
                        amplitudes(params("name")).Add({Double.Parse(cells(i), inv), Double.Parse(cells(i + 1), inv)})
                    Next
                Case "*boundary"
                    If params.ContainsKey("amplitude") AndAlso cells.Length >= 4 Then
                        ' cells(0) is taken as a single node label; Abaqus also accepts a node set
                        ' name there, which this stub stores as if it were one node.
                        For d As Integer = CInt(cells(1)) To CInt(cells(2))
                            imposed(cells(0) & "/" & d) = Tuple.Create(params("amplitude"), Double.Parse(cells(3), inv))
                        Next
                    End If
            End Select
        Next
    End Sub

    Private Function AllTimes() As List(Of Double)
        Dim times As New SortedSet(Of Double)
        For Each a As List(Of Double()) In amplitudes.Values
            For Each p As Double() In a
                times.Add(p(0))
            Next
        Next
        Return times.ToList()
    End Function

    ''' <summary>Imposed displacement of a node at time t (0 where none is imposed).</summary>
    Private Function NodeDisp(ByVal node As String, ByVal dof As Integer, ByVal t As Double) As Double
        If Not imposed.ContainsKey(node & "/" & dof) Then Return 0
        Dim b As Tuple(Of String, Double) = imposed(node & "/" & dof)
        Dim a As List(Of Double()) = amplitudes(b.Item1)
        If t <= a(0)(0) Then Return b.Item2 * a(0)(1)
        For i As Integer = 1 To a.Count - 1
            If t <= a(i)(0) Then Return b.Item2 * (a(i - 1)(1) + (a(i)(1) - a(i - 1)(1)) * (t - a(i - 1)(0)) / (a(i)(0) - a(i - 1)(0)))
        Next
        Return b.Item2 * a(a.Count - 1)(1)
    End Function

    ''' <summary>Deformation of a spring: second node minus first, or the node's own for SPRING1.</summary>
    Private Function Relative(ByVal s As Spring, ByVal t As Double) As Double
        If s.nodes.Count = 1 Then Return NodeDisp(s.nodes(0), s.dof, t)
        Return NodeDisp(s.nodes(1), s.dof, t) - NodeDisp(s.nodes(0), s.dof, t)
    End Function
End Module
