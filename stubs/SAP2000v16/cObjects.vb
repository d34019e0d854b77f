' Stand-in for the SAP2000 v16 .NET API: properties, objects, selection and load definitions of
' the model (rules at the top of cSapModel.vb), only the members the callers use.
Imports System.Globalization

Public Class cPropMaterial
    Private ReadOnly M As cSapModel

    Friend Sub New(model As cSapModel)
        M = model
    End Sub

    ''' <summary>
    ''' The material type is not kept in this stub, and the entry stays 0 until SetMPIsotropic gives
    ''' it a modulus; SAP2000 records the type with the material.
    ''' </summary>
    Public Function SetMaterial(Name As String, MatType As eMatType) As Integer
        M.Materials(Name) = 0
        Return 0
    End Function

    ''' <summary>
    ''' Only E is kept here, converted to N/mm²; Poisson's ratio U and the thermal coefficient A are
    ''' dropped, though SAP2000 stores both with the material.
    ''' </summary>
    Public Function SetMPIsotropic(Name As String, E As Double, U As Double, A As Double, Optional Temp As Double = 0) As Integer
        If Not M.Materials.ContainsKey(Name) Then Return 1
        M.Materials(Name) = E * M.F() / M.L() ^ 2
        Return 0
    End Function

    ''' <summary>
    ''' Nothing is stored in this stub beyond checking that the material exists; SAP2000 sets the
    ''' steel strengths and stress-strain curve from these arguments.
    ''' </summary>
    Public Function SetOSteel_1(Name As String, Fy As Double, Fu As Double, EFy As Double, EFu As Double, SSType As Integer, SSHysType As Integer, StrainAtHardening As Double, StrainAtMaxStress As Double, StrainAtRupture As Double, FinalSlope As Double) As Integer
        Return If(M.Materials.ContainsKey(Name), 0, 1)
    End Function

    ''' <summary>
    ''' The weight or mass value is ignored here, unlike SAP2000, which stores it on the material.
    ''' </summary>
    Public Function SetWeightAndMass(Name As String, MyOption As Integer, Value As Double, Optional Temp As Double = 0) As Integer
        Return If(M.Materials.ContainsKey(Name), 0, 1)
    End Function
End Class

Public Class cPropArea
    Private ReadOnly M As cSapModel

    Friend Sub New(model As cSapModel)
        M = model
    End Sub

    ''' <summary>
    ''' Only the material and the bending thickness are kept; the shell type, drilling flag,
    ''' material angle and membrane thickness are ignored here, though SAP2000 stores them in the
    ''' property.
    ''' </summary>
    Public Function SetShell_1(Name As String, ShellType As Integer, IncludeDrillingDOF As Boolean, MatProp As String, MatAng As Double, MembraneThickness As Double, BendingThickness As Double) As Integer
        M.Shells(Name) = {MatProp, (BendingThickness * M.L()).ToString(CultureInfo.InvariantCulture)}
        Return 0
    End Function
End Class

Public Class cPropLink
    Private ReadOnly M As cSapModel

    Friend Sub New(model As cSapModel)
        M = model
    End Sub

    ' The axial stiffness is the first value of the first stiffness list; a hook acts in tension only.
    Public Function SetHook(Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef Opening() As Double, DJ2 As Double, DJ3 As Double) As Integer
        M.LinkProps(Name) = {(Ke(0) * M.F() / M.L()).ToString(CultureInfo.InvariantCulture), "HOOK"}
        Return 0
    End Function
End Class

