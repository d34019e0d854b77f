' Stand-in for the SAP2000 v16 .NET API: analysis and results, by the rule at the top of
' cSapModel.vb, only the members the callers use.
Imports System.Globalization

Public Class cAnalyze
    Private ReadOnly M As cSapModel

    Friend Sub New(model As cSapModel)
        M = model
    End Sub

    ''' <summary>
    ''' The stub returns 0 without building anything, and RunAnalysis works straight from the
    ''' objects. In SAP2000 this call builds the analysis model from the objects.
    ''' </summary>
    Public Function CreateAnalysisModel() As Integer
        Return 0
    End Function

    ' Status 1 not run, 3 could not be finished, 4 finished.
    Public Function GetCaseStatus(ByRef NumberItems As Integer, ByRef CaseName() As String, ByRef Status() As Integer) As Integer
        CaseName = M.Cases.Select(Function(c) c.Name).ToArray()
        Status = M.Cases.Select(Function(c) c.Status).ToArray()
        NumberItems = CaseName.Length
        Return 0
    End Function

    ''' <summary>
    ''' Every case is solved on each call, and no saved file path is needed. SAP2000 runs only the
    ''' cases set to run and requires the model to have been saved under a file name first. In place
    ''' of a finite element analysis, the stub solves one rigid body with three freedoms (lift and
    ''' two tilts) on area springs and links.
    ''' </summary>
    Public Function RunAnalysis() As Integer
        Dim b = New Body(M)
        M.Solved = b
        For Each c In M.Cases
            c.Times.Clear() : c.Factors.Clear() : c.D.Clear() : c.Periods.Clear()
            c.Status = 4
            Select Case c.Kind
                Case "MODAL"
                    ' Body.Periods yields at most three values, one per freedom, so a modal case
                    ' never has more than three modes here, whatever c.Modes asks for.
                    c.Periods.AddRange(b.Periods().Take(c.Modes))
                    If c.Periods.Count = 0 Then c.Status = 3
                Case "HISTORY"
                    ' Each step is a static solve with the loads scaled by the function's value at
                    ' i·Dt, so mass and damping play no part, unlike a SAP2000 time history
                    ' analysis.
                    For i = 0 To c.Steps
                        SolveStep(b, c, i * c.Dt, Func(c.Func, i * c.Dt))
                    Next
                Case Else
                    SolveStep(b, c, 0, 1)
            End Select
        Next
        Return 0
    End Function

    Private Sub SolveStep(b As Body, c As ModelCase, t As Double, factor As Double)
        Dim d = b.Solve(c, factor)
        ' With a singular stiffness the case is marked 3, and a zero displacement is still stored,
        ' so Times, Factors and D keep the same count.
        If d Is Nothing Then c.Status = 3 : d = New Double(2) {}
        c.Times.Add(t) : c.Factors.Add(factor) : c.D.Add(d)
    End Sub

    ' The function's value at t, straight between its (t, value) pairs, 0 outside them.
    Private Function Func(name As String, t As Double) As Double
        If Not M.Funcs.ContainsKey(name) Then Return 0
        Dim f = M.Funcs(name)
        For i = 0 To f.Length - 4 Step 2
            If t >= f(i) AndAlso t <= f(i + 2) Then
                Return f(i + 1) + (f(i + 3) - f(i + 1)) * (t - f(i)) / (f(i + 2) - f(i))
            End If
        Next
        Return 0
    End Function
End Class

' The rigid body of the area points on its supports.
Friend Class Body
    Friend ReadOnly M As cSapModel
    Friend ReadOnly OnBody As New HashSet(Of String)
    Friend Xc, Yc As Double
    Friend Springs As Integer
    ' supports: point, stiffness k, factor c (w of the point times c is the spring's lengthening),
    ' kind 0 both ways, 1 only while c·w <= 0, 2 only while c·w >= 0
    Friend ReadOnly SP As New List(Of String), SK As New List(Of Double), SC As New List(Of Double), SKind As New List(Of Integer)
    ' the supports of each point, by their place in SP
    Friend ReadOnly At As New Dictionary(Of String, List(Of Integer))
    ' the area each point lies inside of without being its corner (Nothing for none), as found
    Private ReadOnly Inside As New Dictionary(Of String, ModelArea)
    Private Boxes As List(Of Tuple(Of ModelArea, Double()))

    Friend Sub New(model As cSapModel)
        M = model
        For Each a In M.Areas
            For Each p In a.Points : OnBody.Add(p) : Next
        Next
        For Each l In M.Links
            For Each n In {l.PointI, l.PointJ}
                If Not OnBody.Contains(n) AndAlso Host(M.FindPoint(n)) IsNot Nothing Then OnBody.Add(n)
            Next
        Next
        If OnBody.Count > 0 Then
            Xc = OnBody.Average(Function(n) M.FindPoint(n).X)
            Yc = OnBody.Average(Function(n) M.FindPoint(n).Y)
        End If
        For Each a In M.Areas.Where(Function(x) x.Spring <> 0 AndAlso x.Points.Length = 4)
            Dim share = a.Spring * AreaOf(a) / 4
            For Each p In a.Points
                SP.Add(p) : SK.Add(share) : SC.Add(1) : SKind.Add(If(a.SpringType = 2, 1, 0))
            Next
        Next
        Springs = SP.Count
        For Each l In M.Links
            If Not M.LinkProps.ContainsKey(l.Prop) OrElse OnBody.Contains(l.PointI) = OnBody.Contains(l.PointJ) Then Continue For
            Dim i = M.FindPoint(l.PointI), j = M.FindPoint(l.PointJ)
            Dim len = Math.Sqrt((j.X - i.X) ^ 2 + (j.Y - i.Y) ^ 2 + (j.Z - i.Z) ^ 2)
            Dim ez = If(len = 0, 1, (j.Z - i.Z) / len)
            Dim onI = OnBody.Contains(l.PointI)
            SP.Add(If(onI, l.PointI, l.PointJ))
            SK.Add(Double.Parse(M.LinkProps(l.Prop)(0), CultureInfo.InvariantCulture))
            SC.Add(If(onI, -ez, ez))
            SKind.Add(If(M.LinkProps(l.Prop)(1).ToUpperInvariant() = "HOOK", 2, 0))
        Next
        For s = 0 To SP.Count - 1
            If Not At.ContainsKey(SP(s)) Then At(SP(s)) = New List(Of Integer)
            At(SP(s)).Add(s)
        Next
    End Sub

    ' The first area that p lies on without being one of its corners, or Nothing; areas whose
    ' corners' box (widened by 0.000001 mm) leaves p out are passed over.
    Friend Function Host(p As ModelPoint) As ModelArea
        If Boxes Is Nothing Then
            Boxes = M.Areas.Select(Function(a)
                                       Dim c = a.Points.Select(Function(n) M.FindPoint(n)).ToArray()
                                       Return Tuple.Create(a, {c.Min(Function(q) q.X) - 0.000001, c.Max(Function(q) q.X) + 0.000001, c.Min(Function(q) q.Y) - 0.000001,
                                                               c.Max(Function(q) q.Y) + 0.000001, c.Min(Function(q) q.Z) - 0.000001, c.Max(Function(q) q.Z) + 0.000001})
                                   End Function).ToList()
        End If
        If Not Inside.ContainsKey(p.Name) Then
            Dim found As ModelArea = Nothing
            For Each x In Boxes
                Dim bx = x.Item2
                If p.X < bx(0) OrElse p.X > bx(1) OrElse p.Y < bx(2) OrElse p.Y > bx(3) OrElse p.Z < bx(4) OrElse p.Z > bx(5) Then Continue For
                If Not x.Item1.Points.Contains(p.Name) AndAlso Lies(p, x.Item1) Then found = x.Item1 : Exit For
            Next
            Inside(p.Name) = found
        End If
        Return Inside(p.Name)
    End Function

    ' True when point p lies on the face of the four-cornered area a.
    Friend Function Lies(p As ModelPoint, a As ModelArea) As Boolean
        If a.Points.Length <> 4 Then Return False
        Dim c = a.Points.Select(Function(n) M.FindPoint(n)).ToArray()
        For Each t In {New Integer() {0, 1, 2}, New Integer() {0, 2, 3}}
            Dim v = {c(t(0)), c(t(1)), c(t(2))}
            Dim ok = True
            Dim nrm = Cross(v(0), v(1), v(0), v(2))
            If Math.Abs(Dot(nrm, p.X - v(0).X, p.Y - v(0).Y, p.Z - v(0).Z)) > 0.000001 * Math.Sqrt(Dot(nrm, nrm(0), nrm(1), nrm(2))) Then Continue For
            For k = 0 To 2
                If Dot(Cross(v(k), v((k + 1) Mod 3), v(k), p), nrm(0), nrm(1), nrm(2)) < 0 Then ok = False
            Next
            If ok Then Return True
        Next
        Return False
    End Function

    Private Shared Function Cross(a As ModelPoint, b As ModelPoint, c As ModelPoint, d As ModelPoint) As Double()
        Dim ux = b.X - a.X, uy = b.Y - a.Y, uz = b.Z - a.Z, vx = d.X - c.X, vy = d.Y - c.Y, vz = d.Z - c.Z
        Return {uy * vz - uz * vy, uz * vx - ux * vz, ux * vy - uy * vx}
    End Function

    Private Shared Function Dot(u() As Double, x As Double, y As Double, z As Double) As Double
        Return u(0) * x + u(1) * y + u(2) * z
    End Function

    Friend Function AreaOf(a As ModelArea) As Double
        Dim p = a.Points.Select(Function(n) M.FindPoint(n)).ToArray()
        Dim ax = p(2).X - p(0).X, ay = p(2).Y - p(0).Y, az = p(2).Z - p(0).Z
        Dim bx = p(3).X - p(1).X, by = p(3).Y - p(1).Y, bz = p(3).Z - p(1).Z
        Return 0.5 * Math.Sqrt((ay * bz - az * by) ^ 2 + (az * bx - ax * bz) ^ 2 + (ax * by - ay * bx) ^ 2)
    End Function

    Friend Function Lever(n As String) As Double()
        Dim p = M.FindPoint(n)
        Return {1, p.Y - Yc, -(p.X - Xc)}
    End Function

    Friend Function W(n As String, d() As Double) As Double
        If Not OnBody.Contains(n) Then Return 0
        Dim r = Lever(n)
        Return d(0) * r(0) + d(1) * r(1) + d(2) * r(2)
    End Function

    ' Force of support s on its point (vertical, N) for the body displacement d.
    Friend Function SupportForce(s As Integer, d() As Double) As Double
        Dim e = SC(s) * W(SP(s), d)
        If (SKind(s) = 1 AndAlso e > 0) OrElse (SKind(s) = 2 AndAlso e < 0) Then Return 0
        Return -SK(s) * e * SC(s)
    End Function

    ' Applied vertical load on point n in case c at the step's factor (N).
    Friend Function Load(p As ModelPoint, c As ModelCase, factor As Double, k As Integer) As Double
        Dim s = 0.0
        For i = 0 To c.Patterns.Count - 1
            If p.Loads.ContainsKey(c.Patterns(i)) Then s += p.Loads(c.Patterns(i))(k) * c.Scales(i) * factor
        Next
        Return s
    End Function

    ''' <summary>
    ''' Hook links and one-way springs are handled by re-solving with only the active supports until
    ''' no support changes state. After 50 passes, the last solution is returned as it stands.
    ''' </summary>
    Friend Function Solve(c As ModelCase, factor As Double) As Double()
        Dim F(2) As Double
        For Each p In M.Points.Where(Function(x) OnBody.Contains(x.Name))
            Dim fz = Load(p, c, factor, 2), r = Lever(p.Name)
            F(0) += fz
            F(1) += Load(p, c, factor, 3) + r(1) * fz
            F(2) += Load(p, c, factor, 4) + r(2) * fz
        Next
        Dim act = SP.Select(Function(x) True).ToArray()
        Dim d() As Double = Nothing
        For iter = 1 To 50
            Dim K(2, 2) As Double
            For s = 0 To SP.Count - 1
                If Not act(s) Then Continue For
                Dim r = Lever(SP(s))
                For i = 0 To 2
                    For j = 0 To 2
                        K(i, j) += SK(s) * SC(s) ^ 2 * r(i) * r(j)
                    Next
                Next
            Next
            d = Solve3(K, F)
            If d Is Nothing Then Return Nothing
            Dim changed = False
            For s = 0 To SP.Count - 1
                Dim e = SC(s) * W(SP(s), d)
                Dim now = Not ((SKind(s) = 1 AndAlso e > 0) OrElse (SKind(s) = 2 AndAlso e < 0))
                If now <> act(s) Then changed = True : act(s) = now
            Next
            If Not changed Then Exit For
        Next
        Return d
    End Function

    ' Lift, tilt about X, tilt about Y one at a time: 2π·√(M/K), longest first.
    Friend Function Periods() As List(Of Double)
        Dim T As New List(Of Double)
        For i = 0 To 2
            Dim mass = 0.0, stiff = 0.0
            For Each p In M.Points.Where(Function(x) OnBody.Contains(x.Name))
                mass += p.Mass * Lever(p.Name)(i) ^ 2
            Next
            For s = 0 To SP.Count - 1
                stiff += SK(s) * SC(s) ^ 2 * Lever(SP(s))(i) ^ 2
            Next
            If mass > 0 AndAlso stiff > 0 Then T.Add(2 * Math.PI * Math.Sqrt(mass / stiff))
        Next
        Return T.OrderByDescending(Function(x) x).ToList()
    End Function

    Private Shared Function Solve3(K(,) As Double, F() As Double) As Double()
        Dim a(2, 3) As Double
        Dim scale = 0.0
        For i = 0 To 2
            For j = 0 To 2
                a(i, j) = K(i, j) : scale = Math.Max(scale, Math.Abs(K(i, j)))
            Next
            a(i, 3) = F(i)
        Next
        If scale = 0 Then Return Nothing
        For col = 0 To 2
            Dim piv = col
            For r = col + 1 To 2
                If Math.Abs(a(r, col)) > Math.Abs(a(piv, col)) Then piv = r
            Next
            If Math.Abs(a(piv, col)) < scale * 0.000000000001 Then Return Nothing
            For j = 0 To 3
                Dim tmp = a(col, j) : a(col, j) = a(piv, j) : a(piv, j) = tmp
            Next
            For r = 0 To 2
                If r = col Then Continue For
                Dim q = a(r, col) / a(col, col)
                For j = col To 3
                    a(r, j) -= q * a(col, j)
                Next
            Next
        Next
        Return {a(0, 3) / a(0, 0), a(1, 3) / a(1, 1), a(2, 3) / a(2, 2)}
    End Function
End Class
