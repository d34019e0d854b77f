' Stands in for the host program's model and its two callback objects (IComCallBack and
' IComCallBackRibbon): a small model read from a text file (points, frames, areas, sections), the
' window states the drawing code asks for, and the host's answers to the ribbon and menu queries.
' Every action the form asks of the host is printed on the console.
Imports DorveVo
Imports DorveVo.SAP2000Form

Partial Public Class HostModel
    Implements IComCallBack, IComCallBackRibbon

    Private ReadOnly m_Store As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly Sections As New List(Of SECTIONARRAY)
    Public ReadOnly ShellSections As New List(Of SHELLSECTIONARRAY)
    ''' <summary>Point displacements of the case shown deformed (D lines), 1-based; none without D lines.</summary>
    Public Displacements() As S_VECT
    ''' <summary>Displaced point coordinates at the scale of the last FrameDispTrans, 1-based.</summary>
    Private m_FramePoints() As S_VECT
    Public ModelLoaded As Boolean

    Private Shared Function K(ByVal name As String, ByVal ParamArray index() As Object) As String
        Return name & "|" & String.Join("|", index)
    End Function

    Private Function GetV(Of T)(ByVal key As String) As T
        Dim v As Object = Nothing
        If m_Store.TryGetValue(key, v) AndAlso v IsNot Nothing Then Return CType(v, T)
        Return Nothing
    End Function

    Private Sub SetV(ByVal key As String, ByVal value As Object)
        m_Store(key) = value
    End Sub

    Private Shared Sub Log(ByVal text As String)
        Console.WriteLine(text)
    End Sub

#Region " Model file "
    ''' <summary>
    ''' Reads the model file: P name x y z, F name p1 p2 section, A name p1 p2 p3 [p4] [shell section],
    ''' S name [shape depth width flange web], H name thickness, V item ... (window items shown),
    ''' D point ux uy uz and D scale factor (the deformed shape).
    ''' Frames get their local axes (T) and length (XL), areas their local axes (T).
    ''' </summary>
    Public Sub Load(ByVal fileName As String)
        Dim points As New List(Of S_POINTOBJECTS)
        Dim lines As New List(Of S_LINEOBJECTS)
        Dim areas As New List(Of S_AREAOBJECTS)
        Dim pointIndex As New Dictionary(Of String, Integer)
        Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Dim showItems As New List(Of String)
        Dim disps As New List(Of KeyValuePair(Of String, S_VECT))
        For Each raw As String In IO.File.ReadAllLines(fileName)
            Dim t() As String = raw.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            If t.Length = 0 OrElse t(0).StartsWith("#") Then Continue For
            Select Case t(0).ToUpperInvariant()
                Case "S"
                    Dim sec As New SECTIONARRAY
                    sec.sname = t(1)
                    If t.Length > 6 Then
                        sec.sh = CInt(t(2))
                        sec.t3 = Double.Parse(t(3), inv) : sec.T2 = Double.Parse(t(4), inv)
                        sec.TF = Double.Parse(t(5), inv) : sec.TW = Double.Parse(t(6), inv)
                        sec.T2B = sec.T2 : sec.tfb = sec.TF
                    End If
                    Sections.Add(sec)
                Case "H"
                    ShellSections.Add(New SHELLSECTIONARRAY With {.Name = t(1), .Thickness = Double.Parse(t(2), inv)})
                Case "V"
                    showItems.AddRange(t.Skip(1))
                Case "D"
                    If t(1).ToLowerInvariant() = "scale" Then
                        ScaleFactor = CInt(Double.Parse(t(2), inv))
                    Else
                        disps.Add(New KeyValuePair(Of String, S_VECT)(t(1), New S_VECT With {.x = Double.Parse(t(2), inv), .y = Double.Parse(t(3), inv), .z = Double.Parse(t(4), inv)}))
                    End If
                Case "P"
                    Dim p As New S_POINTOBJECTS
                    p.Name = t(1)
                    p.gx = Double.Parse(t(2), inv) : p.gy = Double.Parse(t(3), inv) : p.gz = Double.Parse(t(4), inv)
                    p.x = p.gx : p.y = p.gy : p.z = p.gz
                    p.alive = True
                    ReDim p.inwindow(4) : ReDim p.visible(4)
                    For w As Integer = 1 To 4
                        p.inwindow(w) = True : p.visible(w) = True
                    Next
                    points.Add(p)
                    pointIndex(t(1)) = points.Count
                Case "F"
                    Dim l As New S_LINEOBJECTS
                    l.name = t(1)
                    ReDim l.point(2)
                    l.point(1) = pointIndex(t(2)) : l.point(2) = pointIndex(t(3))
                    l.s = If(t.Length > 4, Sections.FindIndex(Function(x) x.sname = t(4)) + 1, 0)
                    l.sanalysis = l.s
                    ' Local 1 along the frame, local 2 upward (global X for a vertical frame).
                    Dim d1() As Double = Diff(points(l.point(1) - 1), points(l.point(2) - 1))
                    l.XL = Math.Sqrt(Dot(d1, d1))
                    l.T = Axes(d1, If(Math.Abs(d1(3)) >= 0.999 * l.XL, New Double() {0, 1, 0, 0}, New Double() {0, 0, 0, 1}))
                    l.CardinalPoint = 10
                    ' Its label is its number, which names its drawing in the model window.
                    l.DesignID = lines.Count + 1
                    l.alive = True
                    ReDim l.inwindow(4) : ReDim l.visible(4)
                    For w As Integer = 1 To 4
                        l.inwindow(w) = True : l.visible(w) = True
                    Next
                    lines.Add(l)
                Case "A"
                    Dim a As New S_AREAOBJECTS
                    a.name = t(1)
                    a.prop = ShellSections.FindIndex(Function(x) x.Name = t(t.Length - 1)) + 1
                    a.numpnts = t.Length - If(a.prop > 0, 3, 2)
                    ReDim a.point(a.numpnts)
                    For i As Integer = 1 To a.numpnts
                        a.point(i) = pointIndex(t(i + 1))
                    Next
                    a.alive = True
                    ReDim a.inwindow(4) : ReDim a.visible(4)
                    For w As Integer = 1 To 4
                        a.inwindow(w) = True : a.visible(w) = True
                    Next
                    ' Local 1 along the first edge, local 3 normal to the first two edges.
                    a.T = Axes(Diff(points(a.point(1) - 1), points(a.point(2) - 1)), Diff(points(a.point(2) - 1), points(a.point(3) - 1)))
                    areas.Add(a)
            End Select
        Next
        NumberSecttions = Sections.Count
        NumberShellSections = ShellSections.Count
        For i As Integer = 1 To ShellSections.Count
            SetShellSection(i, ShellSections(i - 1))
        Next
        If disps.Count > 0 Then
            ReDim Displacements(points.Count)
            For Each d As KeyValuePair(Of String, S_VECT) In disps
                Displacements(pointIndex(d.Key)) = d.Value
            Next
        End If
        SetVect(Displacements)
        NumberPointObjects = points.Count
        For i As Integer = 1 To points.Count
            SetPointObject(i, points(i - 1))
        Next
        NumberLineObjects = lines.Count
        For i As Integer = 1 To lines.Count
            SetLineObject(i, lines(i - 1))
        Next
        NumberAreaObjects = areas.Count
        For i As Integer = 1 To areas.Count
            SetAreaObject(i, areas(i - 1))
        Next
        Dim size As New STRUCTUREARRAY
        If points.Count > 0 Then
            size.xMin = points.Min(Function(p) p.gx) : size.xMax = points.Max(Function(p) p.gx)
            size.yMin = points.Min(Function(p) p.gy) : size.yMax = points.Max(Function(p) p.gy)
            size.zMin = points.Min(Function(p) p.gz) : size.zMax = points.Max(Function(p) p.gz)
        End If
        SetStructureSize(size)
        ' Window states 1 to 4: a 3-D view of the whole model, painting areas, then frames, then
        ' points, showing the items the file names (V lines).
        Dim objects As New List(Of S_OBJECTLIST)
        For Each kind In {New With {.Type = eItemType.AREA, .Count = areas.Count}, New With {.Type = eItemType.LINE, .Count = lines.Count}, New With {.Type = eItemType.POINT, .Count = points.Count}}
            For r As Integer = 1 To kind.Count
                objects.Add(New S_OBJECTLIST With {.ObjectType = kind.Type, .ObjectID = r})
            Next
        Next
        Dim show As ValueType = New SHOWARRAY
        For Each item As String In showItems
            Dim f As Reflection.FieldInfo = GetType(SHOWARRAY).GetField(item, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase)
            f.SetValue(show, If(f.FieldType Is GetType(Boolean), CObj(True), CObj(-1)))
        Next
        ' The view seen from plan angle 30 and elevation angle 25: the direction cosines of the
        ' screen's x, its y and the line toward the eye, and the model's limits on the screen, which
        ' the display limits show whole.
        Dim pa As Double = 30 * Math.PI / 180, ea As Double = 25 * Math.PI / 180
        Dim CT() As Double = {0, -Math.Sin(pa), Math.Cos(pa), 0}
        Dim st() As Double = {0, -Math.Sin(ea) * Math.Cos(pa), -Math.Sin(ea) * Math.Sin(pa), Math.Cos(ea)}
        Dim ht() As Double = {0, Math.Cos(ea) * Math.Cos(pa), Math.Cos(ea) * Math.Sin(pa), Math.Sin(ea)}
        Dim sx() As Double = points.Select(Function(p) Dot(New Double() {0, p.gx, p.gy, p.gz}, CT)).DefaultIfEmpty().ToArray()
        Dim sy() As Double = points.Select(Function(p) Dot(New Double() {0, p.gx, p.gy, p.gz}, st)).DefaultIfEmpty().ToArray()
        Dim xMin As Double = sx.Min(), xMax As Double = sx.Max(), yMin As Double = sy.Min(), yMax As Double = sy.Max()
        Dim ws(4) As WINDOWSTATEARRAY
        For i As Integer = 1 To 4
            ws(i).Loaded = 1
            ws(i).Display.Orthoview = 0
            ws(i).Display.PlanAngle = 30
            ws(i).Display.ElevAngle = 25
            ws(i).Display.AperAngle = 60
            ws(i).Display.CT = CType(CT.Clone(), Double()) : ws(i).Display.st = CType(st.Clone(), Double()) : ws(i).Display.ht = CType(ht.Clone(), Double())
            ReDim ws(i).Display.F(3) : ReDim ws(i).Display.FocusPoint(3) : ReDim ws(i).Display.LightDir(3)
            ws(i).Display.XMmin = xMin : ws(i).Display.XMmax = xMax
            ws(i).Display.YMmin = yMin : ws(i).Display.YMmax = yMax
            ws(i).Display.XPmin = xMin : ws(i).Display.XPmax = xMax
            ws(i).Display.YPmin = yMin : ws(i).Display.YPmax = yMax
            ws(i).speed = 50
            ws(i).ItemShow = CType(show, SHOWARRAY)
            ReDim ws(i).DisplayInteger(3)
            ws(i).NumberObjects = objects.Count
            ws(i).ObjectList = (New S_OBJECTLIST() {Nothing}).Concat(objects).ToArray()
            ws(i).PaintOrder = Enumerable.Range(0, objects.Count + 1).ToArray()
        Next
        SetWs(ws)
        PlotUnDeformed = 1
        PresentCoordSystem = 1
        Dim dims As New S_Dimensions
        dims.LengthTol = 0.001 : dims.PixelClickSize = 5 : dims.PixelSnapSize = 8 : dims.ZoomStep = 10 : dims.ShrinkFact = 70
        SetDimensions(dims)
        ' The colour table (OLE colours): dark items on a white background, frames in the host's
        ' frame colour, selections in red; faces half shaded by the light.
        SetAC(New S_Colors With {.BackGround = &HFFFFFF, .Texts = 0, .Guidelines = &H808080, .Axes = &HFF, .Points = &H800080,
              .LinesFrame = Host.FrameColor, .LinesCable = &H8000, .LinesTendon = &H808000, .AreaEdges = &H404040, .AreaFillsPos = &HC0C0C0,
              .AreaFillsNeg = &HA0A0A0, .SolidEdges = &H404040, .SolidFills = &HC0C0C0, .NLLinks = &H8000, .Springs = &H8000,
              .Restraints = &H800000, .releases = &H8000, .ShadowLines = &HC0C0C0, .Selection = &HFF, .Highlight = &HFF, .ColorDarkness = 0.5})
        ModelLoaded = True
    End Sub

    Private Shared Function Diff(ByVal a As S_POINTOBJECTS, ByVal b As S_POINTOBJECTS) As Double()
        Return New Double() {0, b.gx - a.gx, b.gy - a.gy, b.gz - a.gz}
    End Function
    Private Shared Function Dot(ByVal a() As Double, ByVal b() As Double) As Double
        Return a(1) * b(1) + a(2) * b(2) + a(3) * b(3)
    End Function
    Private Shared Function Cross(ByVal a() As Double, ByVal b() As Double) As Double()
        Return New Double() {0, a(2) * b(3) - a(3) * b(2), a(3) * b(1) - a(1) * b(3), a(1) * b(2) - a(2) * b(1)}
    End Function
    ''' <summary>
    ''' Direction cosines (columns 1 to 3 are local axes 1 to 3) from axis 1 and a vector in the
    ''' 1-2 plane: axis 3 = 1 x v, axis 2 = 3 x 1.
    ''' </summary>
    Private Shared Function Axes(ByVal v1() As Double, ByVal inPlane() As Double) As Double(,)
        Dim v3() As Double = Cross(v1, inPlane)
        Dim v As Double()() = {v1, Cross(v3, v1), v3}
        Dim T(3, 3) As Double
        For m As Integer = 1 To 3
            Dim n As Double = Math.Sqrt(Dot(v(m - 1), v(m - 1)))
            For k As Integer = 1 To 3
                T(k, m) = v(m - 1)(k) / n
            Next
        Next
        Return T
    End Function
#End Region

#Region " Window states "

    ''' <summary>
    ''' Screen-plane coordinate of point r in window i: the stored value, else the point projected with
    ''' the window's direction cosines (Display.CT for x, Display.st for y).
    ''' </summary>
    Private Function Projected(ByVal key As String, ByVal i As Integer, ByVal r As Integer, ByVal axis As String) As Double
        Dim v As Object = Nothing
        If m_Store.TryGetValue(key, v) Then Return CDbl(v)
        Dim w As WINDOWSTATEARRAY = GetOneWs(i)
        Dim c() As Double = If(axis = "CT", w.Display.CT, w.Display.st)
        If c Is Nothing OrElse UBound(c) < 3 Then Return 0
        Dim p As S_POINTOBJECTS = GetPointObject(r)
        Return p.gx * c(1) + p.gy * c(2) + p.gz * c(3)
    End Function
    Public Function GetWs() As WINDOWSTATEARRAY() Implements IComCallBack.GetWs
        Return GetV(Of WINDOWSTATEARRAY())("Ws")
    End Function
    Public Sub SetWs(ByVal Value As WINDOWSTATEARRAY()) Implements IComCallBack.SetWs
        SetV("Ws", Value)
    End Sub
    Public Function GetOneWs(ByVal i As Integer) As WINDOWSTATEARRAY Implements IComCallBack.GetOneWs
        Dim ws() As WINDOWSTATEARRAY = GetWs()
        If ws Is Nothing OrElse i < 0 OrElse i > UBound(ws) Then Return Nothing
        Return ws(i)
    End Function
    Public Sub SetOneWs(ByVal i As Integer, ByVal Value As WINDOWSTATEARRAY) Implements IComCallBack.SetOneWs
        Dim ws() As WINDOWSTATEARRAY = GetWs()
        If ws Is Nothing OrElse i > UBound(ws) Then ReDim Preserve ws(i)
        ws(i) = Value
        SetWs(ws)
    End Sub
    Public Function GetSections() As SECTIONARRAY() Implements IComCallBack.GetSections
        Return (New SECTIONARRAY() {Nothing}).Concat(Sections).ToArray()
    End Function
    Public Sub SetSections(ByVal Value As SECTIONARRAY()) Implements IComCallBack.SetSections
        Sections.Clear()
        If Value Is Nothing Then Return
        Sections.AddRange(Value.Skip(1))
    End Sub
    Public Function GetSection(ByVal i As Integer) As SECTIONARRAY Implements IComCallBack.GetSection
        Dim s() As SECTIONARRAY = GetSections()
        If i < 1 OrElse i > UBound(s) Then Return Nothing
        Return s(i)
    End Function
    Public Sub SetSection(ByVal i As Integer, ByVal Value As SECTIONARRAY) Implements IComCallBack.SetSection
        While Sections.Count < i
            Sections.Add(Nothing)
        End While
        Sections(i - 1) = Value
    End Sub
    Public Function DevElev(ByVal i As Integer) As DEVELEVARRAY Implements IComCallBack.DevElev
        Return GetV(Of DEVELEVARRAY)(K("develev", i))
    End Function
#End Region

#Region " Host actions "
    ''' <summary>
    ''' Whether any live object of a kind exists ("Frames", "Points", "Areas", "Objects" ...).
    ''' </summary>
    Public Function CheckAnyAlive(ByVal inString As String) As Boolean Implements IComCallBack.CheckAnyAlive
        Select Case inString.ToLowerInvariant()
            Case "points", "pointobjects", "joints" : Return NumberPointObjects > 0
            Case "frames", "lines", "lineobjects" : Return NumberLineObjects > 0
            Case "areas", "shells", "areaobjects" : Return NumberAreaObjects > 0
            Case "objects", "any" : Return NumberPointObjects + NumberLineObjects + NumberAreaObjects > 0
        End Select
        Return False
    End Function
    Public Function AllowReShapeButton(ByVal ipw As Integer) As Boolean Implements IComCallBack.AllowReShapeButton
        Return ModelLoaded
    End Function
    Public Function AllowDraftingButton(ByVal instring As String, ByVal pw As Integer) As Boolean Implements IComCallBack.AllowDraftingButton
        Return ModelLoaded
    End Function
    Public Sub GetBoundingBoxLimits(ByRef x As Double(), ByRef y As Double(), ByRef z As Double()) Implements IComCallBack.GetBoundingBoxLimits
        Dim s As STRUCTUREARRAY = GetStructureSize()
        x = New Double() {0, s.xMin, s.xMax}
        y = New Double() {0, s.yMin, s.yMax}
        z = New Double() {0, s.zMin, s.zMax}
    End Sub
    Public Sub GetOnePointObjectCoordinates(ByVal i As Integer, ByRef X As Double, ByRef Y As Double, ByRef Z As Double) Implements IComCallBack.GetOnePointObjectCoordinates
        Dim p As S_POINTOBJECTS = GetPointObject(i)
        X = p.gx : Y = p.gy : Z = p.gz
    End Sub
    Public Function FMassIndex(ByVal obj As Integer, ByVal a As Boolean) As Integer Implements IComCallBack.FMassIndex
        Dim i As Integer = 1
        While m_Store.ContainsKey(K("fmass", i))
            If GetFMass(i).alive And GetFMass(i).n = obj Then Return i
            i += 1
        End While
        Return 0
    End Function
    Public Function RestraintIndex(ByVal jn As Integer, ByVal LocateOnly As Integer) As Integer Implements IComCallBack.RestraintIndex
        Return 0
    End Function
    Public Sub CheckMemoryPreserve(ByRef Arrayname As String, ByRef size As Integer, ByRef num As Integer, ByRef MaxNum As Integer) Implements IComCallBack.CheckMemoryPreserve
        If num > MaxNum Then MaxNum = num
        If size < MaxNum Then size = MaxNum
    End Sub
    Public Sub CheckMemoryClear(ByVal Arrayname As String, ByRef size As Integer, ByRef MaxNum As Integer, Optional ByVal v_bShareMem As Boolean = False, Optional ByVal v_pSrc As Integer = 0) Implements IComCallBack.CheckMemoryClear
        size = 0 : MaxNum = 0
    End Sub
    ''' <summary>
    ''' The displacement vectors of the case shown deformed: there are some only when the model file
    ''' gives D lines.
    ''' </summary>
    Public Sub GetVectors(ByVal ipw As Integer, ByRef lRet As Boolean) Implements IComCallBack.GetVectors
        SetVect(Displacements)
        lRet = Displacements IsNot Nothing
    End Sub
    ''' <summary>Records whether window ipw animates in its state (Animate 1 or 0).</summary>
    Public Sub SetAnimateVariable(ByVal ipw As Integer, ByRef value As Boolean) Implements IComCallBack.SetAnimateVariable
        Dim w As WINDOWSTATEARRAY = GetOneWs(ipw)
        w.Animate = If(value, 1, 0)
        SetOneWs(ipw, w)
    End Sub
    Public Sub AssembleSpring(ByVal ipw As Integer) Implements IComCallBack.AssembleSpring
        Log("AssembleSpring " & ipw)
    End Sub
    Public Sub UpdatePaintOrder(ByVal ipw As Integer) Implements IComCallBack.UpdatePaintOrder
        Log("UpdatePaintOrder " & ipw)
    End Sub
    ''' <summary>
    ''' Moves every point by its displacement times ScaleFactor, for the next UpdateAniObjects.
    ''' </summary>
    Public Sub FrameDispTrans(ByVal ipw As Integer, ByVal ScaleFactor As Double) Implements IComCallBack.FrameDispTrans
        Log("FrameDispTrans " & ipw & " " & ScaleFactor)
        ReDim m_FramePoints(NumberPointObjects)
        For r As Integer = 1 To NumberPointObjects
            Dim p As S_POINTOBJECTS = GetPointObject(r)
            Dim d As S_VECT = If(Displacements Is Nothing, Nothing, Displacements(r))
            m_FramePoints(r) = New S_VECT With {.x = p.gx + d.x * ScaleFactor, .y = p.gy + d.y * ScaleFactor, .z = p.gz + d.z * ScaleFactor}
        Next
    End Sub
    ''' <summary>
    ''' Draws the frames of window ipw at the points FrameDispTrans moved, one model a frame, into
    ''' the window's DirectX object model.
    ''' </summary>
    Public Sub UpdateAniObjects(ByVal ipw As Integer) Implements IComCallBack.UpdateAniObjects
        Log("UpdateAniObjects " & ipw)
        If m_FramePoints Is Nothing Then Return
        For i As Integer = 1 To NumberLineObjects
            Dim l As S_LINEOBJECTS = GetLineObject(i)
            Dim a As S_VECT = m_FramePoints(l.point(1)), b As S_VECT = m_FramePoints(l.point(2))
            Host.Proxy.DXSetOneGraphicsModel(ipw, "Line", i)
            Host.Proxy.DXDrawOneLine(ipw, a.x, a.y, a.z, b.x, b.y, b.z, Host.FrameColor, 1)
        Next
    End Sub
    Public Sub CleanHouse(ByVal reason As Integer) Implements IComCallBack.CleanHouse
        Log("CleanHouse " & reason)
    End Sub
    Public Sub DrawAxisPers(ByVal ipw As Integer, ByVal color As Integer) Implements IComCallBack.DrawAxisPers
        Log("DrawAxisPers " & ipw)
    End Sub
    Public Sub DrawAxis2D(ByVal ipw As Integer, ByVal color As Integer) Implements IComCallBack.DrawAxis2D
        Log("DrawAxis2D " & ipw)
    End Sub
    Public Sub DrawLegend(ByVal ipw As Integer) Implements IComCallBack.DrawLegend
        Log("DrawLegend " & ipw)
    End Sub
    Public Function GetPointObjectOnPlane(ByVal i As Integer, ByVal j As Integer) As String Implements IComCallBack.GetPointObjectOnPlane
        Return GetV(Of String)(K("pointobjectonplane", i, j))
    End Function
    Public Sub HiliteObjectAtClick(ByVal i As Integer) Implements IComCallBack.HiliteObjectAtClick
        Log("HiliteObjectAtClick " & i & " " & HighlitedObjectType & " point " & HighlitedPointObject & " line " & HighlitedLineObject & " area " & HighlitedAreaObject)
    End Sub
    Public Sub HideObjectNodes(ByVal i As Integer) Implements IComCallBack.HideObjectNodes
        Log("HideObjectNodes " & i)
    End Sub
    Public Function ArrangeWindow(ByVal RequiredNumberWindows As Integer) As Boolean Implements IComCallBack.ArrangeWindow
        Log("ArrangeWindow " & RequiredNumberWindows)
        Return True
    End Function
    Public Function UpdateView2(ByVal ipw As Integer, ByVal SkipSetMenuItems As Boolean) As Boolean Implements IComCallBack.UpdateView2
        Log("UpdateView " & ipw)
        Return True
    End Function
    Public Function UpdateView(ByVal ipw As Integer) As Boolean Implements IComCallBack.UpdateView
        Log("UpdateView " & ipw)
        Return True
    End Function
    Public Function UpdateWindow(ByVal ipw As Integer, Optional ByVal UpdateView2 As Boolean = False) As Boolean Implements IComCallBack.UpdateWindow
        Log("UpdateWindow " & ipw)
        Return True
    End Function
    Public Function ConstrainSet(ByVal T As Integer) As Boolean Implements IComCallBack.ConstrainSet
        Return False
    End Function
    ''' <summary>
    ''' A number as typed in a box: True when Text reads as a number (negative only if allowed).
    ''' </summary>
    Public Function CheckNum(ByVal Text As String, ByVal AllowNegative As Boolean) As Boolean Implements IComCallBack.CheckNum
        Dim v As Double
        If Not Double.TryParse(Text, Globalization.NumberStyles.Float, Globalization.CultureInfo.CurrentCulture, v) Then Return False
        Return AllowNegative OrElse v >= 0
    End Function
#End Region

#Region " Ribbon callbacks (IComCallBackRibbon) "
    Public Sub RibbonButtonClicked(ByVal TabName As String, ByVal PanelName As String, ByVal ButtonName As String) Implements IComCallBackRibbon.RibbonButtonClicked
        Log("RibbonButtonClicked " & TabName & " " & PanelName & " " & ButtonName)
        Host.MenuClicked(ButtonName)
    End Sub
    Public Sub HelpRequestedClicked(ByVal HelpContextID As Integer) Implements IComCallBackRibbon.HelpRequestedClicked
        Log("HelpRequestedClicked " & HelpContextID)
    End Sub
    ''' <summary>
    ''' Lists for the ribbon's pickers: frame sections from the model file; other lists are empty.
    ''' </summary>
    Public Sub RibbonCallBackStringArray(ByVal CurrentType As String, ByRef NumberItems As Integer, ByRef Item() As String) Implements IComCallBackRibbon.RibbonCallBackStringArray
        Dim names As New List(Of String)
        Select Case CurrentType
            Case "FrameProperties" : names.AddRange(Sections.Select(Function(x) x.sname))
            Case "PlugIn"
                Dim plugIns As List(Of String) = GetV(Of List(Of String))("PlugIns")
                If plugIns IsNot Nothing Then names.AddRange(plugIns)
        End Select
        NumberItems = names.Count
        ReDim Item(NumberItems)
        For i As Integer = 1 To NumberItems
            Item(i) = names(i - 1)
        Next
    End Sub
    ''' <summary>
    ''' The host's state flags: initialised, idle (not active), a model open and unlocked, results
    ''' when the model file gives displacements; the bridge-rating licence is not held. Any other
    ''' flag is False.
    ''' </summary>
    Public Sub RibbonCallBackBoolean(ByVal CurrentType As String, ByRef Item As Boolean) Implements IComCallBackRibbon.RibbonCallBackBoolean
        Select Case CurrentType
            Case "GetProgramInitialized" : Item = True
            Case "GetProgramActive" : Item = False
            Case "GetModelOpen", "GetModelIsUnlocked", "GetAnalysisModelReady" : Item = ModelLoaded
            Case "GetBridgeRatingLicenseAvailable" : Item = False
            Case "GetSapResultsReady" : Item = Displacements IsNot Nothing
            Case Else : Item = GetV(Of Boolean)(CurrentType)
        End Select
    End Sub
    ''' <summary>Flags of window pw: the deformed shape shows when its plot type is 1.</summary>
    Public Sub RibbonCallBackBoolean2(ByVal CurrentType As String, ByVal pw As Integer, ByRef Item As Boolean) Implements IComCallBackRibbon.RibbonCallBackBoolean2
        If CurrentType = "GetDeformedShowing" Then Item = GetOneWs(pw).PlotType = 1 : Return
        Item = GetV(Of Boolean)(K(CurrentType, pw))
    End Sub
    Public Sub RibbonCallBackBoolean3(ByVal CurrentType As String, ByVal CurrentSubType As String, ByVal pw As Integer, ByRef Item As Boolean) Implements IComCallBackRibbon.RibbonCallBackBoolean3
        Item = GetV(Of Boolean)(K(CurrentType, CurrentSubType, pw))
    End Sub
    Public Sub RibbonCallBackInteger(ByVal CurrentType As String, ByRef Item As Integer) Implements IComCallBackRibbon.RibbonCallBackInteger
        Select Case CurrentType
            Case "GetCurrentGraphicsMode" : Item = GraphicType.DirectX
            Case Else : Item = GetV(Of Integer)(CurrentType)
        End Select
    End Sub
    Public Sub RibbonCallBackInteger2(ByVal CurrentType As String, ByVal pw As Integer, ByRef Item As Integer) Implements IComCallBackRibbon.RibbonCallBackInteger2
        Item = GetV(Of Integer)(K(CurrentType, pw))
    End Sub
    Public Sub RibbonCallBackInteger3(ByVal CurrentType As String, ByVal CurrentString As String, ByRef Item As Integer) Implements IComCallBackRibbon.RibbonCallBackInteger3
        Item = GetV(Of Integer)(K(CurrentType, CurrentString))
    End Sub
#End Region

End Class