Public Class cAreaObj
    Private ReadOnly M As cSapModel

    Friend Sub New(model As cSapModel)
        M = model
    End Sub

    Public Function AddByCoord(NumberPoints As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, ByRef Name As String) As Integer
        Dim pts(NumberPoints - 1) As String
        For i = 0 To NumberPoints - 1
            pts(i) = M.AddPoint(X(i) * M.L(), Y(i) * M.L(), Z(i) * M.L())
        Next
        Name = M.AddArea("Default", pts).Name
        Return 0
    End Function

    Public Function SetProperty(Name As String, PropName As String) As Integer
        Dim a = M.FindArea(Name)
        If a Is Nothing OrElse Not M.Shells.ContainsKey(PropName) Then Return 1
        a.Prop = PropName
        Return 0
    End Function

    Public Function GetProperty(Name As String, ByRef PropName As String) As Integer
        Dim a = M.FindArea(Name)
        If a Is Nothing Then Return 1
        PropName = a.Prop
        Return 0
    End Function

    Public Function GetPoints(Name As String, ByRef NumberPoints As Integer, ByRef Point() As String) As Integer
        Dim a = M.FindArea(Name)
        If a Is Nothing Then Return 1
        NumberPoints = a.Points.Length
        Point = CType(a.Points.Clone(), String())
        Return 0
    End Function

    Public Function SetModifiers(Name As String, ByRef Value() As Double, Optional ItemType As eItemType = eItemType.Object) As Integer
        For Each a In Targets(Name, ItemType)
            a.Modifiers = CType(Value.Clone(), Double())
        Next
        Return 0
    End Function

    ' Spring type 2 acts in compression only; the stiffness is per unit area.
    Public Function SetSpring(Name As String, MyType As Integer, s As Double, SimpleSpringType As Integer, LinkProp As String, Face As Integer, SpringLocalOneType As Integer, Dir As Integer, Outward As Boolean, ByRef Vec() As Double) As Integer
        Dim a = M.FindArea(Name)
        If a Is Nothing Then Return 1
        a.Spring = s * M.F() / M.L() ^ 3
        a.SpringType = SimpleSpringType
        Return 0
    End Function

    Public Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
        MyName = M.Areas.Select(Function(a) a.Name).ToArray()
        NumberNames = MyName.Length
        Return 0
    End Function

    Private Function Targets(Name As String, ItemType As eItemType) As List(Of ModelArea)
        If ItemType = eItemType.SelectedObjects Then Return M.Areas.Where(Function(a) M.Selected.Contains(a)).ToList()
        Return M.Areas.Where(Function(a) a.Name = Name).ToList()
    End Function
End Class

Public Class cLinkObj
    Private ReadOnly M As cSapModel

    Friend Sub New(model As cSapModel)
        M = model
    End Sub

    ' Every link joins its two points; the single-joint flag is not looked at.
    Public Function AddByCoord(xi As Double, yi As Double, zi As Double, xj As Double, yj As Double, zj As Double, ByRef Name As String, IsSingleJoint As Boolean, PropName As String, UserName As String) As Integer
        If Not M.LinkProps.ContainsKey(PropName) Then Return 1
        Dim L = M.L()
        M.NextLink += 1
        Name = If(UserName = "", CStr(M.NextLink), UserName)
        M.Links.Add(New ModelLink With {.Name = Name, .PointI = M.AddPoint(xi * L, yi * L, zi * L), .PointJ = M.AddPoint(xj * L, yj * L, zj * L), .Prop = PropName})
        Return 0
    End Function

    Public Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
        MyName = M.Links.Select(Function(k) k.Name).ToArray()
        NumberNames = MyName.Length
        Return 0
    End Function
End Class

Public Class cPointObj
    Private ReadOnly M As cSapModel

    Friend Sub New(model As cSapModel)
        M = model
    End Sub

    ''' <summary>
    ''' CSys is ignored, so coordinates always come back in global axes, whereas SAP2000 reports
    ''' them in the named coordinate system.
    ''' </summary>
    Public Function GetCoordCartesian(Name As String, ByRef X As Double, ByRef Y As Double, ByRef Z As Double, Optional CSys As String = "Global") As Integer
        Dim p = M.FindPoint(Name)
        If p Is Nothing Then Return 1
        X = p.X / M.L() : Y = p.Y / M.L() : Z = p.Z / M.L()
        Return 0
    End Function

    ' Value: F1, F2, F3, M1, M2, M3 in the present units.
    Public Function SetLoadForce(Name As String, LoadPat As String, ByRef Value() As Double, Optional Replace As Boolean = False, Optional CSys As String = "Global", Optional ItemType As eItemType = eItemType.Object) As Integer
        Dim p = M.FindPoint(Name)
        If p Is Nothing OrElse Not M.Patterns.Contains(LoadPat) Then Return 1
        Dim v(5) As Double
        If Not Replace AndAlso p.Loads.ContainsKey(LoadPat) Then v = p.Loads(LoadPat)
        For i = 0 To 5
            v(i) += Value(i) * M.F() * If(i < 3, 1, M.L())
        Next
        p.Loads(LoadPat) = v
        Return 0
    End Function

    ' Object type 5 is an area and 7 a link; PointNumber is the point's place in the object, from 1.
    Public Function GetConnectivity(Name As String, ByRef NumberItems As Integer, ByRef ObjectType() As Integer, ByRef ObjectName() As String, ByRef PointNumber() As Integer) As Integer
        If M.FindPoint(Name) Is Nothing Then Return 1
        Dim t As New List(Of Integer), n As New List(Of String), k As New List(Of Integer)
        For Each a In M.AreasAt(Name)
            t.Add(5) : n.Add(a.Name) : k.Add(Array.IndexOf(a.Points, Name) + 1)
        Next
        For Each l In M.Links
            If l.PointI = Name Then t.Add(7) : n.Add(l.Name) : k.Add(1)
            If l.PointJ = Name Then t.Add(7) : n.Add(l.Name) : k.Add(2)
        Next
        NumberItems = t.Count
        ObjectType = t.ToArray() : ObjectName = n.ToArray() : PointNumber = k.ToArray()
        Return 0
    End Function
