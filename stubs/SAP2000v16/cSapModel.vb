' Stand-in for the SAP2000 v16 .NET API (namespace SAP2000v16): the model object and its parts,
' only the members that 001_AutoBase and 003_sapRunner call. Every call returns 0 when done and
' a non-zero value when it cannot be done, as the callers expect.
'
' The model is kept in memory in N and mm; each call converts from and to the present units.
' Points are merged by coordinate. Points, areas and links are named "1", "2", … per kind in
' creation order; Divide replaces an area by quad sub-areas that keep its property, spring and
' modifiers: mesh type 1 N1 x N2 equal parts, 2 equal parts no longer than the maximum sizes
' along sides 1-2 and 1-4, 5 cut along both sides through the selected points lying on it.
'
' Analysis rule (RunAnalysis), the same for every case:
'   All points that belong to an area, or lie on one, move together as one rigid body that only
'   lifts and tilts: w = w0 + rx·(y - yc) - ry·(x - xc), xc/yc the mean of the body points. Every
'   other point is fixed. The body rests on the area springs (each area corner takes k·A/4; spring
'   type 2 acts in compression only) and on the links that join it to a fixed point (an axial
'   spring of the link property's stiffness; a hook link acts in tension only). Point loads F3, M1,
'   M2 on body points are balanced by the supports in action, found by repeating the solution
'   until the set of supports in action no longer changes.
'   - static case: one step with its load patterns times their scale factors;
'   - history case: steps 0..n at t = i·dt, the loads times scale times the case function at t;
'   - modal case: for lift, tilt about X and tilt about Y taken one at a time, the period
'     2π·√(M/K) from the point masses and all supports in action, longest first.
'   A link's U1 is its elongation and P = stiffness × U1 (0 for a hook in compression), given at
'   its I end and, opposite, its J end. A joint's F3 is the reaction of its springs. A shell
'   corner's stresses come from the vertical force R that its point takes from its supports and
'   loads (a point with neither, inside another area, the mean of that area's corners), shared by
'   the n areas meeting there: S11 = ±6·(R/n)·L1/(L2·t²), S22 = ±6·(R/n)·L2/(L1·t²)
'   (L1 = side 1-2, L2 = side 2-3, t the shell thickness; bottom +, top -).
'   A case that could not be solved (no supports left) gets status 3, a solved one 4; not run 1.
'
' File format (File.Save / File.OpenFile), a text file of lines "KEYWORD field field …" in N and
' mm, fields apart by blanks, ';' starts a comment line:
'   MATERIAL name E                     SHELL name material thickness
'   LINKPROP name stiffness HOOK|LINEAR POINT name x y z          MASS point mass
'   AREA name shell p1 p2 p3 p4         SPRING area k type        LINK name pointI pointJ linkprop
'   PATTERN name                        LOAD point pattern F1 F2 F3 M1 M2 M3
'   FUNC name t1 v1 t2 v2 …             CASE name STATIC pattern scale [pattern scale …]
'   CASE name MODAL modes               CASE name HISTORY dt steps function pattern scale […]

Friend Class ModelPoint
    Public Name As String
    Public X, Y, Z, Mass As Double
    Public Loads As New Dictionary(Of String, Double())
End Class

Friend Class ModelArea
    Public Name, Prop As String
    Public Points() As String
    Public Spring As Double
    Public SpringType As Integer
    Public Modifiers() As Double
End Class

Friend Class ModelLink
    Public Name, PointI, PointJ, Prop As String
End Class

Friend Class ModelCase
    Public Name, Kind As String
    Public Patterns As New List(Of String)
    Public Scales As New List(Of Double)
    Public Modes, Steps As Integer
    Public Dt As Double
    Public Func As String = ""
    Public Status As Integer = 1
    Public Times As New List(Of Double)
    Public Factors As New List(Of Double)
    Public D As New List(Of Double())
    Public Periods As New List(Of Double)
End Class

