' Stand-in for the SAP2000 v16 .NET API: the File part of the model (format at the top of
' cSapModel.vb).
Imports System.Globalization
Imports System.IO

Public Class cFile
    Private ReadOnly M As cSapModel

    Friend Sub New(model As cSapModel)
        M = model
    End Sub

    ' A blank model holds the load pattern DEAD and its static case.
    Public Function NewBlank() As Integer
        M.Clear()
        M.Patterns.Add("DEAD")
        Dim c = M.AddCase("DEAD", "STATIC")
        c.Patterns.Add("DEAD") : c.Scales.Add(1)
        Return 0
    End Function

    ''' <summary>
    ''' The stub writes a plain text file in its own line format instead of a SAP2000 model file. An
    ''' empty FileName makes WriteAllLines throw, so the call returns 1, whereas SAP2000 saves under
    ''' the model's current name.
    ''' </summary>
    Public Function Save(Optional FileName As String = "") As Integer
        Dim inv = CultureInfo.InvariantCulture
        Dim s As New List(Of String)
        s.Add("; model in N and mm")
        For Each k In M.Materials : s.Add(String.Format(inv, "MATERIAL {0} {1}", k.Key, k.Value)) : Next
        For Each k In M.Shells : s.Add("SHELL " & k.Key & " " & String.Join(" ", k.Value)) : Next
        For Each k In M.LinkProps : s.Add("LINKPROP " & k.Key & " " & String.Join(" ", k.Value)) : Next
        For Each p In M.Points
            s.Add(String.Format(inv, "POINT {0} {1} {2} {3}", p.Name, p.X, p.Y, p.Z))
            If p.Mass <> 0 Then s.Add(String.Format(inv, "MASS {0} {1}", p.Name, p.Mass))
        Next
        For Each a In M.Areas
            s.Add("AREA " & a.Name & " " & a.Prop & " " & String.Join(" ", a.Points))
            If a.Spring <> 0 Then s.Add(String.Format(inv, "SPRING {0} {1} {2}", a.Name, a.Spring, a.SpringType))
        Next
        For Each k In M.Links : s.Add("LINK " & k.Name & " " & k.PointI & " " & k.PointJ & " " & k.Prop) : Next
        For Each p In M.Patterns : s.Add("PATTERN " & p) : Next
        For Each p In M.Points
            For Each k In p.Loads
                s.Add("LOAD " & p.Name & " " & k.Key & " " & String.Join(" ", k.Value.Select(Function(v) v.ToString(inv))))
            Next
        Next
        For Each k In M.Funcs : s.Add("FUNC " & k.Key & " " & String.Join(" ", k.Value.Select(Function(v) v.ToString(inv)))) : Next
        For Each c In M.Cases
            Dim line = "CASE " & c.Name & " " & c.Kind
            If c.Kind = "MODAL" Then line &= " " & c.Modes
            If c.Kind = "HISTORY" Then line &= " " & c.Dt.ToString(inv) & " " & c.Steps & " " & c.Func
            For i = 0 To c.Patterns.Count - 1
                line &= " " & c.Patterns(i) & " " & c.Scales(i).ToString(inv)
            Next
            s.Add(line)
        Next
        Try
            IO.File.WriteAllLines(FileName, s)
        Catch ex As Exception
            Return 1
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Only the text format written by Save is read, not SAP2000 model files. The model is cleared
    ''' before parsing, so a bad line returns 1 and leaves a partly loaded model.
    ''' </summary>
    Public Function OpenFile(FileName As String) As Integer
        Dim lines() As String
        Try
            lines = IO.File.ReadAllLines(FileName)
        Catch ex As Exception
            Return 1
        End Try
        M.Clear()
        Dim inv = CultureInfo.InvariantCulture
        Try
            For Each line In lines
                Dim f = line.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                If f.Length = 0 OrElse f(0).StartsWith(";") Then Continue For
                Dim d = Function(i As Integer) Double.Parse(f(i), inv)
                Select Case f(0).ToUpperInvariant()
                    Case "MATERIAL" : M.Materials(f(1)) = d(2)
                    Case "SHELL" : M.Shells(f(1)) = {f(2), f(3)}
                    Case "LINKPROP" : M.LinkProps(f(1)) = {f(2), f(3)}
                    Case "POINT"
                        M.Points.Add(New ModelPoint With {.Name = f(1), .X = d(2), .Y = d(3), .Z = d(4)})
                        M.NextPoint = Math.Max(M.NextPoint, Val(f(1)))
                    Case "MASS" : M.FindPoint(f(1)).Mass = d(2)
                    Case "AREA"
                        M.Areas.Add(New ModelArea With {.Name = f(1), .Prop = f(2), .Points = f.Skip(3).ToArray()})
                        M.NextArea = Math.Max(M.NextArea, Val(f(1)))
                        M.AreasChanged()
                    Case "SPRING"
                        M.FindArea(f(1)).Spring = d(2)
                        M.FindArea(f(1)).SpringType = CInt(f(3))
                    Case "LINK"
                        M.Links.Add(New ModelLink With {.Name = f(1), .PointI = f(2), .PointJ = f(3), .Prop = f(4)})
                        M.NextLink = Math.Max(M.NextLink, Val(f(1)))
                    Case "PATTERN" : M.Patterns.Add(f(1))
                    Case "LOAD" : M.FindPoint(f(1)).Loads(f(2)) = f.Skip(3).Select(Function(v) Double.Parse(v, inv)).ToArray()
                    Case "FUNC" : M.Funcs(f(1)) = f.Skip(2).Select(Function(v) Double.Parse(v, inv)).ToArray()
                    Case "CASE"
                        Dim c = M.AddCase(f(1), f(2).ToUpperInvariant())
                        Dim i = 3
                        If c.Kind = "MODAL" Then c.Modes = CInt(f(3)) : i = 4
                        If c.Kind = "HISTORY" Then c.Dt = d(3) : c.Steps = CInt(f(4)) : c.Func = f(5) : i = 6
                        While i + 1 < f.Length
                            c.Patterns.Add(f(i)) : c.Scales.Add(d(i + 1))
                            i += 2
                        End While
                End Select
            Next
        Catch ex As Exception
            Return 1
        End Try
        Return 0
    End Function
End Class