End Class

Public Class cSelect
    Private ReadOnly M As cSapModel

    Friend Sub New(model As cSapModel)
        M = model
    End Sub

    Public Function All(Optional DeSelect As Boolean = False) As Integer
        ' Only model objects are ever selected, so as many selected as there are objects is all of them.
        If Not DeSelect AndAlso M.Selected.Count = M.Points.Count + M.Areas.Count + M.Links.Count Then Return 0
        For Each l In New IList() {M.Points, M.Areas, M.Links}
            If DeSelect Then M.Selected.ExceptWith(l.Cast(Of Object)) Else M.Selected.UnionWith(l.Cast(Of Object))
        Next
        Return 0
    End Function

    Public Function ClearSelection() As Integer
        M.Selected.Clear()
        Return 0
    End Function

    Public Function PropertyArea(Name As String, Optional DeSelect As Boolean = False) As Integer
        If Not M.Shells.ContainsKey(Name) Then Return 1
        For Each a In M.Areas.Where(Function(x) x.Prop = Name)
            Mark(a, DeSelect)
        Next
        Return 0
    End Function

    ' Objects lying wholly inside the box; of the object kinds only points, areas and links are kept.
    Public Function CoordinateRange(XMin As Double, XMax As Double, YMin As Double, YMax As Double, ZMin As Double, ZMax As Double, DeSelect As Boolean, CSys As String, IncludeIntersections As Boolean, Point As Boolean, Line As Boolean, Area As Boolean, Solid As Boolean, Link As Boolean) As Integer
        Dim L = M.L()
        Dim inside = Function(n As String)
                         Dim p = M.FindPoint(n)
                         Return p.X >= XMin * L AndAlso p.X <= XMax * L AndAlso p.Y >= YMin * L AndAlso p.Y <= YMax * L AndAlso p.Z >= ZMin * L AndAlso p.Z <= ZMax * L
                     End Function
        If Point Then
            For Each p In M.Points.Where(Function(x) inside(x.Name))
                Mark(p, DeSelect)
            Next
        End If
        If Area Then
            For Each a In M.Areas.Where(Function(x) x.Points.All(inside))
                Mark(a, DeSelect)
            Next
        End If
        If Link Then
            For Each k In M.Links.Where(Function(x) inside(x.PointI) AndAlso inside(x.PointJ))
                Mark(k, DeSelect)
            Next
        End If
        Return 0
    End Function

    ' Object type 1 is a point, 5 an area and 7 a link.
    Public Function GetSelected(ByRef NumberItems As Integer, ByRef ObjectType() As Integer, ByRef ObjectName() As String) As Integer
        Dim t As New List(Of Integer), n As New List(Of String)
        For Each p In M.Points.Where(Function(x) M.Selected.Contains(x))
            t.Add(1) : n.Add(p.Name)
        Next
        For Each a In M.Areas.Where(Function(x) M.Selected.Contains(x))
            t.Add(5) : n.Add(a.Name)
        Next
        For Each k In M.Links.Where(Function(x) M.Selected.Contains(x))
            t.Add(7) : n.Add(k.Name)
        Next
        NumberItems = t.Count
        ObjectType = t.ToArray() : ObjectName = n.ToArray()
        Return 0
    End Function

    Private Sub Mark(o As Object, DeSelect As Boolean)
        If DeSelect Then M.Selected.Remove(o) Else M.Selected.Add(o)
    End Sub
