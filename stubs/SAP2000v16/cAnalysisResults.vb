' Stand-in for the SAP2000 v16 .NET API: the Results part, rows for every case selected for
' output, one row per step (rules at the top of cSapModel.vb).
Public Class cAnalysisResultsSetup
    Private ReadOnly M As cSapModel
    Friend ModalHist As Integer = 1

    Friend Sub New(model As cSapModel)
        M = model
    End Sub

    Public Function DeselectAllCasesAndCombosForOutput() As Integer
        M.OutputCases.Clear()
        Return 0
    End Function

    Public Function SetCaseSelectedForOutput(Name As String, Optional Selected As Boolean = True) As Integer
        If M.FindCase(Name) Is Nothing Then Return 1
        If Selected Then M.OutputCases.Add(Name) Else M.OutputCases.Remove(Name)
        Return 0
    End Function

    ''' <summary>
    ''' The stub stores the value but never reads ModalHist, so modal history rows always come one
    ''' per step. In SAP2000, 1 gives envelopes, 2 step-by-step and 3 the last step only.
    ''' </summary>
    Public Function SetOptionModalHist(Value As Integer) As Integer
        If Value < 1 OrElse Value > 3 Then Return 1
        ModalHist = Value
        Return 0
    End Function
End Class

Public Class cAnalysisResults
    Private ReadOnly M As cSapModel
    Public ReadOnly Property Setup As cAnalysisResultsSetup

    Friend Sub New(model As cSapModel)
        M = model
        Setup = New cAnalysisResultsSetup(model)
    End Sub

    ' The run cases selected for output, with their steps: (case, step index).
    Private Function Rows(kind As String) As List(Of Tuple(Of ModelCase, Integer))
        Dim r As New List(Of Tuple(Of ModelCase, Integer))
        For Each c In M.Cases.Where(Function(x) M.OutputCases.Contains(x.Name) AndAlso (x.Kind = "MODAL") = (kind = "MODAL"))
            Dim n = If(kind = "MODAL", c.Periods.Count, c.D.Count)
            For i = 0 To n - 1
                r.Add(Tuple.Create(c, i))
            Next
        Next
        Return r
    End Function

    Private Shared Function StepName(c As ModelCase) As String
        Return If(c.Kind = "HISTORY", "Step", If(c.Kind = "MODAL", "Mode", ""))
    End Function

    Private Shared Sub Fill(Of T)(ByRef a() As T, n As Integer, f As Func(Of Integer, T))
        ReDim a(n - 1)
        For i = 0 To n - 1
            a(i) = f(i)
        Next
    End Sub

    Public Function ModalPeriod(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Period() As Double, ByRef Frequency() As Double, ByRef CircFreq() As Double, ByRef EigenValue() As Double) As Integer
        Dim r = Rows("MODAL")
        NumberResults = r.Count
        Fill(LoadCase, r.Count, Function(i) r(i).Item1.Name)
        Fill(StepType, r.Count, Function(i) "Mode")
        Fill(StepNum, r.Count, Function(i) r(i).Item2 + 1.0)
        Dim T = r.Select(Function(x) x.Item1.Periods(x.Item2)).ToArray()
        Fill(Period, r.Count, Function(i) T(i))
        Fill(Frequency, r.Count, Function(i) 1 / T(i))
        Fill(CircFreq, r.Count, Function(i) 2 * Math.PI / T(i))
        Fill(EigenValue, r.Count, Function(i) (2 * Math.PI / T(i)) ^ 2)
        Return 0
    End Function

    ' Links: U1 the elongation (present length units), P the axial force, I end then J end.
    Public Function LinkDeformation(Name As String, ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer
        If M.FindLink(Name) Is Nothing Then Return 1
        Dim r = Rows("")
        Dim b = If(M.Solved, New Body(M))
        NumberResults = r.Count
        Fill(Obj, r.Count, Function(i) Name)
        Fill(Elm, r.Count, Function(i) Name)
        Fill(LoadCase, r.Count, Function(i) r(i).Item1.Name)
        Fill(StepType, r.Count, Function(i) StepName(r(i).Item1))
        Fill(StepNum, r.Count, Function(i) r(i).Item1.Times(r(i).Item2))
        Fill(U1, r.Count, Function(i) Elongation(b, Name, r(i).Item1.D(r(i).Item2)) / M.L())
        Fill(U2, r.Count, Function(i) 0.0) : Fill(U3, r.Count, Function(i) 0.0)
        Fill(R1, r.Count, Function(i) 0.0) : Fill(R2, r.Count, Function(i) 0.0) : Fill(R3, r.Count, Function(i) 0.0)
        Return 0
    End Function

    ''' <summary>
    ''' ItemTypeElm is ignored here as well. Only P is worked out; V2, V3, T, M2 and M3 are always
    ''' zero, unlike SAP2000, which reports the link's shears and moments too.
    ''' </summary>
    Public Function LinkForce(Name As String, ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer
        Dim l = M.FindLink(Name)
        If l Is Nothing Then Return 1
        Dim r = Rows("")
        Dim b = If(M.Solved, New Body(M))
        NumberResults = 2 * r.Count
        Fill(Obj, 2 * r.Count, Function(i) Name)
        Fill(Elm, 2 * r.Count, Function(i) Name)
        Fill(PointElm, 2 * r.Count, Function(i) If(i Mod 2 = 0, l.PointI, l.PointJ))
        Fill(LoadCase, 2 * r.Count, Function(i) r(i \ 2).Item1.Name)
        Fill(StepType, 2 * r.Count, Function(i) StepName(r(i \ 2).Item1))
        Fill(StepNum, 2 * r.Count, Function(i) r(i \ 2).Item1.Times(r(i \ 2).Item2))
        Fill(P, 2 * r.Count, Function(i) If(i Mod 2 = 0, 1, -1) * Axial(b, l, r(i \ 2).Item1.D(r(i \ 2).Item2)) / M.F())
        Fill(V2, 2 * r.Count, Function(i) 0.0) : Fill(V3, 2 * r.Count, Function(i) 0.0) : Fill(T, 2 * r.Count, Function(i) 0.0)
        Fill(M2, 2 * r.Count, Function(i) 0.0) : Fill(M3, 2 * r.Count, Function(i) 0.0)
        Return 0
    End Function

    ''' <summary>
    ''' Only F3 gets a value, and it is summed only from the point's shares of area springs (support
    ''' indices below Springs). F1, F2, M1, M2 and M3 are always zero, while SAP2000 gives all six
    ''' reaction components.
    ''' </summary>
    Public Function JointReact(Name As String, ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer
        If M.FindPoint(Name) Is Nothing Then Return 1
        Dim r = Rows("")
        Dim b = If(M.Solved, New Body(M))
        NumberResults = r.Count
        Fill(Obj, r.Count, Function(i) Name)
        Fill(Elm, r.Count, Function(i) Name)
        Fill(LoadCase, r.Count, Function(i) r(i).Item1.Name)
        Fill(StepType, r.Count, Function(i) StepName(r(i).Item1))
        Fill(StepNum, r.Count, Function(i) r(i).Item1.Times(r(i).Item2))
        Fill(F3, r.Count, Function(i) SpringReaction(b, Name, r(i).Item1.D(r(i).Item2)) / M.F())
        Fill(F1, r.Count, Function(i) 0.0) : Fill(F2, r.Count, Function(i) 0.0)
        Fill(M1, r.Count, Function(i) 0.0) : Fill(M2, r.Count, Function(i) 0.0) : Fill(M3, r.Count, Function(i) 0.0)
        Return 0
    End Function

    ' One row per corner and step; only S11, S22 and the values made from them are non-zero.
    Public Function AreaStressShell(Name As String, ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double,
                                    ByRef S11Top() As Double, ByRef S22Top() As Double, ByRef S12Top() As Double, ByRef SMaxTop() As Double, ByRef SMinTop() As Double, ByRef SAngleTop() As Double, ByRef SVMTop() As Double,
                                    ByRef S11Bot() As Double, ByRef S22Bot() As Double, ByRef S12Bot() As Double, ByRef SMaxBot() As Double, ByRef SMinBot() As Double, ByRef SAngleBot() As Double, ByRef SVMBot() As Double,
                                    ByRef S13Avg() As Double, ByRef S23Avg() As Double, ByRef SMaxAvg() As Double, ByRef SAngleAvg() As Double) As Integer
        ' Any area without exactly four corners returns 1, though SAP2000 also gives stresses for
        ' three-node shells. The values come from the plate-bending estimate below, not from
        ' element stresses, and each Top value is the negated Bot value.
        Dim a = M.FindArea(Name)
        If a Is Nothing OrElse a.Points.Length <> 4 Then Return 1
        Dim r = Rows("")
        Dim b = If(M.Solved, New Body(M))
        Dim p = a.Points.Select(Function(x) M.FindPoint(x)).ToArray()
        Dim dist = Function(i As Integer, j As Integer) Math.Sqrt((p(j).X - p(i).X) ^ 2 + (p(j).Y - p(i).Y) ^ 2 + (p(j).Z - p(i).Z) ^ 2)
        Dim L1 = dist(0, 1), L2 = dist(1, 2)
        Dim t = If(M.Shells.ContainsKey(a.Prop), Double.Parse(M.Shells(a.Prop)(1), Globalization.CultureInfo.InvariantCulture), 0)
        Dim n = 4 * r.Count
        Dim s11(n - 1), s22(n - 1) As Double
        For i = 0 To n - 1
            Dim c = r(i \ 4).Item1, k = r(i \ 4).Item2
            Dim pn = p(i Mod 4).Name
            Dim meet = M.AreasAt(pn).Count
            Dim R0 = NodeForce(b, p(i Mod 4), c, k) / meet
            If t > 0 AndAlso L1 > 0 AndAlso L2 > 0 Then
                s11(i) = 6 * R0 * L1 / (L2 * t * t) * M.L() ^ 2 / M.F()
                s22(i) = 6 * R0 * L2 / (L1 * t * t) * M.L() ^ 2 / M.F()
            End If
        Next
        NumberResults = n
        Fill(Obj, n, Function(i) Name)
        Fill(Elm, n, Function(i) Name)
        Fill(PointElm, n, Function(i) a.Points(i Mod 4))
        Fill(LoadCase, n, Function(i) r(i \ 4).Item1.Name)
        Fill(StepType, n, Function(i) StepName(r(i \ 4).Item1))
        Fill(StepNum, n, Function(i) r(i \ 4).Item1.Times(r(i \ 4).Item2))
        Fill(S11Bot, n, Function(i) s11(i)) : Fill(S22Bot, n, Function(i) s22(i))
        Fill(S11Top, n, Function(i) -s11(i)) : Fill(S22Top, n, Function(i) -s22(i))
        Fill(SMaxBot, n, Function(i) Math.Max(s11(i), s22(i))) : Fill(SMinBot, n, Function(i) Math.Min(s11(i), s22(i)))
        Fill(SMaxTop, n, Function(i) -Math.Min(s11(i), s22(i))) : Fill(SMinTop, n, Function(i) -Math.Max(s11(i), s22(i)))
        Fill(SVMBot, n, Function(i) Math.Sqrt(s11(i) ^ 2 - s11(i) * s22(i) + s22(i) ^ 2)) : Fill(SVMTop, n, Function(i) Math.Sqrt(s11(i) ^ 2 - s11(i) * s22(i) + s22(i) ^ 2))
        Fill(S12Top, n, Function(i) 0.0) : Fill(SAngleTop, n, Function(i) 0.0) : Fill(S12Bot, n, Function(i) 0.0) : Fill(SAngleBot, n, Function(i) 0.0)
        Fill(S13Avg, n, Function(i) 0.0) : Fill(S23Avg, n, Function(i) 0.0) : Fill(SMaxAvg, n, Function(i) 0.0) : Fill(SAngleAvg, n, Function(i) 0.0)
        Return 0
    End Function

    ' mm, positive when the link lengthens
    Private Function Elongation(b As Body, Name As String, d() As Double) As Double
        Dim l = M.FindLink(Name)
        Dim i = M.FindPoint(l.PointI), j = M.FindPoint(l.PointJ)
        Dim len = Math.Sqrt((j.X - i.X) ^ 2 + (j.Y - i.Y) ^ 2 + (j.Z - i.Z) ^ 2)
        Dim ez = If(len = 0, 1, (j.Z - i.Z) / len)
        Return (b.W(l.PointJ, d) - b.W(l.PointI, d)) * ez
    End Function

    ' N, tension positive
    Private Function Axial(b As Body, l As ModelLink, d() As Double) As Double
        If Not M.LinkProps.ContainsKey(l.Prop) Then Return 0
        Dim e = Elongation(b, l.Name, d)
        If M.LinkProps(l.Prop)(1).ToUpperInvariant() = "HOOK" AndAlso e < 0 Then Return 0
        Return Double.Parse(M.LinkProps(l.Prop)(0), Globalization.CultureInfo.InvariantCulture) * e
    End Function

    ' N, upward on the point, from its area springs
    Private Function SpringReaction(b As Body, Name As String, d() As Double) As Double
        Dim s = 0.0
        If Not b.At.ContainsKey(Name) Then Return 0
        For Each i In b.At(Name).Where(Function(x) x < b.Springs)
            s += b.SupportForce(i, d)
        Next
        Return s
    End Function

    ' Vertical force the point takes from its loads and supports (N); a point with neither that
    ' lies inside an area takes the mean of that area's corners.
    Private Function NodeForce(b As Body, p As ModelPoint, c As ModelCase, k As Integer, Optional inner As Boolean = True) As Double
        Dim s = b.Load(p, c, c.Factors(k), 2)
        If b.At.ContainsKey(p.Name) Then
            For Each i In b.At(p.Name)
                s += b.SupportForce(i, c.D(k))
            Next
        End If
        If s = 0 AndAlso inner Then
            Dim a = b.Host(p)
            If a IsNot Nothing Then s = a.Points.Average(Function(n) NodeForce(b, M.FindPoint(n), c, k, False))
        End If
        Return s
    End Function
End Class