Public Class cSapModel
    Friend Present As eUnits = eUnits.kip_in_F
    Friend Points As New List(Of ModelPoint)
    Friend Areas As New List(Of ModelArea)
    Friend Links As New List(Of ModelLink)
    Friend Materials As New Dictionary(Of String, Double)
    Friend Shells As New Dictionary(Of String, String())
    Friend LinkProps As New Dictionary(Of String, String())
    Friend Patterns As New List(Of String)
    Friend Cases As New List(Of ModelCase)
    Friend Funcs As New Dictionary(Of String, Double())
    Friend Selected As New HashSet(Of Object)
    Friend OutputCases As New HashSet(Of String)
    Friend NextPoint, NextArea, NextLink As Integer

    Public ReadOnly Property File As New cFile(Me)
    Public ReadOnly Property View As New cView
    Public ReadOnly Property PropMaterial As New cPropMaterial(Me)
    Public ReadOnly Property PropArea As New cPropArea(Me)
    Public ReadOnly Property PropLink As New cPropLink(Me)
    Public ReadOnly Property AreaObj As New cAreaObj(Me)
    Public ReadOnly Property LinkObj As New cLinkObj(Me)
    Public ReadOnly Property PointObj As New cPointObj(Me)
    Public ReadOnly Property SelectObj As New cSelect(Me)
    Public ReadOnly Property EditArea As New cEditArea(Me)
    Public ReadOnly Property LoadPatterns As New cLoadPatterns(Me)
    Public ReadOnly Property LoadCases As New cLoadCases(Me)
    Public ReadOnly Property Analyze As New cAnalyze(Me)
    Public ReadOnly Property Results As New cAnalysisResults(Me)

    Public Function InitializeNewModel(Optional Units As eUnits = eUnits.kip_in_F) As Integer
        Clear()
        Present = Units
        Return 0
    End Function

    Public Function SetPresentUnits(Units As eUnits) As Integer
        Present = Units
        Return 0
    End Function

    Friend Sub Clear()
        Points.Clear() : Areas.Clear() : Links.Clear() : Materials.Clear() : Shells.Clear()
        LinkProps.Clear() : Patterns.Clear() : Cases.Clear() : Funcs.Clear() : Selected.Clear()
        OutputCases.Clear()
        NextPoint = 0 : NextArea = 0 : NextLink = 0
        ByName.Clear() : ByPlace.Clear() : Indexed = 0
        AreasChanged()
    End Sub

    ' mm per length unit and N per force unit of the present units
    Friend Function L() As Double
        Select Case Present
            Case eUnits.kip_in_F : Return 25.4
            Case eUnits.kN_m_C : Return 1000
            Case Else : Return 1
        End Select
    End Function

    Friend Function F() As Double
        Select Case Present
            Case eUnits.kip_in_F : Return 4448.2216152605
            Case eUnits.kN_m_C : Return 1000
            Case Else : Return 1
        End Select
    End Function

    Friend Function FindPoint(name As String) As ModelPoint
        Index()
        Dim p As ModelPoint = Nothing
        Return If(ByName.TryGetValue(name, p), p, Nothing)
    End Function

    ' The points by name and by place (to 0.00001 mm), brought up to the list when looked at.
    Private ReadOnly ByName As New Dictionary(Of String, ModelPoint), ByPlace As New Dictionary(Of Tuple(Of Long, Long, Long), ModelPoint)
    Private Indexed As Integer

    Private Sub Index()
        For i = Indexed To Points.Count - 1
            Dim p = Points(i)
            If Not ByName.ContainsKey(p.Name) Then ByName(p.Name) = p
            If Not ByPlace.ContainsKey(Place(p.X, p.Y, p.Z)) Then ByPlace(Place(p.X, p.Y, p.Z)) = p
        Next
        Indexed = Points.Count
    End Sub

    Private Shared Function Place(x As Double, y As Double, z As Double) As Tuple(Of Long, Long, Long)
        Return Tuple.Create(CLng(Math.Round(x * 100000)), CLng(Math.Round(y * 100000)), CLng(Math.Round(z * 100000)))
    End Function

    Friend Function FindArea(name As String) As ModelArea
        IndexAreas()
        Dim a As ModelArea = Nothing
        Return If(ByArea.TryGetValue(name, a), a, Nothing)
    End Function

    ' The areas meeting at a point, in creation order.
    Friend Function AreasAt(point As String) As List(Of ModelArea)
        IndexAreas()
        Dim r As List(Of ModelArea) = Nothing
        Return If(AtPoint.TryGetValue(point, r), r, New List(Of ModelArea))
    End Function

    ' The areas by name and by point, made again after the areas change (AreasChanged), which
    ' also lets go of the last analysis' body.
    Private ByArea As Dictionary(Of String, ModelArea), AtPoint As Dictionary(Of String, List(Of ModelArea))
    Friend Solved As Body

    Friend Sub AreasChanged()
        ByArea = Nothing : Solved = Nothing
    End Sub

    Private Sub IndexAreas()
        If ByArea IsNot Nothing Then Return
        ByArea = New Dictionary(Of String, ModelArea) : AtPoint = New Dictionary(Of String, List(Of ModelArea))
        For Each a In Areas
            If Not ByArea.ContainsKey(a.Name) Then ByArea(a.Name) = a
            For Each n In a.Points.Distinct()
                If Not AtPoint.ContainsKey(n) Then AtPoint(n) = New List(Of ModelArea)
                AtPoint(n).Add(a)
            Next
        Next
    End Sub

    Friend Function FindLink(name As String) As ModelLink
        Return Links.Find(Function(k) k.Name = name)
    End Function

    Friend Function FindCase(name As String) As ModelCase
        Return Cases.Find(Function(c) c.Name = name)
    End Function

    ' coordinates in mm; an existing point at the same place is reused
    Friend Function AddPoint(x As Double, y As Double, z As Double) As String
        Index()
        Dim p As ModelPoint = Nothing
        If ByPlace.TryGetValue(Place(x, y, z), p) Then Return p.Name
        NextPoint += 1
        Points.Add(New ModelPoint With {.Name = CStr(NextPoint), .X = x, .Y = y, .Z = z})
        Return CStr(NextPoint)
    End Function

    Friend Function AddArea(prop As String, pts() As String) As ModelArea
        NextArea += 1
        Dim a As New ModelArea With {.Name = CStr(NextArea), .Prop = prop, .Points = pts}
        Areas.Add(a)
        AreasChanged()
        Return a
    End Function

    Friend Function AddCase(name As String, kind As String) As ModelCase
        Dim c = FindCase(name)
        If c Is Nothing Then
            c = New ModelCase With {.Name = name}
            Cases.Add(c)
        End If
        c.Kind = kind
        c.Status = 1
        Return c
    End Function
End Class

Public Class cView
    Public Function RefreshView(Optional Window As Integer = 0, Optional Zoom As Boolean = True) As Integer
        Return 0
    End Function
End Class