End Class

Public Class cEditArea
    Private ReadOnly M As cSapModel

    Friend Sub New(model As cSapModel)
        M = model
    End Sub

    ' Mesh type 1: N1 x N2 equal quads (N1 along side 1-2, N2 along side 1-4); 2: each side in as
    ' few equal parts as keep them no longer than MaxSize1 (side 1-2) and MaxSize2 (side 1-4);
    ' 5: cut along both sides by lines through the selected points that lie on the area (an area
    ' with no such point off its corners stays as it is). The sub-areas are named as new areas.
    Public Function Divide(Name As String, MeshType As Integer, ByRef NumberAreas As Integer, ByRef AreaName() As String, n1 As Integer, n2 As Integer, MaxSize1 As Double, MaxSize2 As Double,
                           PointOnEdgeFromGrid As Boolean, PointOnEdgeFromLine As Boolean, PointOnEdgeFromPoint As Boolean, ExtendCookieCutLines As Boolean,
                           Rotation As Double, MaxSizeGeneral As Double, LocalAxesOnEdge As Boolean, LocalAxesOnFace As Boolean,
                           RestraintsOnEdge As Boolean, RestraintsOnFace As Boolean) As Integer
        Dim a = M.FindArea(Name)
        If a Is Nothing OrElse a.Points.Length <> 4 Then Return 1
        Dim c = a.Points.Select(Function(n) M.FindPoint(n)).ToArray()
        Dim xyz = {c.Select(Function(p) p.X).ToArray(), c.Select(Function(p) p.Y).ToArray(), c.Select(Function(p) p.Z).ToArray()}
        Dim at = Function(u As Double, v As Double, k As Integer)
                     Dim q = xyz(k)
                     Return q(0) + u * (q(1) - q(0)) + v * (q(3) - q(0)) + u * v * (q(0) - q(1) + q(2) - q(3))
                 End Function
        Dim side = Function(j As Integer) {c(j).X - c(0).X, c(j).Y - c(0).Y, c(j).Z - c(0).Z}
        Dim e1 = side(1), e2 = side(3)
        Dim dot = Function(p() As Double, q() As Double) p(0) * q(0) + p(1) * q(1) + p(2) * q(2)
        Dim L1 = Math.Sqrt(dot(e1, e1)), L2 = Math.Sqrt(dot(e2, e2))
        Dim us As New List(Of Double) From {0, 1}, vs As New List(Of Double) From {0, 1}
        Select Case MeshType
            Case 1, 2
                If MeshType = 2 Then
                    If MaxSize1 <= 0 OrElse MaxSize2 <= 0 Then Return 1
                    n1 = CInt(Math.Ceiling(L1 / (MaxSize1 * M.L()) - 0.000000001))
                    n2 = CInt(Math.Ceiling(L2 / (MaxSize2 * M.L()) - 0.000000001))
                End If
                If n1 < 1 OrElse n2 < 1 Then Return 1
                us.AddRange(Enumerable.Range(1, n1 - 1).Select(Function(i) i / n1))
                vs.AddRange(Enumerable.Range(1, n2 - 1).Select(Function(j) j / n2))
            Case 5
                ' (u, v) from the point's offset along the two sides; the point is on the area
                ' when the area's own (u, v) place is the point.
                Dim g11 = dot(e1, e1), g22 = dot(e2, e2), g12 = dot(e1, e2), g = g11 * g22 - g12 ^ 2
                If g <= 0 Then Return 1
                Dim lo = xyz.Select(Function(q) q.Min() - 0.000001).ToArray(), hi = xyz.Select(Function(q) q.Max() + 0.000001).ToArray()
                For Each p In M.Points
                    If p.X < lo(0) OrElse p.X > hi(0) OrElse p.Y < lo(1) OrElse p.Y > hi(1) OrElse p.Z < lo(2) OrElse p.Z > hi(2) Then Continue For
                    Dim dx = p.X - c(0).X, dy = p.Y - c(0).Y, dz = p.Z - c(0).Z
                    Dim d1 = dx * e1(0) + dy * e1(1) + dz * e1(2), d2 = dx * e2(0) + dy * e2(1) + dz * e2(2)
                    Dim u = (d1 * g22 - d2 * g12) / g, v = (d2 * g11 - d1 * g12) / g
                    If u < -0.000001 OrElse u > 1.000001 OrElse v < -0.000001 OrElse v > 1.000001 OrElse Not M.Selected.Contains(p) Then Continue For
                    If Math.Abs(at(u, v, 0) - p.X) + Math.Abs(at(u, v, 1) - p.Y) + Math.Abs(at(u, v, 2) - p.Z) > 0.000001 Then Continue For
                    us.Add(u) : vs.Add(v)
                Next
            Case Else
                Return 1
        End Select
        ' cuts closer than the point-merging distance are one
        Dim cuts = Function(t As List(Of Double), len As Double)
                       Dim r As New List(Of Double)
                       For Each x In t.Select(Function(y) Math.Min(1, Math.Max(0, y))).OrderBy(Function(y) y)
                           If r.Count = 0 OrElse (x - r.Last()) * len > 0.000001 Then r.Add(x)
                       Next
                       r(r.Count - 1) = 1
                       Return r
                   End Function
        us = cuts(us, L1) : vs = cuts(vs, L2)
        If us.Count = 2 AndAlso vs.Count = 2 Then
            NumberAreas = 1
            AreaName = {a.Name}
            Return 0
        End If
        Dim pt = Function(i As Integer, j As Integer) M.AddPoint(at(us(i), vs(j), 0), at(us(i), vs(j), 1), at(us(i), vs(j), 2))
        Dim names As New List(Of String)
        M.Areas.Remove(a)
        M.AreasChanged()
        M.Selected.Remove(a)
        For j = 0 To vs.Count - 2
            For i = 0 To us.Count - 2
                Dim b = M.AddArea(a.Prop, {pt(i, j), pt(i + 1, j), pt(i + 1, j + 1), pt(i, j + 1)})
                b.Spring = a.Spring : b.SpringType = a.SpringType : b.Modifiers = a.Modifiers
                names.Add(b.Name)
            Next
        Next
        NumberAreas = names.Count
        AreaName = names.ToArray()
        Return 0
    End Function
