' Turns clicked points into drafting curves and draws them as temporary DirectX line segments:
' stick-font symbols, straight lines, three-point arcs and polylines. Shared state ties the
' methods together. m_Curves holds the curves being built, and its last entry is the one in
' progress. m_ClickCount counts clicks into that curve. m_CurveType selects both when a curve is
' finished and how DrawOneCurve renders it. DALineObjectPolyForOneLineObject must run once per
' click, because it increments m_ClickCount, commits the cursor point held in slot 0, and, once
' the curve is finished, appends a fresh curve seeded from it.
Option Strict Off
Option Explicit On
Imports csiform.xform
Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing.Drawing2D
Imports Microsoft.DirectX.Direct3D
Partial Public Class GraphicsDX
    Implements IDisposable
#Region "Fields"

#Region "Pixel"
    ''' <summary>
    ''' Upper limit on the arc segment count in DrawCircleX3D, applied only in 2D drawing outside
    ''' selection display.
    ''' </summary>
    Public Const ccc As Integer = 24
#End Region

    ''' <summary>
    ''' The curves being built; DALineObjectPolyForOneLineObject treats the last entry as the one in
    ''' progress and slot 0 of its point arrays as the live cursor point.
    ''' </summary>
    Private m_Curves As DraftingCurves
    ''' <summary>
    ''' Chosen drawing mode; decides after how many clicks a curve is finished and which branch
    ''' DrawOneCurve takes.
    ''' </summary>
    Private m_CurveType As GraphicsDX.CurveType
    ''' <summary>
    ''' Number of committed clicks in the current curve, reset to 1 when a curve is finished;
    ''' FillDAXYForOneAreaObject and DrawAreapathCloseLine also use it as an index into
    ''' m_Curves.Curves.
    ''' </summary>
    Private m_ClickCount As Integer
#End Region


#Region "Methods"
    ''' <summary>
    ''' Draws a stick symbol as temporary lines. Each stroke point is read from a character string,
    ''' optionally rotated by Angle, scaled into a grid whose cell size is CHeight/6, and mapped to
    ''' model space through FontDC. A line is drawn only where the pen code asks for one.
    ''' </summary>
    Public Sub DXDrawPersStickSymbolTempLines(ByRef SymbolNumber As Integer, ByVal xx As Double, ByVal yy As Double, ByVal zz As Double, ByRef FontDC(,) As Double, ByRef CHeight As Double, ByRef Angle As Double, ByRef c As Integer, Optional ByRef IsArch As Boolean = False)
        'for drawing the stick font
        'Symbol Number = 0 to 48
        'xx,yy,zz = point in the model
        'FontDC() = font to DC transformtion array  for each symbols
        'c = color of the stick
        'CHeight = height for the stick
        'Angle = angle beta related to alpha

        Dim i As Integer
        Dim m As Integer
        Dim MarkerColorHi As Integer
        Dim MarkerColorLo As Integer
        Dim d As Double
        Dim Ex, Ey, Eyp As Double
        Dim SinRav, CosRav As Double
        Dim Xp, Yp, Zp As Double
        Dim Vse, Wse, Rav, RADSE As Double
        Dim X As Double
        Dim NumLines As Integer
        Dim MarkerColor() As Byte
        Dim LineColorHi() As Byte
        Dim LineColorLo() As Byte
        Dim LineColorMid() As Byte
        Dim LineSeries() As Double
        Dim SymRad() As Double
        Dim SymAng() As Double
        Dim Count1 As Integer

        ' Angle arrives in degrees; the sine, cosine and per-point rotation below all work in
        ' radians.
        Rav = Angle * Math.PI / 180
        ' Wse is one grid cell. Vse, one and a half times CHeight, sets the offset of the symbol's
        ' corner from the insertion point.
        Wse = CHeight / 6  '1/6
        Vse = CHeight * 9 / 6 '9/6

        SinRav = Math.Sin(Rav)
        CosRav = Math.Cos(Rav)
        RADSE = 0
        Dim xxx As Double
        Dim yyy As Double
        Dim zzz As Double
        Dim pli As Double
        ' Moves the local origin back by half of Vse along the rotated baseline and down by half
        ' of Vse. For example, CHeight 6 and Angle 0 give Wse 1, Vse 9 and the corner at (-4.5,
        ' -4.5).
        Ey = -Vse / 2
        pli = Vse / 2
        Ex = RADSE + pli * CosRav
        Dim AxDum As Double
        Dim ayDum As Double
        Eyp = Ey + pli * SinRav
        RADSE = RADSE - pli * CosRav
        Ey = Ey - pli * SinRav


        ' FontDC is read only after xFonts.DXPerspStickFont has been called with the same local
        ' point. The same call order is repeated for every stroke point.
        xFonts.DXPerspStickFont(AxDum, ayDum, RADSE, Ey, xx, yy, zz, FontDC)
        ' Each row of FontDC maps local (u, v) to one model axis: model = insertion point +
        ' FontDC(row,1)*u + FontDC(row,2)*v. This first point is where the pen starts.
        xxx = xx + FontDC(1, 1) * RADSE + FontDC(1, 2) * Ey
        yyy = yy + FontDC(2, 1) * RADSE + FontDC(2, 2) * Ey
        zzz = zz + FontDC(3, 1) * RADSE + FontDC(3, 2) * Ey

        'change the color of symbol to 24 bit file
        i = Int(c / (256 * 256))
        ' Splits the packed colour into three bytes. For c = 1193046, i = 18, the remainder is
        ' 13398, m = 52 and the low byte is 86.
        MarkerColorHi = CType(c - i * 65536, Integer)
        m = Int(MarkerColorHi / 256)
        MarkerColorHi = CType(MarkerColorHi - m * 256, Integer)
        MarkerColorLo = MarkerColorHi

        Dim Cx As Double

        ' Sizes the per-stroke arrays by symbol number. Symbol 33 gets five slots, and every other
        ' symbol gets twenty.
        If SymbolNumber = 33 Then

            NumLines = 5
            ReDim MarkerColor(5)
            ReDim LineColorHi(5)
            ReDim LineColorLo(5)
            ReDim LineColorMid(5)
            ReDim SymRad(5)
            ReDim SymAng(5)
        ElseIf SymbolNumber = 35 Then

            NumLines = 11
            ReDim MarkerColor(11)
            ReDim LineColorHi(11)
            ReDim LineColorLo(11)
            ReDim LineColorMid(11)
            ReDim SymRad(11)
            ReDim SymAng(11)
            ReDim LineSeries(11)
        ElseIf SymbolNumber = 32 Then

            NumLines = 20
            ReDim MarkerColor(20)
            ReDim LineColorHi(20)
            ReDim LineColorLo(20)
            ReDim LineColorMid(20)
            ReDim SymRad(20)
            ReDim SymAng(20)
            ReDim LineSeries(20)
        Else
            NumLines = 20
            ReDim MarkerColor(20)
            ReDim LineColorHi(20)
            ReDim LineColorLo(20)
            ReDim LineColorMid(20)
            ReDim SymRad(20)
            ReDim SymAng(20)
            ReDim LineSeries(20)
        End If

        Dim Index As Integer
        Dim Pendown1 As Integer

        ' Each stroke uses a four-character group starting at Index = 1, 5, 9 and so on. The first
        ' two characters are digit coordinates, and the third is the pen code. A pen code of 0
        ' ends the symbol, so at most 20 groups are read.
        For Count1 = 1 To 20 Step 1

            Index = 4 * (Count1) - 3

            If SymbolNumber = 32 Then
                Pendown1 = Asc(Mid("443 342 362 162 122 322 342 923 000", Index + 2, 1)) - 48
                If Pendown1 = 0 Then Exit For
                ' The digit minus 48 gives its numeric value, and adding 0.5 places the point in
                ' the centre of its grid cell. For example, the digits 3 and 5 give the local
                ' point (3.5, 5.5).
                pli = CType(Asc(Mid("443 342 362 162 122 322 343 923 000", Index, 1)) - 48, Single) + 1 / 2
                Cx = CType(Asc(Mid("443 342 362 162 122 322 343 923 000", Index + 1, 1)) - 48, Single) + 1 / 2
            Else
                Pendown1 = Asc(Mid(xFonts.StickSymbol(SymbolNumber), Index + 2, 1)) - 48
                If Pendown1 = 0 Then Exit For
                pli = CType(Asc(Mid(xFonts.StickSymbol(SymbolNumber), Index, 1)) - 48, Single) + 1 / 2
                Cx = CType(Asc(Mid(xFonts.StickSymbol(SymbolNumber), Index + 1, 1)) - 48, Single) + 1 / 2
            End If
            ' For a non-zero angle, converts the point to polar form (radius X, angle d), adds Rav
            ' and converts back. The pli = 0 case uses d = pi/2 so that Atan never divides by
            ' zero.
            If Not Angle = 0 Then
                If pli = 0 Then
                    X = Cx
                    d = Math.PI / 2
                Else
                    X = Math.Sqrt(pli * pli + Cx * Cx)
                    d = Math.Atan(Cx / pli)
                End If
                pli = X * Math.Cos(Rav + d)
                Cx = X * Math.Sin(Rav + d)
            End If
            ' Scales from grid cells to model units and shifts to the symbol corner computed
            ' above.
            pli = RADSE + Wse * pli
            Cx = Ey + Wse * Cx


            xFonts.DXPerspStickFont(AxDum, ayDum, pli, Cx, xx, yy, zz, FontDC)
            Xp = xx + FontDC(1, 1) * pli + FontDC(1, 2) * Cx
            Yp = yy + FontDC(2, 1) * pli + FontDC(2, 2) * Cx
            Zp = zz + FontDC(3, 1) * pli + FontDC(3, 2) * Cx
            ' Only pen code 2 draws a segment from the previous point. Any other non-zero code
            ' moves the pen without drawing, because the previous point is still updated below.
            If Pendown1 = 2 Then Call DXAddOneTempLine(xxx, yyy, zzz, Xp, Yp, Zp, c, False, False)

            xxx = Xp
            yyy = Yp
            zzz = Zp
            SymRad(Count1) = xx
            SymAng(Count1) = yy
            'form the drawlinmesh structure of data

            MarkerColor(Count1) = 128
            LineColorLo(Count1) = CByte(MarkerColorLo)
            LineColorMid(Count1) = CByte(m)
            LineColorHi(Count1) = CByte(i)
        Next
        ' Leaves RADSE and Ey at the last local stroke point.
        RADSE = pli
        Ey = Cx

    End Sub


    ''' <summary>
    ''' Handles one click of the interactive curve tool. It commits the cursor point, decides
    ''' whether the current curve is complete, reorders the stored points for some curve types, and
    ''' then starts the next curve at the finished curve's second point. Done is in/out: pass True
    ''' to force finishing without adding a point, and it returns True when the curve was finished.
    ''' </summary>
    Public Sub DALineObjectPolyForOneLineObject(ByRef Done As Boolean, ByVal currentTool As String, ByVal LengthTol As Double)
        Dim GripIndex As Integer
        Dim CountIndex As Integer
        Dim StraightFlag As Boolean
        Dim DoneFlag As Boolean
        ' Keeps the caller's Done value. Later branches use it to tell a forced finish from one
        ' detected by the tolerance tests, because those tests can change Done.
        DoneFlag = Done
        GripIndex = m_Curves.Curves.Count - 1
        ' With no curve in m_Curves there is nothing to add to.
        If GripIndex = -1 Then
            Exit Sub
        End If
        Dim Xorig As Double
        Dim Yorig As Double
        Dim Zorig As Double
        Dim LidX2 As Double
        Dim LidY2 As Double
        Dim LidZ2 As Double
        Dim XP As Double
        Dim YP As Double
        Dim ZP As Double
        Dim X3 As Double
        Dim Y3 As Double
        Dim Z3 As Double
        Dim X4 As Double
        Dim Y4 As Double
        ' Commits the click by copying the cursor slot 0 into slot m_ClickCount. The arrays are
        ' grown only beyond index 2, so an initialized curve must already hold indices 0 to 2.
        If Not Done Then
            m_ClickCount = m_ClickCount + 1
            With m_Curves.Curves(GripIndex)
                .Numpnts = m_ClickCount
                If m_ClickCount > 2 Then
                    ReDim Preserve .X(m_ClickCount)
                    ReDim Preserve .Y(m_ClickCount)
                    ReDim Preserve .Z(m_ClickCount)
                End If
                .X(m_ClickCount) = .X(0) : .Y(m_ClickCount) = .Y(0)
                ' The first click only stores the start point, so no type is assigned yet.
                .Z(m_ClickCount) = .Z(0) : If m_ClickCount = 1 Then Exit Sub
            End With
            With m_Curves.Curves(GripIndex)
                ' Stores the mode as the curve's numeric type: STRAIGHT 0, CIRCULAR and
                ' MULTILINEAR 1, BEZIER 2, SPLINE 3, QUADROLATERAL 4.
                Select Case m_CurveType
                    Case CurveType.STRAIGHT : .Curvetype = 0
                    Case CurveType.CIRCULAR : .Curvetype = 1
                    Case CurveType.MULTILINEAR : .Curvetype = 1
                    Case CurveType.BEZIER : .Curvetype = 2
                    Case CurveType.SPLINE : .Curvetype = 3
                    Case CurveType.QUADROLATERAL : .Curvetype = 4
                End Select
            End With
        End If
        If m_ClickCount = 1 Then Exit Sub
        ' Any mode with an enum value above 0 needs more than two points, so two clicks are not
        ' enough to finish.
        If m_ClickCount = 2 And m_CurveType > 0 Then
            Exit Sub
        End If
        ' Open-ended modes finish once there are more than three clicks and the last click lies
        ' within LengthTol on every axis of the previous click, point 1 or point 2. For example,
        ' with LengthTol 0.01, clicking (5,5,0) after (5.004,5,0) finishes the curve.
        If m_CurveType > 2 And m_ClickCount > 3 Then
            With m_Curves.Curves(GripIndex)
                If Math.Abs(.X(m_ClickCount) - .X(m_ClickCount - 1)) < LengthTol Then
                    If Math.Abs(.Y(m_ClickCount) - .Y(m_ClickCount - 1)) < LengthTol Then
                        If Math.Abs(.Z(m_ClickCount) - .Z(m_ClickCount - 1)) < LengthTol Then
                            Done = True
                        End If
                    End If
                End If
                If Math.Abs(.X(m_ClickCount) - .X(1)) < LengthTol Then
                    If Math.Abs(.Y(m_ClickCount) - .Y(1)) < LengthTol Then
                        If Math.Abs(.Z(m_ClickCount) - .Z(1)) < LengthTol Then
                            Done = True
                        End If
                    End If
                End If
                If Math.Abs(.X(m_ClickCount) - .X(2)) < LengthTol Then
                    If Math.Abs(.Y(m_ClickCount) - .Y(2)) < LengthTol Then
                        If Math.Abs(.Z(m_ClickCount) - .Z(2)) < LengthTol Then
                            Done = True
                        End If
                    End If
                End If
            End With
        End If
        ' Fixed-count modes finish on their count: two clicks for a straight line and three for
        ' circular or multilinear curves.
        If m_ClickCount = 2 And m_CurveType = CurveType.STRAIGHT Then Done = True
        If m_ClickCount = 3 And (m_CurveType = CurveType.CIRCULAR Or m_CurveType = CurveType.MULTILINEAR) Then Done = True
        If Not Done Then
            Exit Sub
        End If
        With m_Curves.Curves(GripIndex)
            ' Keeps point 2 in XP, YP and ZP before any reordering. The next curve is seeded from
            ' the point actually clicked second, not from whatever ends up in slot 2.
            Xorig = .X(1) : Yorig = .Y(1) : Zorig = .Z(1)
            LidX2 = .X(2) : LidY2 = .Y(2)
            LidZ2 = .Z(2) : XP = LidX2 : YP = LidY2 : ZP = LidZ2
            If .Curvetype = 0 Then
                StraightFlag = False
            Else
                StraightFlag = True
            End If
            If (StraightFlag) Then
                If Not m_CurveType = CurveType.CIRCULAR Then
                    ' Computes a fourth point from the first three clicks with
                    ' xMathCurve.Get4thPointFromCircleCenterAndTwoPoints. It then stores points 2,
                    ' 3 and the computed point as points 1 to 3, so the first click is no longer
                    ' part of the stored curve. Its Z is set to the model datum.
                    If m_CurveType = CurveType.MULTILINEAR Then
                        X3 = .X(3) : Y3 = .Y(3) : Z3 = .Z(3)
                        xMathCurve.Get4thPointFromCircleCenterAndTwoPoints(Xorig, Yorig, _
                                                               LidX2, LidY2, X3, Y3, _
                                                               X4, Y4)
                        .X(1) = LidX2 : .Y(1) = LidY2 : .X(2) = X3 : .Y(2) = Y3 : .X(3) = X4 : .Y(3) = Y4
                        .Z(3) = ModelDatum
                        Xorig = LidX2 : Yorig = LidY2 : LidX2 = X3
                        LidY2 = Y3 : X3 = X4 : Y3 = Y4
                    ElseIf m_CurveType = CurveType.BEZIER Then
                        ' When the finish came from the tolerance test rather than from the
                        ' caller, the last click duplicates an earlier point and is dropped from
                        ' the count.
                        If Not DoneFlag Then
                            .Numpnts = .Numpnts - 1
                        End If
                        ' Rotates point 2 to the end of the list. For clicks P1 to P5 finished by
                        ' tolerance, Numpnts becomes 4, and the stored order is P1, P3, P4, P2.
                        .X(0) = .X(2) : .Y(0) = .Y(2) : .Z(0) = .Z(2)
                        For CountIndex = 2 To .Numpnts - 1
                            .X(CountIndex) = .X(CountIndex + 1)
                            .Y(CountIndex) = .Y(CountIndex + 1)
                            .Z(CountIndex) = .Z(CountIndex + 1)
                        Next CountIndex
                        .X(.Numpnts) = .X(0) : .Y(.Numpnts) = .Y(0) : .Z(.Numpnts) = .Z(0)
                    ElseIf m_CurveType = CurveType.SPLINE Then
                        If Not DoneFlag Then
                            .Numpnts = .Numpnts - 1
                        End If
                        .X(0) = .X(2) : .Y(0) = .Y(2) : .Z(0) = .Z(2)
                        For CountIndex = 2 To .Numpnts - 1
                            .X(CountIndex) = .X(CountIndex + 1)
                            .Y(CountIndex) = .Y(CountIndex + 1)
                            .Z(CountIndex) = .Z(CountIndex + 1)
                        Next CountIndex
                        .X(.Numpnts) = .X(0) : .Y(.Numpnts) = .Y(0) : .Z(.Numpnts) = .Z(0)
                    ElseIf m_CurveType = CurveType.QUADROLATERAL Then
                        If Not DoneFlag Then
                            .Numpnts = .Numpnts - 1
                        End If
                        .X(0) = .X(2) : .Y(0) = .Y(2) : .Z(0) = .Z(2)
                        For CountIndex = 2 To .Numpnts - 1
                            .X(CountIndex) = .X(CountIndex + 1)
                            .Y(CountIndex) = .Y(CountIndex + 1)
                            .Z(CountIndex) = .Z(CountIndex + 1)
                        Next CountIndex
                        .X(.Numpnts) = .X(0) : .Y(.Numpnts) = .Y(0) : .Z(.Numpnts) = .Z(0)
                    End If
                End If
            End If
            ' Resets the count so that the next click on the new curve is committed at slot 2.
            m_ClickCount = 1
        End With
        ' The next curve is a new entry after the finished one, which keeps its own points. It
        ' starts at point 2, with the cursor slot there too.
        With m_Curves.Curves(m_Curves.AddCurve(New xCurveData))
            .Initialize()
            .X(0) = XP : .Y(0) = YP : .Z(0) = ZP
            .X(1) = XP
            .Y(1) = YP
            .Z(1) = ZP
        End With
    End Sub
    ''' <summary>
    ''' Writes one point of an area path into curve m_ClickCount rather than into the last curve.
    ''' itag 1 initializes the curve and sets slots 0 to 2. itag 2 sets the cursor slot 0 while a
    ''' curve is being drawn and endpoint slot 2 otherwise. itag 3 sets slot 0. When
    ''' IsRealCoordinates is False, the written point keeps its default value of zero.
    ''' </summary>
    Public Function FillDAXYForOneAreaObject(ByRef x As Double, ByRef y As Double, ByRef z As Double, ByRef itag As Integer, ByVal IsRealCoordinates As Boolean, ByVal IsDrawingCurve As Boolean) As Boolean
        Dim GripIndex As Integer
        GripIndex = m_Curves.Curves.Count - 1
        Dim PX1, PY1, PZ1 As Double
        Dim PX2, PY2, PZ2 As Double
        Select Case itag
            Case 1
                If IsRealCoordinates Then
                    PX1 = x
                    PY1 = y
                    PZ1 = z
                End If
                m_Curves.Curves(m_ClickCount).Initialize()
                With m_Curves.Curves(m_ClickCount)
                    .X(0) = PX1 : .Y(0) = PY1 : .Z(0) = PZ1
                    .X(1) = PX1 : .Y(1) = PY1 : .Z(1) = PZ1
                    .X(2) = PX1 : .Y(2) = PY1 : .Z(2) = PZ1
                End With
            Case 2
                If IsRealCoordinates Then
                    PX2 = x
                    PY2 = y
                    PZ2 = z
                End If
                If IsDrawingCurve Then
                    With m_Curves.Curves(m_ClickCount)
                        .X(0) = PX2 : .Y(0) = PY2 : .Z(0) = PZ2
                    End With
                Else
                    With m_Curves.Curves(m_ClickCount)
                        .X(2) = PX2 : .Y(2) = PY2 : .Z(2) = PZ2
                    End With
                End If
            Case 3
                If IsRealCoordinates Then
                    PX2 = x
                    PY2 = y
                    PZ2 = z
                End If
                With m_Curves.Curves(m_ClickCount)
                    .X(0) = PX2 : .Y(0) = PY2 : .Z(0) = PZ2
                End With
        End Select
    End Function
    ''' <summary>
    ''' Draws the arc through three points on the model datum plane. The first two points are the
    ''' arc ends, and the third decides which of the two possible arcs between them is drawn.
    ''' </summary>
    Public Function DrawCircleWithThreePoints(ByRef clr As Integer, ByRef TFactor As Integer, ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef x3 As Double, ByRef y3 As Double, ByRef width As Double, ByRef style As Integer, ByRef showDraftingEntities As Boolean, ByVal IsRealCoordinate As Boolean, ByVal ShowingSelection As Boolean) As Boolean
        Dim SB As Double
        Dim cirx3 As Double
        Dim ciry3 As Double
        Dim R3 As Double
        Dim Lx1 As Double
        Dim Ly1 As Double
        Dim Z1 As Double
        Dim Lx2 As Double
        Dim Ly2 As Double
        Dim Z2 As Double
        Dim LX3 As Double
        Dim Ly3 As Double
        Dim ztemp3 As Double
        Dim AngleA As Double
        Dim Angleb As Double
        Dim anglec As Double
        Lx1 = x1
        Ly1 = y1
        Z1 = ModelDatum
        Lx2 = x2
        Ly2 = y2
        Z2 = ModelDatum
        LX3 = x3
        Ly3 = y3
        ztemp3 = ModelDatum

        Call xMathCurve.FindCircle(Lx1, Ly1, Lx2, Ly2, LX3, Ly3, cirx3, ciry3, R3)
        ' CalCulateAngle2's result is converted from radians, so all three angles are in degrees
        ' measured around the found centre.
        AngleA = CalCulateAngle2(Lx1 - cirx3, Ly1 - ciry3) * 180 / Math.PI
        Angleb = CalCulateAngle2(Lx2 - cirx3, Ly2 - ciry3) * 180 / Math.PI
        anglec = CalCulateAngle2(LX3 - cirx3, Ly3 - ciry3) * 180 / Math.PI
        ' Orders the end angles so that AngleA is the smaller of the two.
        If Angleb < AngleA Then
            SB = Angleb
            Angleb = AngleA
            AngleA = SB
        End If
        ' If the third angle lies outside [AngleA, Angleb], the arc wraps through 0 degrees. It
        ' starts at Angleb and sweeps 360 - Angleb + AngleA. For example, A = 30, B = 300 and C =
        ' 350 give start 300 and sweep 90, ending at 30.
        If anglec > AngleA And anglec > Angleb Then
            Call DrawCircleX3D(cirx3, ciry3, R3, Angleb, 360 - Angleb + AngleA, clr, TFactor, style, width, 0, ShowingSelection, ModelDatum)
        ElseIf anglec < AngleA And anglec < Angleb Then
            Call DrawCircleX3D(cirx3, ciry3, R3, Angleb, 360 - Angleb + AngleA, clr, TFactor, style, width, 0, ShowingSelection, ModelDatum)
        Else
            Call DrawCircleX3D(cirx3, ciry3, R3, AngleA, Angleb - AngleA, clr, TFactor, style, width, 0, ShowingSelection, ModelDatum)
        End If
    End Function


    ''' <summary>
    ''' Approximates an arc with straight segments, each about 3 degrees wide, and adds them as
    ''' selection lines in world coordinates or as blinker lines in screen coordinates. Nothing is
    ''' drawn when DXDrawingIn3D is set.
    ''' </summary>
    Public Function DrawCircleX3D(ByVal cenx As Double, ByVal ceny As Double, ByVal radius As Single, ByVal startAngle As Single, ByVal sweepAngle As Single, ByVal Color As Integer, ByVal Tfactor As Integer, ByVal style As Integer, ByVal Width As Single, ByVal ShowEndCap As Integer, ByVal ShowingSelection As Boolean, ByVal ZEvevation As Double) As Boolean
        Dim Roundi As Integer
        Dim Roundb As Integer
        Dim totangle As Integer
        Dim tempangle As Double
        Dim dangle As Double
        Dim XX() As Double
        Dim YY() As Double
        Dim X() As Integer
        Dim Y() As Integer
        Dim X1 As Double
        Dim Y1 As Double
        Dim i As Integer
        Dim Count1 As Integer
        Dim yycolor As Integer
        Dim zcolor As Integer
        Dim ZEVE As Double

        ' Splits Color into byte parts in the same way as the stick-symbol routine.
        Roundi = Int(Color / (256 * 256))
        yycolor = CType(Color - Roundi * 65536, Integer)
        Roundb = Int(yycolor / 256)
        yycolor = CType(yycolor - Roundb * 256, Integer)
        zcolor = yycolor
        Tfactor = 128
        ' Sets the segment count to the sweep divided by 3 and rounded, never below 5. Outside 3D
        ' and selection display it is also capped at ccc. For example, a 90-degree sweep gives 30
        ' segments, capped to 24, each 3.75 degrees wide.
        totangle = CType(Math.Abs(sweepAngle / 3), Integer)
        If Not DXDrawingIn3D And Not ShowingSelection Then
            If totangle > ccc Then totangle = ccc
        End If
        If totangle < 5 Then totangle = 5
        dangle = sweepAngle / totangle
        ' Adds three extra points so that one sample lies a step before the start and another a
        ' step after the end. Count1 = 2 is the start angle, and Count1 = totangle - 1 is the end
        ' angle.
        totangle = totangle + 3
        ReDim XX(totangle)
        ReDim YY(totangle)
        ReDim X(totangle - 1)
        ReDim Y(totangle - 1)
        Count1 = 0
        For i = 1 To totangle
            Count1 = Count1 + 1
            tempangle = startAngle - dangle + dangle * (Count1 - 1)
            If Count1 > totangle Then Exit For
            XX(Count1) = cenx + radius * Math.Cos(tempangle * Math.PI / 180)
            YY(Count1) = ceny + radius * Math.Sin(tempangle * Math.PI / 180)
            TransformRealToScreen(XX(Count1), YY(Count1), ZEvevation, X1, Y1, ZEVE)
            ' Screen coordinates are stored one index lower than the world samples and are rounded
            ' to Integer, so X(1) is the start point.
            X(Count1 - 1) = X1
            Y(Count1 - 1) = Y1
        Next i
        If DXDrawingIn3D Then
        Else
            If ShowingSelection Then
                ' Both loops draw exactly the segments from the start sample to the end sample and
                ' skip the extra points at either side.
                For i = 2 To totangle - 2
                    Call DXAddOneSelectionLine(XX(i), YY(i), ZEvevation, XX(i + 1), YY(i + 1), ZEvevation, Color, Color, False)
                Next
            Else
                For i = 1 To totangle - 3
                    Call DXAddOneBlinkerLine(X(i), Y(i), 0.1, X(i + 1), Y(i + 1), 0.1, Color, Width, style, Tfactor)
                Next
            End If
        End If
    End Function


    ''' <summary>
    ''' Joins points 1 to NumPnts with temporary lines in 2D mode; slot 0 is not drawn. Of the style
    ''' arguments, only the colour is passed on.
    ''' </summary>
    Public Function DrawMultiLinearCurve(ByVal NumPnts As Integer, _
        ByVal x() As Double, ByVal y() As Double, ByVal z() As Double, _
        ByVal clr As Integer, ByVal Thick As Single, ByVal IsDashed As Boolean, Optional ByVal Tfactor As Integer = 255, Optional ByVal isDotted As Boolean = False, Optional ByVal EndCap As Integer = enuCircularCaps.CapsNone) As Boolean
        Dim i As Integer
        Dim X1(NumPnts) As Integer
        Dim Y1(NumPnts) As Integer
        Dim XX(NumPnts) As Double
        Dim YY(NumPnts) As Double
        For i = 1 To NumPnts - 1
            If DXDrawingIn3D Then
            Else
                Call DXAddOneTempLine(x(i), y(i), z(i), x(i + 1), y(i + 1), z(i + 1), clr, False, False)
            End If
        Next i
    End Function
    ''' <summary>
    ''' Draws a curve according to the current mode in m_CurveType, not the curve's stored
    ''' Curvetype. QUADROLATERAL has no branch and draws nothing.
    ''' </summary>
    Public Sub DrawOneCurve(ByVal curve As xCurveData, ByVal clr As Integer, ByVal InThick As Single, ByVal IsDashed As Boolean, Optional ByVal Tfactor As Integer = 255, Optional ByVal isDotted As Boolean = False, Optional ByVal EndCap As Integer = enuCircularCaps.CapsNone)
        Dim Thick As Double
        Thick = InThick
        With curve
            Select Case m_CurveType
                Case CurveType.STRAIGHT
                    If DXDrawingIn3D Then
                    Else
                        Call DXAddOneTempLine(.X(1), .Y(1), .Z(1), .X(2), .Y(2), .Z(2), clr, False, False)
                    End If
                Case CurveType.CIRCULAR
                    ' Dashed takes priority over dotted. The styles passed on are 1 for dashed, 2
                    ' for dotted and 0 for solid.
                    If IsDashed Then
                        Call DrawCircleWithThreePoints(clr, Tfactor, .X(1), .Y(1), .X(2), .Y(2), .X(3), .Y(3), Thick, 1, False, True, False)
                    ElseIf isDotted Then
                        Call DrawCircleWithThreePoints(clr, Tfactor, .X(1), .Y(1), .X(2), .Y(2), .X(3), .Y(3), Thick, 2, False, True, False)
                    Else
                        Call DrawCircleWithThreePoints(clr, Tfactor, .X(1), .Y(1), .X(2), .Y(2), .X(3), .Y(3), Thick, 0, False, True, False)
                    End If
                Case CurveType.MULTILINEAR
                    Dim NumPnts As Integer
                    Dim x() As Double
                    Dim y() As Double
                    Dim z() As Double
                    ' Draws the finely meshed points when meshing succeeds. Otherwise it falls
                    ' back to joining the stored click points directly.
                    If curve.MeshPointOnCurve(NumPnts, x, y, z, EnuCURVEDISCRETIZATION.CURVEDISCRETIZATION_FINE, 0, 90, 0.1) Then
                        Call DrawMultiLinearCurve(NumPnts, x, y, z, clr, InThick, IsDashed, Tfactor, isDotted, EndCap)
                    Else
                        Call DrawMultiLinearCurve(.Numpnts, .X, .Y, .Z, clr, InThick, IsDashed, Tfactor, isDotted, EndCap)
                    End If
                Case CurveType.BEZIER
                    Dim NumPnts As Integer
                    Dim x() As Double
                    Dim y() As Double
                    Dim z() As Double
                    If curve.MeshPointOnCurve(NumPnts, x, y, z, EnuCURVEDISCRETIZATION.CURVEDISCRETIZATION_FINE, 0, 90, 0.1) Then
                        Call DrawBezierCurve(NumPnts, x, y, z, clr, InThick, IsDashed, Tfactor, isDotted, EndCap)
                    Else
                        Call DrawBezierCurve(.Numpnts, .X, .Y, .Z, clr, InThick, IsDashed, Tfactor, isDotted, EndCap)
                    End If
                Case CurveType.SPLINE
                    Dim NumPnts As Integer
                    Dim x() As Double
                    Dim y() As Double
                    Dim z() As Double
                    If curve.MeshPointOnCurve(NumPnts, x, y, z, EnuCURVEDISCRETIZATION.CURVEDISCRETIZATION_FINE, 0, 90, 0.1) Then
                        Call DrawSplineCurve(NumPnts, x, y, z, clr, InThick, IsDashed, Tfactor, isDotted, EndCap)
                    Else
                        Call DrawSplineCurve(.Numpnts, .X, .Y, .Z, clr, InThick, IsDashed, Tfactor, isDotted, EndCap)
                    End If
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Joins the given points with straight temporary lines in 2D mode. Any curved shape comes from
    ''' the points DrawOneCurve meshes before the call.
    ''' </summary>
    Public Function DrawBezierCurve(ByVal NumPnts As Integer, _
        ByVal x() As Double, ByVal y() As Double, ByVal z() As Double, _
        ByVal clr As Integer, ByVal Thick As Single, ByVal IsDashed As Boolean, Optional ByVal Tfactor As Integer = 255, Optional ByVal isDotted As Boolean = False, Optional ByVal EndCap As Integer = enuCircularCaps.CapsNone) As Boolean
        Dim i As Integer
        Dim X1(NumPnts) As Integer
        Dim Y1(NumPnts) As Integer
        Dim XX(NumPnts) As Double
        Dim YY(NumPnts) As Double
        For i = 1 To NumPnts - 1
            If DXDrawingIn3D Then
            Else
                Call DXAddOneTempLine(x(i), y(i), z(i), x(i + 1), y(i + 1), z(i + 1), clr, False, False)
            End If
        Next i
    End Function
    ''' <summary>
    ''' Joins the given points with straight temporary lines in 2D mode, in the same way as
    ''' DrawBezierCurve.
    ''' </summary>
    Public Function DrawSplineCurve(ByVal NumPnts As Integer, _
        ByVal x() As Double, ByVal y() As Double, ByVal z() As Double, _
        ByVal clr As Integer, ByVal Thick As Single, ByVal IsDashed As Boolean, Optional ByVal Tfactor As Integer = 255, Optional ByVal isDotted As Boolean = False, Optional ByVal EndCap As Integer = enuCircularCaps.CapsNone) As Boolean
        Dim i As Integer
        Dim X1(NumPnts) As Integer
        Dim Y1(NumPnts) As Integer
        Dim XX(NumPnts) As Double
        Dim YY(NumPnts) As Double
        For i = 1 To NumPnts - 1
            If DXDrawingIn3D Then
            Else
                Call DXAddOneTempLine(x(i), y(i), z(i), x(i + 1), y(i + 1), z(i + 1), clr, False, False)
            End If
        Next i
    End Function
    ''' <summary>
    ''' Draws the line that closes an area path, from point 1 of curve 1 to curve m_ClickCount. Tag
    ''' 1 uses that curve's endpoint slot 2, and any other tag uses its cursor slot 0. Nothing is
    ''' drawn while m_ClickCount is 0.
    ''' </summary>
    Private Function DrawAreapathCloseLine(ByVal Tag As Integer) As Boolean
        Dim LineColor As Integer
        Dim X1 As Double
        Dim Y1 As Double
        Dim Z1 As Double
        Dim X2 As Double
        Dim Y2 As Double
        Dim Z2 As Double
        LineColor = RGB(255, 0, 255)
        If m_ClickCount > 0 Then
            X1 = m_Curves.Curves(1).X(1)
            Y1 = m_Curves.Curves(1).Y(1)
            Z1 = m_Curves.Curves(1).Z(1)
            If Tag = 1 Then
                X2 = m_Curves.Curves(m_ClickCount).X(2)
                Y2 = m_Curves.Curves(m_ClickCount).Y(2)
                Z2 = m_Curves.Curves(m_ClickCount).Z(2)
            Else
                X2 = m_Curves.Curves(m_ClickCount).X(0)
                Y2 = m_Curves.Curves(m_ClickCount).Y(0)
                Z2 = m_Curves.Curves(m_ClickCount).Z(0)
            End If
            Call DXAddOneTempLine(X1, Y1, Z1, X2, Y2, Z2, LineColor, False, False)
        End If
    End Function
    ''' <summary>
    ''' Projects a model point to screen coordinates with TransformRealToScreen. The homogeneous
    ''' weight h is always returned as 1.
    ''' </summary>
    Public Sub SetProjectedCoor(ByRef X As Double, ByRef Y As Double, ByRef z As Double, ByRef xp As Double, ByRef yp As Double, ByRef ZP As Double, ByRef h As Double)
        TransformRealToScreen(X, Y, z, xp, yp, ZP)
        h = 1
    End Sub
#End Region
End Class