End Class

Public Class cLoadPatterns
    Private ReadOnly M As cSapModel

    Friend Sub New(model As cSapModel)
        M = model
    End Sub

    ' With AddLoadCase a static case of the same name applies the pattern at scale 1.
    Public Function Add(Name As String, MyType As eLoadPatternType, Optional SelfWTMultiplier As Double = 0, Optional AddLoadCase As Boolean = True) As Integer
        If M.Patterns.Contains(Name) Then Return 1
        M.Patterns.Add(Name)
        If AddLoadCase Then
            Dim c = M.AddCase(Name, "STATIC")
            c.Patterns.Add(Name) : c.Scales.Add(1)
        End If
        Return 0
    End Function
End Class

Public Class cLoadCases
    Private ReadOnly M As cSapModel
    Public ReadOnly Property StaticNonlinear As cCaseStaticNonlinear

    Friend Sub New(model As cSapModel)
        M = model
        StaticNonlinear = New cCaseStaticNonlinear(model)
    End Sub

    Public Function Delete(Name As String) As Integer
        Return If(M.Cases.RemoveAll(Function(c) c.Name = Name) > 0, 0, 1)
    End Function
End Class

Public Class cCaseStaticNonlinear
    Private ReadOnly M As cSapModel

    Friend Sub New(model As cSapModel)
        M = model
    End Sub

    Public Function SetCase(Name As String) As Integer
        Dim c = M.AddCase(Name, "STATIC")
        c.Patterns.Clear() : c.Scales.Clear()
        Return 0
    End Function

    ' LoadType "Load" names a load pattern.
    Public Function SetLoads(Name As String, NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef SF() As Double) As Integer
        Dim c = M.FindCase(Name)
        If c Is Nothing Then Return 1
        c.Patterns.Clear() : c.Scales.Clear()
        For i = 0 To NumberLoads - 1
            If LoadType(i) <> "Load" OrElse Not M.Patterns.Contains(LoadName(i)) Then Return 1
            c.Patterns.Add(LoadName(i)) : c.Scales.Add(SF(i))
        Next
        c.Status = 1
        Return 0
    End Function
End Class
