' Draws per-object annotations in a model view window: text labels, restraint and spring symbols,
' mass arrows, local-axis arrows, link symbols, release circles and rigid-end lines. DisplayStuff
' is the entry point. Given a display mode, a window index and an object index, it either builds a
' label string or picks a symbol routine, and most label modes skip drawing while the deformed
' shape is showing. Labels go through DrawString, which converts the object's anchor into the
' present coordinate system, projects it with cDraw.SetProjectedCoor and hands it to the child
' form's DrawObjectModel. Symbol routines first set the orientation matrix FontDC from an object's
' transformation matrix, through FontDCFromEl or a direct column copy, and then draw only when
' FontDCFromView approves. FontDC is therefore state that each call overwrites just before the
' draw that reads it.
Option Strict Off
Option Explicit On

Imports DorveVo.SAP2000Form
Imports DorveVo.cDraw
Imports DorveVo.xFonts
Imports DorveVo.xColors
Imports DorveVo.ComponentDrawing.ComponentDrawing


''' <summary>
''' Every member is Shared, so the class is used without an instance. The data it reads and writes
''' lives outside it, in names such as FontDC, tzviewcorrectt, PointObjects and the assembled spring
''' and mass records.
''' </summary>
Public Class cDisplay
    ' Orthoview values SetProjectedCoor tells apart (eOrthoView).
    Public Const ORTHO_PERSPECTIVE As Integer = eOrthoView.ViewNone
    Public Const ORTHO_NONPERSPECTIVE As Integer = eOrthoView.Pers
    Public Const ORTHO_DEVELOPEDELEV As Integer = eOrthoView.Section

#Region "DisplayModes"


    ''' <summary>
    ''' Places Info as text in window i at an anchor taken from object n of kind ObjectType. The
    ''' anchor is a point's own coordinates, an area's centroid, or the mean of a solid's eight
    ''' corners; for lines and links both ends are used, so the text is laid between them. Each
    ''' anchor runs through CoordinatesGet2 into PresentCoordSystem and then through
    ''' cDraw.SetProjectedCoor before DrawText. An ObjectType outside the five handled strings draws
    ''' nothing.
    ''' </summary>
    Private Shared Function DrawString(ByVal i As Integer, ByVal Info As String, ByVal color As Integer, _
                                        ByVal ObjectType As String, ByVal n As Integer, _
                                        ByVal ws As SAP2000Form.WINDOWSTATEARRAY, Optional ByVal GLP As String = "00") As Boolean


        ' With no child form for window i there is nothing to draw into, so the call returns
        ' before reading any model data.
        Dim pw As ChildForm = xMdi.GetChildForm(i)
        If pw Is Nothing Then Exit Function
        ' Slot 0 of x, y and z holds a single projected anchor. Slots 1 and 2 hold the two
        ' projected ends used by line and link labels.
        Dim x(2), y(2), z(2), lx As Double, ly As Double, lz As Double, tx As Double, ty As Double, tz As Double
        Dim Theta As Double
        Dim j As Integer = 0, k As Integer = 0
        Select Case ObjectType
            Case "PointObject"
                lx = xApplication.CallBackObject.GetPointObject(n).gX
                ly = xApplication.CallBackObject.GetPointObject(n).gY
                lz = xApplication.CallBackObject.GetPointObject(n).gZ
                ' Global coordinates are converted into the coordinate system currently shown
                ' before projection, so labels sit on the geometry as drawn in that system. tx, ty
                ' and tz receive the result and are reused as scratch by every later conversion in
                ' this method.
                CoordinatesGet2(lx, ly, lz, xApplication.CallBackObject.PresentCoordSystem, 0, 0, tx, ty, tz)
                cDraw.SetProjectedCoor(i, tx, ty, tz, x(0), y(0), z(0), Theta, ws)
                ' Giving DrawText the same start and end point, with 'C' for both alignments,
                ' centres the text on one spot, at a size taken from the window's PerFontDim.
                pw.DrawObjectModel.DrawText(Trim(Info), x(0), y(0), z(0), x(0), y(0), z(0), pw.PerFontDim, color, 0, "C"c, "C"c)

            ' The two end joints are converted and projected separately into slots 1 and 2.
            ' DrawText receives them as start and end, so the label follows the segment between
            ' the joints.
            Case "LineObject"
                j = xApplication.CallBackObject.GetLineObject(n).Point(1)
                k = xApplication.CallBackObject.GetLineObject(n).Point(2)
                lx = xApplication.CallBackObject.GetPointObject(j).gX
                ly = xApplication.CallBackObject.GetPointObject(j).gY
                lz = xApplication.CallBackObject.GetPointObject(j).gZ
                CoordinatesGet2(lx, ly, lz, xApplication.CallBackObject.PresentCoordSystem, 0, 0, tx, ty, tz)
                cDraw.SetProjectedCoor(i, tx, ty, tz, x(1), y(1), z(1), Theta, ws)
                lx = xApplication.CallBackObject.GetPointObject(k).gX
                ly = xApplication.CallBackObject.GetPointObject(k).gY
                lz = xApplication.CallBackObject.GetPointObject(k).gZ
                CoordinatesGet2(lx, ly, lz, xApplication.CallBackObject.PresentCoordSystem, 0, 0, tx, ty, tz)
                cDraw.SetProjectedCoor(i, tx, ty, tz, x(2), y(2), z(2), Theta, ws)
                pw.DrawObjectModel.DrawText(Trim(Info), x(1), y(1), z(1), x(2), y(2), z(2), pw.PerFontDim, color, 0, "C"c, "C"c)

            Case "AreaObject"
                lx = xApplication.CallBackObject.GetAreaObject(n).Centroid(1)
                ly = xApplication.CallBackObject.GetAreaObject(n).Centroid(2)
                lz = xApplication.CallBackObject.GetAreaObject(n).Centroid(3)
                CoordinatesGet2(lx, ly, lz, xApplication.CallBackObject.PresentCoordSystem, 0, 0, tx, ty, tz)
                cDraw.SetProjectedCoor(i, tx, ty, tz, x(0), y(0), z(0), Theta, ws)
                pw.DrawObjectModel.DrawText(Trim(Info), x(0), y(0), z(0), x(0), y(0), z(0), pw.PerFontDim, color, 0, "C"c, "C"c)

            ' tx, ty and tz first accumulate the global coordinates of the eight corner joints.
            ' Only afterwards are they overwritten as the outputs of CoordinatesGet2.
            Case "SolidObject"
                tx = 0
                ty = 0
                tz = 0
                For j = 1 To 8
                    k = xApplication.CallBackObject.GetSolidObject(n).point(j)
                    tx = tx + xApplication.CallBackObject.GetPointObject(k).gX
                    ty = ty + xApplication.CallBackObject.GetPointObject(k).gY
                    tz = tz + xApplication.CallBackObject.GetPointObject(k).gZ
                Next j
                ' Dividing by 8 gives the corner average. For example, four corners at gX 0 and
                ' four at gX 2 sum to 8, so lx is 1. The loop reads exactly eight corner slots,
                ' point(1) to point(8).
                lx = tx / 8
                ly = ty / 8
                lz = tz / 8
                CoordinatesGet2(lx, ly, lz, xApplication.CallBackObject.PresentCoordSystem, 0, 0, tx, ty, tz)
                cDraw.SetProjectedCoor(i, tx, ty, tz, x(0), y(0), z(0), Theta, ws)
                pw.DrawObjectModel.DrawText(Trim(Info), x(0), y(0), z(0), x(0), y(0), z(0), pw.PerFontDim, color, 0, "C"c, "C"c)

            ' Links are labelled like line objects, along the segment from Point(1) to Point(2).
            ' When both indexes name the same joint, start and end coincide and the text is
            ' centred on that joint.
            Case "NLLinkObject"
                j = xApplication.CallBackObject.GetNLLinkObject(n).Point(1)
                k = xApplication.CallBackObject.GetNLLinkObject(n).Point(2)
                lx = xApplication.CallBackObject.GetPointObject(j).gX
                ly = xApplication.CallBackObject.GetPointObject(j).gY
                lz = xApplication.CallBackObject.GetPointObject(j).gZ
                CoordinatesGet2(lx, ly, lz, xApplication.CallBackObject.PresentCoordSystem, 0, 0, tx, ty, tz)
                cDraw.SetProjectedCoor(i, tx, ty, tz, x(1), y(1), z(1), Theta, ws)
                lx = xApplication.CallBackObject.GetPointObject(k).gX
                ly = xApplication.CallBackObject.GetPointObject(k).gY
                lz = xApplication.CallBackObject.GetPointObject(k).gZ
                CoordinatesGet2(lx, ly, lz, xApplication.CallBackObject.PresentCoordSystem, 0, 0, tx, ty, tz)
                cDraw.SetProjectedCoor(i, tx, ty, tz, x(2), y(2), z(2), Theta, ws)
                pw.DrawObjectModel.DrawText(Trim(Info), x(1), y(1), z(1), x(2), y(2), z(2), pw.PerFontDim, color, 0, "C"c, "C"c)
        End Select
    End Function

    ''' <summary>
    ''' Draws the support symbols for point object r. RestraintIndex maps the point to an entry of
    ''' Restraint, where 0 means none, and an entry whose Pattern is 0 also draws nothing.
    ''' SetRestraintDPattern turns the entry's DOFs into up to two symbol codes, c1 and c2. Each
    ''' nonzero code, taken as True by the If, gets its own stick symbol oriented by a different
    ''' pair of the point's local axes.
    ''' </summary>
    Private Shared Sub DrawRestraints(ByVal i As Integer, ByVal r As Integer, ByVal color As Integer, ByVal ws As WINDOWSTATEARRAY)
        Dim pw As ChildForm = xMdi.GetChildForm(i)
        If pw Is Nothing Then Exit Sub
        Dim n As Integer = RestraintIndex(r, -1)
        If n = 0 Then Exit Sub
        Dim c1 As Integer, c2 As Integer
        Dim x As Double, y As Double, z As Double, Rest As TYRestraint
        Rest = Restraint(n)
        If Rest.Pattern = 0 Then Exit Sub
        ' tzviewcorrectt and tzviewavgt are shared values read while the symbols below are drawn.
        ' tzviewcorrectt stays True only from here to the end of the method. Every early exit
        ' happens before this line, so a normal return always resets it.
        tzviewcorrectt = True
        x = PointObjects(r).X
        y = PointObjects(r).y
        z = PointObjects(r).z
        tzviewavgt = PointObjects(r).theta
        ' With the deformed shape showing, the symbol moves with the joint: the displacement
        ' Vect(r) scaled by ScaleFactor is added. For example, x of 10, Vect.X of 0.02 and
        ' ScaleFactor of 50 give 11.
        If ws.DeformedShowing Then
            x = PointObjects(r).x + Vect(r).X * ScaleFactor
            y = PointObjects(r).y + Vect(r).Y * ScaleFactor
            z = PointObjects(r).z + Vect(r).Z * ScaleFactor
        End If
        SetRestraintDPattern(Restraint(n).DOFs, c1, c2)
        ' c1 is oriented from columns 3 and 1 of the point's T, and c2 from columns 3 and 2. A
        ' DirectX drawing model gets its own symbol routine, which also takes ws; any other model
        ' uses DrawPersStickSymbol. Both sizes are five times PerFontDim.
        If c1 Then
            FontDCFromEl(pw.FontDC, PointObjects(r).T, 3, 1, ws)
            If TypeOf pw.DrawObjectModel Is DirectXDraw Then
                DXDrawPersStickSymbol(i, c1, x, y, z, pw.FontDC, 5 * pw.PerFontDim, 0, color, False, False, ws, False)
            Else
                DrawPersStickSymbol(i, c1, x, y, z, pw.FontDC, 5 * pw.PerFontDim, 0, color, False, False)
            End If
        End If
        If c2 Then
            FontDCFromEl(pw.FontDC, PointObjects(r).T, 3, 2, ws)
            If TypeOf pw.DrawObjectModel Is DirectXDraw Then
                DXDrawPersStickSymbol(i, c2, x, y, z, pw.FontDC, 5 * pw.PerFontDim, 0, color, False, False, ws, False)
            Else
                DrawPersStickSymbol(i, c2, x, y, z, pw.FontDC, 5 * pw.PerFontDim, 0, color, False, False)
            End If
        End If
        tzviewcorrectt = False
    End Sub

    ''' <summary>
    ''' Fills the two-column orientation matrix FontDC from columns |i1| and |i2| of T, rows 1 to 3.
    ''' Each column is negated when its index is negative. For example, i1 = -2 and i2 = 3 give
    ''' FontDC(*,1) = -T(*,2) and FontDC(*,2) = T(*,3). FontDC is recreated by ReDim, so earlier
    ''' contents are lost and row 0 and column 0 stay zero.
    ''' </summary>
    Public Shared Sub FontDCFromEl(ByRef FontDC(,) As Double, ByVal T(,) As Double, ByVal i1 As Long, ByVal i2 As Long, ByVal ws As WINDOWSTATEARRAY)
        Dim temp1 As Double, temp2 As Double
        ' v is T itself, taken through Object.
        Dim A As Object = T
        Dim v(,) As Double = A
        Dim factor1 As Double = 1, factor2 As Double = 1
        ' Sign and magnitude are split so that one signed argument chooses both the column and its
        ' direction.
        If i1 < 0 Then factor1 = -factor1
        If i2 < 0 Then factor2 = -factor2
        temp1 = Math.Abs(i1)
        temp2 = Math.Abs(i2)
        ReDim FontDC(3, 2)
        FontDC(1, 1) = v(1, CInt(temp1)) * factor1
        FontDC(2, 1) = v(2, CInt(temp1)) * factor1
        FontDC(3, 1) = v(3, CInt(temp1)) * factor1

        FontDC(1, 2) = v(1, CInt(temp2)) * factor2
        FontDC(2, 2) = v(2, CInt(temp2)) * factor2
        FontDC(3, 2) = v(3, CInt(temp2)) * factor2
    End Sub

    ''' <summary>
    ''' Gives the same result as FontDCFromEl, but T arrives as nine scalars, where tRC holds row R
    ''' and column C, so no array is needed. For example, i1 = 1 and i2 = -3 put (t11, t21, t31) in
    ''' column 1 and (-t13, -t23, -t33) in column 2.
    ''' </summary>
    Public Shared Sub FontDCFromEl_2(ByRef FontDC(,) As Double, ByVal i1 As Long, ByVal i2 As Long, ByVal ws As WINDOWSTATEARRAY, _
                                     ByVal t11 As Double, ByVal t12 As Double, ByVal t13 As Double, _
                                     ByVal t21 As Double, ByVal t22 As Double, ByVal t23 As Double, _
                                     ByVal t31 As Double, ByVal t32 As Double, ByVal t33 As Double)
        Dim temp1 As Double, temp2 As Double, factor1 As Double = 1, factor2 As Double = 1
        If i1 < 0 Then factor1 = -factor1
        If i2 < 0 Then factor2 = -factor2
        temp1 = Math.Abs(i1)
        temp2 = Math.Abs(i2)
        ' After this ReDim every entry is zero. An index whose magnitude is not 1, 2 or 3 matches
        ' no Case and leaves that column of FontDC all zeros.
        ReDim FontDC(3, 2)
        Select Case temp1
            Case 1
                FontDC(1, 1) = t11 * factor1
                FontDC(2, 1) = t21 * factor1
                FontDC(3, 1) = t31 * factor1
            Case 2
                FontDC(1, 1) = t12 * factor1
                FontDC(2, 1) = t22 * factor1
                FontDC(3, 1) = t32 * factor1
            Case 3
                FontDC(1, 1) = t13 * factor1
                FontDC(2, 1) = t23 * factor1
                FontDC(3, 1) = t33 * factor1
        End Select
        Select Case temp2
            Case 1
                FontDC(1, 2) = t11 * factor2
                FontDC(2, 2) = t21 * factor2
                FontDC(3, 2) = t31 * factor2
            Case 2
                FontDC(1, 2) = t12 * factor2
                FontDC(2, 2) = t22 * factor2
                FontDC(3, 2) = t32 * factor2
            Case 3
                FontDC(1, 2) = t13 * factor2
                FontDC(2, 2) = t23 * factor2
                FontDC(3, 2) = t33 * factor2
        End Select
    End Sub

    Private Shared Sub DrawConstraints(ByVal pw As Integer, ByVal r As Integer, ByVal ConstraintN As Integer, ByVal color As Integer)
    End Sub


    ''' <summary>
    ''' Draws spring symbols at point r from its assembled spring record. Each of six XJPS terms
    ''' whose magnitude reaches a small cut-off gets a stick symbol with code 11, oriented from the
    ''' point's local axes. The first three are drawn in the Color passed in and the last three in
    ''' red. A coupled spring also gets a magenta point.
    ''' </summary>
    Public Shared Sub DrawSprings(ByRef i As Integer, ByRef r As Integer, ByRef Color As Integer, ByVal ws As SAP2000Form.WINDOWSTATEARRAY)
        Dim j As Integer, k As Integer, m As Integer, n1 As Integer, if1 As Integer
        Dim o As Double, t(3, 3) As Double, t1(3, 3) As Double, tp As Object, tv(,) As Double
        Dim MinJS(2) As Double
        ' Only when ProgramForRelease is set does a runtime error jump to L0 and end the drawing
        ' quietly; otherwise errors propagate to the caller.
        If xApplication.ProgramForRelease Then On Error GoTo L0
        Dim pw As ChildForm = xMdi.GetChildForm(i)
        If pw Is Nothing Then Exit Sub
        ' NumberSprings of 0 skips the per-point lookup entirely. After that, SpringExists filters
        ' out points that have no spring.
        If NumberSprings = 0 Then Exit Sub
        If Not SpringAsmbld(r).SpringExists Then Exit Sub
        Dim lx As Double, ly As Double, lz As Double
        lx = PointObjects(r).x
        ly = PointObjects(r).y
        lz = PointObjects(r).z
        ' The symbol position follows the deformed shape when ws reports it showing, using the
        ' same Vect times ScaleFactor offset as restraints.
        If ws.DeformedShowing Then
            lx = PointObjects(r).x + Vect(r).X * ScaleFactor
            ly = PointObjects(r).y + Vect(r).Y * ScaleFactor
            lz = PointObjects(r).z + Vect(r).Z * ScaleFactor
        End If
        tp = PointObjects(r).T
        tv = tp
        For m = 1 To 3
            For k = 1 To 3
                t(m, k) = tv(m, k)
            Next k
        Next m
        With SpringAsmbld(r)
            ' The cut-off scales with the point's own stiffness. o is the norm of XJPS at 1, 3 and
            ' 6, or at 10, 15 and 21 for MinJS(2). A zero norm is treated as 1, a norm of 1 or
            ' more gives 1e-6, and a smaller norm gives o times 1e-6. For example, terms 0.5, 0
            ' and 0 give o = 0.5 and a cut-off of 5e-7.
            o = (.XJPS(1) ^ 2 + .XJPS(3) ^ 2 + .XJPS(6) ^ 2) ^ 0.5
            If o = 0 Then o = 1
            If o >= 1 Then
                MinJS(1) = 0.000001
            Else
                MinJS(1) = o * 0.000001
            End If
            o = (.XJPS(10) ^ 2 + .XJPS(15) ^ 2 + .XJPS(21) ^ 2) ^ 0.5
            If o = 0 Then o = 1
            If o >= 1 Then
                MinJS(2) = 0.000001
            Else
                MinJS(2) = o * 0.000001
            End If
        End With
        ' j adds m on each pass, so it runs 1, 3, 6, 10, 15, 21, the same six positions that feed
        ' the norms above. m picks the cut-off: MinJS(1) for m from 1 to 3, MinJS(2) for m from 4
        ' to 6.
        j = 0
        For m = 1 To 6
            If m <= 3 Then
                o = MinJS(1)
            Else
                o = MinJS(2)
            End If
            j = j + m
            With SpringAsmbld(r)
                If Math.Abs(.xjps(j)) >= o Then
                    ' k folds m into 1 to 3, and n1 is the companion column: 3 when k is 2,
                    ' otherwise 2. k is negated for m below 4. So m = 1 gives columns (-1, 2), m =
                    ' 2 gives (-2, 3), and m = 5 gives (2, 3); FontDCFromEl turns each pair into
                    ' FontDC.
                    k = m
                    If k > 3 Then k = k - 3
                    n1 = 2
                    If k = 2 Then n1 = 3
                    If m < 4 Then k = -k
                    FontDCFromEl(FontDC, PointObjects(r).T, k, n1, ws)
                    ' The symbol is drawn only when FontDCFromView(i, -1) returns True for window
                    ' i after FontDC has been set.
                    If FontDCFromView(i, -1) Then
                        If m < 4 Then
                            DrawPersStickSymbol(i, 11, lx, ly, lz, FontDC, 5 * pw.PerFontDim, 0, Color, False, False)
                        Else
                            DrawPersStickSymbol(i, 11, lx, ly, lz, FontDC, 5 * pw.PerFontDim, 0, System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red), False, False)
                        End If
                    End If
                End If
            End With
        Next m
        With SpringAsmbld(r)
            ' The coupled marker takes its deformed flag from cSapDataStructures.ws(i) instead of
            ' the ws argument, passing 1 or 0 to FillXAs as if1. FillXAs runs before DrawPoint,
            ' which plots from xa and ya.
            If .SpringExists Then
                If .Coupled Then
                    if1 = 0
                    If cSapDataStructures.ws(i).DeformedShowing Then if1 = 1
                    FillXAs(i, 1, r, if1, cSapDataStructures.ws(i), False)
                    DrawPoint(i, xa, ya, System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Magenta))
                End If
            End If
        End With
' This is the label for the release-mode error jump and also the normal end of the method.
L0:
    End Sub

    ''' <summary>
    ''' Draws an arrow at point r for each of the six assembled XJPM mass terms that exceeds its
    ''' cut-off. Terms 1 to 3 become arrow kind 1 with the value scaled by FOverL; terms 4 to 6
    ''' become kind 2 scaled by FTimesL. The position never moves with the deformed shape, and
    ''' DisplayStuff skips this mode while the deformed shape is showing.
    ''' </summary>
    Public Shared Sub DrawMasses(ByRef i As Integer, ByRef r As Integer, ByRef Color As Integer, ByVal ws As SAP2000Form.WINDOWSTATEARRAY)
        Dim j As Integer, k As Integer, m As Integer, u As Double
        Dim y As Double, x As Double, z As Double, min(2) As Integer
        Dim pw As ChildForm = xMdi.GetChildForm(i)
        If pw Is Nothing Then Exit Sub
        If NumberMasses = 0 Then Exit Sub
        If Not MassAsmbld(r).MassExists Then Exit Sub
        x = PointObjects(r).x
        y = PointObjects(r).y
        z = PointObjects(r).z
        With MassAsmbld(r)
            ' Each group of three terms gets its own cut-off, with a zero norm treated as 1. A
            ' norm of 1 or more gives a cut-off of 0, so any nonzero term draws. The test below is
            ' strict, so a term equal to the cut-off is not drawn.
            u = (.XJPM(1) ^ 2 + .XJPM(2) ^ 2 + .XJPM(3) ^ 2) ^ 0.5
            If u = 0 Then u = 1
            If u >= 1 Then
                min(1) = 0
            Else
                min(1) = u * 0.000001
            End If
            u = (.XJPM(4) ^ 2 + .XJPM(5) ^ 2 + .XJPM(6) ^ 2) ^ 0.5
            If u = 0 Then u = 1
            If u >= 1 Then
                min(2) = 0
            Else
                min(2) = u * 0.000001
            End If
            For j = 1 To 6
                If j > 3 Then
                    u = min(2)
                Else
                    u = min(1)
                End If
                If Math.Abs(MassAsmbld(r).XJPM(j)) > u Then
                    ' The orientation pairs follow DrawSprings, but the sign falls on the second
                    ' group: j = 1 gives (1, 2), j = 2 gives (2, 3), j = 4 gives (-1, 2), and j =
                    ' 5 gives (-2, 3). FontDCFromEl writes xFonts.FontDC before FontDCFromView is
                    ' asked about window i.
                    k = j
                    If k > 3 Then k = k - 3
                    m = 2
                    If k = 2 Then m = 3
                    If j > 3 Then k = -k
                    FontDCFromEl(xFonts.FontDC, PointObjects(r).T, k, m, ws)
                    If xFonts.FontDCFromView(i, -1) Then
                        If j < 4 Then
                            DrawFromArrow(i, 5 * pw.PerFontDim, x, y, z, Color, MassAsmbld(r).XJPM(j) * cSapDataStructures.FOverL, 1, _
                                          True, cSapDataStructures.ac.Texts, ws)
                        Else
                            DrawFromArrow(i, 5 * pw.PerFontDim, x, y, z, Color, MassAsmbld(r).XJPM(j) * cSapDataStructures.FTimesL, 2, _
                                          True, cSapDataStructures.ac.Texts, ws)
                        End If
                    End If
                End If
            Next j
        End With
    End Sub

    ''' <summary>
    ''' Draws the three local axes of one object as arrows in window ipw: axis 1 red, axis 2 white
    ''' and axis 3 cyan. Each case finds an anchor and a size. Then, for axis i, it copies column i
    ''' of the object's transformation matrix into column 1 of FontDC and draws an arrow only when
    ''' FontDCFromView(ipw, -1) returns True. An unknown ObjectType draws nothing.
    ''' </summary>
    Public Shared Sub DrawLocalAxes(ByRef ipw As Integer, ByRef ObjectType As String, ByRef r As Integer, ByVal ws As SAP2000Form.WINDOWSTATEARRAY)
        Dim x As Double, y As Double, z As Double, i As Integer, Size As Double
        Dim j As Integer, k As Integer
        ' The colour table is Static but is reassigned on every call, so it always holds these
        ' three values when an arrow is drawn.
        Static color(3) As Integer
        color(1) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red)
        color(2) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.White)
        color(3) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Cyan)
        Dim pw As ChildForm = xMdi.GetChildForm(ipw)
        If pw Is Nothing Then Exit Sub
        Select Case ObjectType
            Case "PointObject"
                ' Point axes use a fixed length of five times PerFontDim, independent of model
                ' size, and are drawn at the point's stored X, Y and Z.
                Size = 5 * pw.PerFontDim
                x = PointObjects(r).X
                y = PointObjects(r).Y
                z = PointObjects(r).Z
                ' Reading T through an Object lets the late-bound conversion under Option Strict
                ' Off produce a Double(,). The same pattern repeats in every case.
                Dim temp As Object = PointObjects(r).T
                Dim Tx(,) As Double = temp
                For i = 1 To 3
                    ' Only column 1 of FontDC is written, and FontDC is not re-dimensioned here.
                    ' It must therefore already be sized, and column 2 keeps whatever it last
                    ' held.
                    FontDC(1, 1) = Tx(1, i)
                    FontDC(2, 1) = Tx(2, i)
                    FontDC(3, 1) = Tx(3, i)
                    If FontDCFromView(ipw, -1) Then
                        DrawFromArrow(ipw, Size, x, y, z, color(i), 0, 1, False, cSapDataStructures.ac.Texts, ws)
                    End If
                Next i

            Case "PointElement"
                Size = 5 * pw.PerFontDim
                x = PointElement(r).x
                y = PointElement(r).y
                z = PointElement(r).z
                Dim temp As Object = PointElement(r).T
                Dim Tx(,) As Double = temp
                For i = 1 To 3
                    FontDC(1, 1) = Tx(1, i)
                    FontDC(2, 1) = Tx(2, i)
                    FontDC(3, 1) = Tx(3, i)
                    If FontDCFromView(ipw, -1) Then
                        DrawFromArrow(ipw, Size, x, y, z, color(i), 0, 1, False, cSapDataStructures.ac.Texts, ws)
                    End If
                Next i

            ' Line axes sit at the midpoint of the two end joints and scale with the line. The
            ' arrow length is 0.2 times XL, so XL of 10 gives arrows of 2.
            Case "LineObject"
                Dim temp As Object, Tx(,) As Double, L As Double
                j = LineObjects(r).Point(1)
                k = LineObjects(r).Point(2)
                Size = LineObjects(r).XL
                x = (PointObjects(j).x + PointObjects(k).x) / 2
                y = (PointObjects(j).y + PointObjects(k).y) / 2
                z = (PointObjects(j).z + PointObjects(k).z) / 2
                temp = LineObjects(r).T
                Tx = temp
                For i = 1 To 3
                    FontDC(1, 1) = Tx(1, i)
                    FontDC(2, 1) = Tx(2, i)
                    FontDC(3, 1) = Tx(3, i)
                    If FontDCFromView(ipw, -1) Then
                        L = 0.2 * Size
                        DrawFromArrow(ipw, L, x, y, z, color(i), 0, 1, False, cSapDataStructures.ac.Texts, ws)
                    End If
                Next i

            Case "LineElement"
                Dim temp As Object, Tx(,) As Double, L As Double
                j = LineElement(r).Point(1)
                k = LineElement(r).Point(2)
                Size = LineElement(r).XL
                x = (PointElement(j).x + PointElement(k).x) / 2
                y = (PointElement(j).y + PointElement(k).y) / 2
                z = (PointElement(j).z + PointElement(k).z) / 2
                temp = LineElement(r).T
                Tx = temp
                For i = 1 To 3
                    FontDC(1, 1) = Tx(1, i)
                    FontDC(2, 1) = Tx(2, i)
                    FontDC(3, 1) = Tx(3, i)
                    If FontDCFromView(ipw, -1) Then
                        L = 0.2 * Size
                        DrawFromArrow(ipw, L, x, y, z, color(i), 0, 1, False, cSapDataStructures.ac.Texts, ws)
                    End If
                Next i


            ' Area axes sit at the centroid, converted into PresentCoordSystem by CoordinatesGet2.
            ' Arrows are 0.2 times the square root of TotalArea, so an area of 100 gives arrows of
            ' 2.
            Case "AreaObject"
                Dim temp As Object, Tx(,) As Double, L As Double
                Size = Math.Sqrt(AreaObjects(r).TotalArea)
                Dim lxv As Double = AreaObjects(r).Centroid(1)
                Dim lyv As Double = AreaObjects(r).Centroid(2)
                Dim lzv As Double = AreaObjects(r).Centroid(3)
                CoordinatesGet2(lxv, lyv, lzv, PresentCoordSystem, 0, 0, x, y, z)
                temp = AreaObjects(r).T
                Tx = temp
                For i = 1 To 3
                    FontDC(1, 1) = Tx(1, i)
                    FontDC(2, 1) = Tx(2, i)
                    FontDC(3, 1) = Tx(3, i)
                    If FontDCFromView(ipw, -1) Then
                        L = 0.2 * Size
                        DrawFromArrow(ipw, L, x, y, z, color(i), 0, 1, False, cSapDataStructures.ac.Texts, ws)
                    End If
                Next i

            ' For area elements, the anchor is the plain average of the corner joints. Size sums
            ' the per-corner area terms before the square root is taken. numpnts must be at least
            ' 1 for the averages to be meaningful.
            Case "AreaElement"
                Dim temp As Object, Tx(,) As Double, L As Double
                Size = 0 : x = 0 : y = 0 : z = 0
                For i = 1 To AreaElement(r).numpnts
                    Size = Size + AreaElement(r).area(i)
                    x = x + PointElement(AreaElement(r).point(i)).x
                    y = y + PointElement(AreaElement(r).point(i)).y
                    z = z + PointElement(AreaElement(r).point(i)).z
                Next i
                Size = Math.Sqrt(Size)
                x = x / AreaElement(r).numpnts
                y = y / AreaElement(r).numpnts
                z = z / AreaElement(r).numpnts
                temp = AreaElement(r).T
                Tx = temp
                For i = 1 To 3
                    FontDC(1, 1) = Tx(1, i)
                    FontDC(2, 1) = Tx(2, i)
                    FontDC(3, 1) = Tx(3, i)
                    If FontDCFromView(ipw, -1) Then
                        L = 0.2 * Size
                        DrawFromArrow(ipw, L, x, y, z, color(i), 0, 1, False, cSapDataStructures.ac.Texts, ws)
                    End If
                Next i

            ' Plane elements follow the area-element rule, using PlaneElement's corners and area
            ' terms.
            Case "PlaneElement"
                Dim temp As Object, Tx(,) As Double, L As Double
                Size = 0 : x = 0 : y = 0 : z = 0
                For i = 1 To PlaneElement(r).numpnts
                    Size = Size + PlaneElement(r).area(i)
                    x = x + PointElement(PlaneElement(r).point(i)).x
                    y = y + PointElement(PlaneElement(r).point(i)).y
                    z = z + PointElement(PlaneElement(r).point(i)).z
                Next i
                Size = Math.Sqrt(Size)
                x = x / PlaneElement(r).numpnts
                y = y / PlaneElement(r).numpnts
                z = z / PlaneElement(r).numpnts
                temp = PlaneElement(r).T
                Tx = temp
                For i = 1 To 3
                    FontDC(1, 1) = Tx(1, i)
                    FontDC(2, 1) = Tx(2, i)
                    FontDC(3, 1) = Tx(3, i)
                    If FontDCFromView(ipw, -1) Then
                        L = 0.2 * Size
                        DrawFromArrow(ipw, L, x, y, z, color(i), 0, 1, False, cSapDataStructures.ac.Texts, ws)
                    End If
                Next i

            ' Solid axes sit at the mean of the eight corner joints and scale with the cube root
            ' of the summed per-corner volume terms. A total of 27 gives Size 3 and arrows of 0.6.
            Case "SolidObject"
                Dim temp As Object(), tobj As Object, Tx(,) As Double, L As Double, v As Double
                ReDim temp(8)
                x = 0 : y = 0 : z = 0 : v = 0
                For i = 1 To 8
                    x = x + PointObjects(SolidObjects(r).point(i)).x
                    y = y + PointObjects(SolidObjects(r).point(i)).y
                    z = z + PointObjects(SolidObjects(r).point(i)).z
                    v = v + SolidObjects(r).volume(i)
                Next i
                x = x / 8
                y = y / 8
                z = z / 8
                Size = v ^ (1 / 3)
                tobj = SolidObjects(r).T
                Tx = tobj
                For i = 1 To 3
                    FontDC(1, 1) = Tx(1, i)
                    FontDC(2, 1) = Tx(2, i)
                    FontDC(3, 1) = Tx(3, i)
                    If FontDCFromView(ipw, -1) Then
                        L = 0.2 * Size
                        DrawFromArrow(ipw, L, x, y, z, color(i), 0, 1, False, cSapDataStructures.ac.Texts, ws)
                    End If
                Next i

            Case "SolidElement"
                Dim temp As Object, Tx(,) As Double, L As Double, v As Double
                x = 0 : y = 0 : z = 0 : v = 0
                For i = 1 To 8
                    x = x + PointElement(SolidElement(r).point(i)).x
                    y = y + PointElement(SolidElement(r).point(i)).y
                    z = z + PointElement(SolidElement(r).point(i)).z
                    v = v + SolidElement(r).volume(i)
                Next i
                x = x / 8
                y = y / 8
                z = z / 8
                Size = v ^ (1 / 3)
                temp = SolidElement(r).T
                Tx = temp
                For i = 1 To 3
                    FontDC(1, 1) = Tx(1, i)
                    FontDC(2, 1) = Tx(2, i)
                    FontDC(3, 1) = Tx(3, i)
                    If FontDCFromView(ipw, -1) Then
                        L = 0.2 * Size
                        DrawFromArrow(ipw, L, x, y, z, color(i), 0, 1, False, cSapDataStructures.ac.Texts, ws)
                    End If
                Next i

            ' Link axes sit at the midpoint of the two joints, with arrows 0.2 times XL. An XL of
            ' 0 falls back to five times PerFontDim, so the arrows still have length.
            Case "NLLinkObject"
                Dim temp As Object, Tx(,) As Double
                j = NLLinkObjects(r).Point(1)
                k = NLLinkObjects(r).Point(2)
                Size = 0.2 * NLLinkObjects(r).XL
                If Size = 0 Then Size = 5 * pw.PerFontDim
                x = (PointObjects(j).x + PointObjects(k).x) / 2
                y = (PointObjects(j).y + PointObjects(k).y) / 2
                z = (PointObjects(j).z + PointObjects(k).z) / 2
                temp = NLLinkObjects(r).T
                Tx = temp
                For i = 1 To 3
                    FontDC(1, 1) = Tx(1, i)
                    FontDC(2, 1) = Tx(2, i)
                    FontDC(3, 1) = Tx(3, i)
                    If FontDCFromView(ipw, -1) Then
                        DrawFromArrow(ipw, Size, x, y, z, color(i), 0, 1, False, cSapDataStructures.ac.Texts, ws)
                    End If
                Next i

            ' For link elements, the matrix read from T goes through xTransform.TransformT before
            ' its columns are used; no other case does this.
            Case "NLLinkElement"
                Dim temp As Object, v(,) As Double
                j = NLLinkElement(r).Point(1)
                k = NLLinkElement(r).Point(2)
                Size = 0.2 * NLLinkElement(r).XL
                If Size = 0 Then Size = 5 * pw.PerFontDim
                x = (PointElement(j).x + PointElement(k).x) / 2
                y = (PointElement(j).y + PointElement(k).y) / 2
                z = (PointElement(j).z + PointElement(k).z) / 2
                temp = NLLinkElement(r).T
                v = temp
                xTransform.TransformT(v)
                For i = 1 To 3
                    FontDC(1, 1) = v(1, i)
                    FontDC(2, 1) = v(2, i)
                    FontDC(3, 1) = v(3, i)
                    If FontDCFromView(ipw, -1) Then
                        DrawFromArrow(ipw, Size, x, y, z, color(i), 0, 1, False, cSapDataStructures.ac.Texts, ws)
                    End If
                Next i
        End Select

    End Sub

    ''' <summary>
    ''' Draws the symbol of link r, either an object or an element, based on its property's type.
    ''' The type selects a base symbol code, which is lowered by 10 when both ends are the same
    ''' joint, and the symbol is placed at the joint midpoint. The property's Nonlinear flags decide
    ''' which local-axis pairs get a symbol. A link with no nonlinear flag still gets one default
    ''' symbol.
    ''' </summary>
    Public Shared Sub DrawNLLinkSymbol(ByRef i As Integer, ByRef r As Integer, ByRef color As Integer, Optional ByRef IsNLLinkElement As Boolean = False)
        Dim NLLP() As NLLINKPROPARRAY, T(,), T1(3, 3), T2(3, 3) As Double, Orientation As Integer, PropNumber As Integer
        Dim sx As Double, sy As Double, sz As Double, jp As Integer
        Dim pw As ChildForm = xMdi.GetChildForm(i)
        If pw Is Nothing Then Exit Sub
        ' Element properties come from NLLinkPropE as a whole array. Object properties are copied
        ' one by one into a fresh array indexed 1 to NumberNLLinkProps, so slot 0 holds a default
        ' entry and an NPR of 0 reads it.
        If IsNLLinkElement Then
            NLLP = NLLinkPropE
            PropNumber = NLLinkElement(r).NPR
        Else
            ReDim NLLP(NumberNLLinkProps)
            For jp = 1 To NumberNLLinkProps
                NLLP(jp) = NLLinkProp(jp)
            Next jp
            PropNumber = NLLinkObjects(r).NPR
        End If
        ' Types 3 and 4 share a code, as do 5 and 9, and unlisted types fall back to the code of
        ' types 1 and 8. After the one-joint adjustment below, a type 2 link at a single joint
        ' draws with 24 - 10 = 14.
        Select Case NLLP(PropNumber).type
            Case 1, 8
                Orientation = 21
            Case 2
                Orientation = 24
            Case 3
                Orientation = 25
            Case 4
                Orientation = 25
            Case 5, 9
                Orientation = 26
            Case 6
                Orientation = 22
            Case 7, 10
                Orientation = 23
            Case Else
                Orientation = 21
        End Select

        If IsNLLinkElement Then
            ' Equal Point(1) and Point(2) mark a one-joint link, whose symbol code drops by 10.
            If NLLinkElement(r).Point(1) = NLLinkElement(r).Point(2) Then Orientation = Orientation - 10
            'do position and get translation vector
            sx = (PointElement(NLLinkElement(r).Point(1)).x + PointElement(NLLinkElement(r).Point(2)).x) / 2
            sy = (PointElement(NLLinkElement(r).Point(1)).y + PointElement(NLLinkElement(r).Point(2)).y) / 2
            sz = (PointElement(NLLinkElement(r).Point(1)).z + PointElement(NLLinkElement(r).Point(2)).z) / 2
            ' The deformed offset applies only when i is PresentWindow and that window's shared
            ' state shows the deformed shape. The offset is the mean of both joints' displacements
            ' scaled by ScaleFactor. For example, x values of 0 and 4 give sx = 2; Vect.X values
            ' of 0.01 and 0.03 with ScaleFactor 100 add 0.04 * 100 / 2 = 2, so sx becomes 4.
            If (i = xApplication.PresentWindow) And cSapDataStructures.ws(i).DeformedShowing Then
                sx = sx + (Vect(NLLinkElement(r).Point(1)).X + Vect(NLLinkElement(r).Point(2)).X) * ScaleFactor / 2
                sy = sy + (Vect(NLLinkElement(r).Point(1)).Y + Vect(NLLinkElement(r).Point(2)).Y) * ScaleFactor / 2
                sz = sz + (Vect(NLLinkElement(r).Point(1)).Z + Vect(NLLinkElement(r).Point(2)).Z) * ScaleFactor / 2
            End If
        Else
            If NLLinkObjects(r).Point(1) = NLLinkObjects(r).Point(2) Then Orientation = Orientation - 10
            'do position and get translation vector
            sx = (PointObjects(NLLinkObjects(r).Point(1)).x + PointObjects(NLLinkObjects(r).Point(2)).x) / 2
            sy = (PointObjects(NLLinkObjects(r).Point(1)).y + PointObjects(NLLinkObjects(r).Point(2)).y) / 2
            sz = (PointObjects(NLLinkObjects(r).Point(1)).z + PointObjects(NLLinkObjects(r).Point(2)).z) / 2
            If (i = xApplication.PresentWindow) And cSapDataStructures.ws(i).DeformedShowing Then
                sx = sx + (Vect(NLLinkObjects(r).Point(1)).X + Vect(NLLinkObjects(r).Point(2)).X) * ScaleFactor / 2
                sy = sy + (Vect(NLLinkObjects(r).Point(1)).Y + Vect(NLLinkObjects(r).Point(2)).Y) * ScaleFactor / 2
                sz = sz + (Vect(NLLinkObjects(r).Point(1)).Z + Vect(NLLinkObjects(r).Point(2)).Z) * ScaleFactor / 2
            End If
        End If

        'get the coordinate transformation matrix
        If IsNLLinkElement Then
            ' T is obtained through VB6.CopyArray. TransformT is applied to T only for elements,
            ' and only when PresentCoordSystem is not 1; object links use the matrix without that
            ' step.
            T = Microsoft.VisualBasic.Compatibility.VB6.CopyArray(NLLinkElement(r).T)
            If PresentCoordSystem <> 1 Then
                xTransform.TransformT(T)
            End If
        Else
            T = Microsoft.VisualBasic.Compatibility.VB6.CopyArray(NLLinkObjects(r).T)
        End If

        ' For types other than 6, 7 and 10, the six Nonlinear flags work in pairs: flag 1 or 4
        ' draws on axes (-1, 2), flag 2 or 6 on (-2, 1), and flag 3 or 5 on (-3, 1). Up to three
        ' symbols can therefore overlap at the midpoint. Each xFonts.FontDCFromEl call comes
        ' directly before the DrawPersStickSymbol call that receives FontDC.
        If Not NLLP(PropNumber).type = 6 And Not NLLP(PropNumber).type = 7 And Not NLLP(PropNumber).type = 10 Then
            If NLLP(PropNumber).Nonlinear(1) = True Or NLLP(PropNumber).Nonlinear(4) = True Then
                xFonts.FontDCFromEl(T, -1, 2)
                DrawPersStickSymbol(i, Orientation, sx, sy, sz, FontDC, 5 * pw.PerFontDim, 0, color, False, False)
            End If
            If NLLP(PropNumber).Nonlinear(2) = True Or NLLP(PropNumber).Nonlinear(6) = True Then
                xFonts.FontDCFromEl(T, -2, 1)
                DrawPersStickSymbol(i, Orientation, sx, sy, sz, FontDC, 5 * pw.PerFontDim, 0, color, False, False)
            End If
            If NLLP(PropNumber).Nonlinear(3) = True Or NLLP(PropNumber).Nonlinear(5) = True Then
                xFonts.FontDCFromEl(T, -3, 1)
                DrawPersStickSymbol(i, Orientation, sx, sy, sz, FontDC, 5 * pw.PerFontDim, 0, color, False, False)
            End If
            ' With every flag False, none of the pairs above fires, so one symbol on axes (-1, 2)
            ' is drawn and the link stays visible.
            If NLLP(PropNumber).Nonlinear(1) = False And NLLP(PropNumber).Nonlinear(2) = False And NLLP(PropNumber).Nonlinear(3) = False And _
               NLLP(PropNumber).Nonlinear(4) = False And NLLP(PropNumber).Nonlinear(5) = False And NLLP(PropNumber).Nonlinear(6) = False Then
                xFonts.FontDCFromEl(T, -1, 2)
                DrawPersStickSymbol(i, Orientation, sx, sy, sz, FontDC, 5 * pw.PerFontDim, 0, color, False, False)
            End If
        Else
            ' Types 6, 7 and 10 look only at flags 2 and 3, drawing on axes (-1, 2) and (-1, 3)
            ' respectively, with the code chosen from the type.
            If NLLP(PropNumber).Nonlinear(2) = True Then
                xFonts.FontDCFromEl(T, -1, 2)
                DrawPersStickSymbol(i, Orientation, sx, sy, sz, FontDC, 5 * pw.PerFontDim, 0, color, False, False)
            End If
            If NLLP(PropNumber).Nonlinear(3) = True Then
                xFonts.FontDCFromEl(T, -1, 3)
                DrawPersStickSymbol(i, Orientation, sx, sy, sz, FontDC, 5 * pw.PerFontDim, 0, color, False, False)
            End If
            ' With neither flag set, the code is reset to 21, or to 11 for a one-joint link, so
            ' these types fall back to the default used for types 1 and 8.
            If NLLP(PropNumber).Nonlinear(2) = False And NLLP(PropNumber).Nonlinear(3) = False Then
                Orientation = 21
                If IsNLLinkElement Then
                    If NLLinkElement(r).Point(1) = NLLinkElement(r).Point(2) Then Orientation = Orientation - 10
                Else
                    If NLLinkObjects(r).Point(1) = NLLinkObjects(r).Point(2) Then Orientation = Orientation - 10
                End If
                xFonts.FontDCFromEl(T, -1, 2)
                DrawPersStickSymbol(i, Orientation, sx, sy, sz, FontDC, 5 * pw.PerFontDim, 0, color, False, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws small circles at the ends of line r that carry moment releases. The release codes in
    ''' IR build an end mask m: 1 marks end I, 2 marks end J and 3 marks both, and codes combine
    ''' across the six entries. For example, a 1 followed later by a 2 gives m = 3. Only
    ''' DesignOrientation values 1, 2 and 3 are scanned, and an m of 0 draws nothing.
    ''' </summary>
    Public Shared Sub DrawElementPins(ByRef i As Integer, ByRef r As Integer, ByRef Color As Integer, ByRef IsLineElement As Boolean)
        Dim pw As ChildForm = xMdi.GetChildForm(i)
        If pw Is Nothing Then Exit Sub
        Dim rad As Double, j As Integer, k As Integer
        Dim m As Integer = 0, n As Integer = 0, lx As Double, ly As Double, lz As Double, lx1 As Double, ly1 As Double, lz1 As Double
        Select Case LineObjects(r).DesignOrientation
            Case 1, 2, 3
                For j = 1 To 6
                    If IsLineElement Then
                    Else
                        Select Case LineObjects(r).IR(j)
                            Case 0 'continuous
                            Case 1
                                'simple moment release
                                If m = 2 Then
                                    m = 3
                                ElseIf m = 0 Then
                                    m = 1
                                End If
                            Case 2
                                'simple moment release
                                If m = 1 Then
                                    m = 3
                                ElseIf m = 0 Then
                                    m = 2
                                End If
                            Case 3 'moment released at both ends
                                m = 3
                        End Select
                    End If
                Next j
        End Select
        If m = 0 Then Exit Sub
        k = 0 : n = 0
        If m = 1 Or m = 3 Then k = 1
        If m = 2 Or m = 3 Then n = 1

        ' End coordinates are the joints' gx, gy and gz values, taken from PointElement for
        ' elements and from PointObjects for objects. Both ends then pass through ShrinkObject
        ' with ShrinkFact before the circles are placed.
        If IsLineElement Then
            lx = PointElement(LineElement(r).Point(1)).gx
            ly = PointElement(LineElement(r).Point(1)).gy
            lz = PointElement(LineElement(r).Point(1)).gz
            lx1 = PointElement(LineElement(r).Point(2)).gx
            ly1 = PointElement(LineElement(r).Point(2)).gy
            lz1 = PointElement(LineElement(r).Point(2)).gz
        Else
            lx = PointObjects(LineObjects(r).Point(1)).gx
            ly = PointObjects(LineObjects(r).Point(1)).gy
            lz = PointObjects(LineObjects(r).Point(1)).gz
            lx1 = PointObjects(LineObjects(r).Point(2)).gx
            ly1 = PointObjects(LineObjects(r).Point(2)).gy
            lz1 = PointObjects(LineObjects(r).Point(2)).gz
        End If
        ShrinkObject(i, ShrinkFact, 2, lx, ly, lx1, ly1, lx, ly, lx1, ly1, lz, lz1, lz, lz1)
        ' The circle radius is 0.3 times PerFontDim. Each circle is a full sweep from 0 to 360,
        ' drawn by DrawCircleX3D at its own end's z.
        rad = 0.3 * pw.PerFontDim
        If k = 1 Then pw.DrawObjectModel.DrawCircleX3D(i, lx, ly, rad, 0, 360, Color, 255, 0, 0, 0, False, lz)
        If n = 1 Then pw.DrawObjectModel.DrawCircleX3D(i, lx1, ly1, rad, 0, 360, Color, 255, 0, 0, 0, False, lz1)

    End Sub


    Public Shared Sub DrawRigidEnds(ByRef i As Integer, ByRef r As Integer, ByRef color As Integer, ByRef IsLineElement As Boolean, ByVal ws As SAP2000Form.WINDOWSTATEARRAY)
        Dim pw As ChildForm = xMdi.GetChildForm(i)
        If pw Is Nothing Then Exit Sub
        Dim x As Double, y As Double, z As Double, x1 As Double, y1 As Double, z1 As Double, x2 As Double, y2 As Double, z2 As Double
        Dim L As Double, DX(3) As Double
        If IsLineElement Then
            ' DX is column 1 of T, the same column DrawLocalAxes uses for axis 1, so the offsets
            ' follow the member even when it is inclined.
            Dim temp As Object = LineElement(r).T, v(,) As Double = temp
            DX(1) = v(1, 1)
            DX(2) = v(2, 1)
            DX(3) = v(3, 1)

            L = LineElement(r).AI * LineElement(r).XL
            x = PointElement(LineElement(r).Point(1)).X
            y = PointElement(LineElement(r).Point(1)).Y
            z = PointElement(LineElement(r).Point(1)).Z
            x1 = x + L * DX(1)
            y1 = y + L * DX(2)
            z1 = z + L * DX(3)
            ' At end I, x1, y1, z1 and x, y, z are passed to c2D.SetProjectedCoor, after which x,
            ' y, z serve as the far end of the line drawn from joint I.
            c2D.SetProjectedCoor(i, x1, y1, z1, x, y, z, 0.0#, ws)
            pw.DrawObjectModel.DrawLine(i, PointElement(LineElement(r).Point(1)).X, PointElement(LineElement(r).Point(1)).Y, PointElement(LineElement(r).Point(1)).Z, _
                                        x, y, z, color, 2, 1, 0)
            L = LineElement(r).AJ * LineElement(r).XL
            x1 = PointElement(LineElement(r).Point(2)).X
            y1 = PointElement(LineElement(r).Point(2)).Y
            z1 = PointElement(LineElement(r).Point(2)).Z
            x = x1 - L * DX(1)
            y = y1 - L * DX(2)
            z = z1 - L * DX(3)
            ' At end J the roles swap: the joint sits in x1, y1, z1, while the offset point x, y,
            ' z is passed to c2D.SetProjectedCoor along with x2, y2, z2, which then become the far
            ' end of the line.
            c2D.SetProjectedCoor(i, x, y, z, x2, y2, z2, 0.0#, ws)
            pw.DrawObjectModel.DrawLine(i, x1, y1, z1, x2, y2, z2, color, 2, 1, 0)
        Else
            ' Line objects use the same construction, with LineObjects and PointObjects data.
            Dim temp As Object = LineObjects(r).T, v(,) As Double = temp
            DX(1) = v(1, 1)
            DX(2) = v(2, 1)
            DX(3) = v(3, 1)

            L = LineObjects(r).AI * LineObjects(r).XL
            x = PointObjects(LineObjects(r).Point(1)).X
            y = PointObjects(LineObjects(r).Point(1)).Y
            z = PointObjects(LineObjects(r).Point(1)).Z
            x1 = x + L * DX(1)
            y1 = y + L * DX(2)
            z1 = z + L * DX(3)
            c2D.SetProjectedCoor(i, x1, y1, z1, x, y, z, 0.0#, ws)
            pw.DrawObjectModel.DrawLine(i, PointObjects(LineObjects(r).Point(1)).X, PointObjects(LineObjects(r).Point(1)).Y, PointObjects(LineObjects(r).Point(1)).Z, _
                                        x, y, z, color, 2, 1, 0)
            L = LineObjects(r).AJ * LineObjects(r).XL
            x1 = PointObjects(LineObjects(r).Point(2)).X
            y1 = PointObjects(LineObjects(r).Point(2)).Y
            z1 = PointObjects(LineObjects(r).Point(2)).Z
            x = x1 - L * DX(1)
            y = y1 - L * DX(2)
            z = z1 - L * DX(3)
            c2D.SetProjectedCoor(i, x, y, z, x2, y2, z2, 0.0#, ws)
            pw.DrawObjectModel.DrawLine(i, x1, y1, z1, x2, y2, z2, color, 2, 1, 0)
        End If
    End Sub


    Public Shared Sub DrawFMatTemps(ByRef i As Integer, ByRef m As Integer, ByRef r As Integer, ByRef color As Integer)
    End Sub

    Public Shared Sub DrawShMatTempE(ByRef i As Integer, ByRef r As Integer, ByRef color As Integer, ByRef Display As String)
    End Sub

    Public Shared Sub DrawAreaObjectThicknessOverwrites(ByRef i As Integer, ByRef r As Integer, ByRef color As Integer)
    End Sub

    Public Shared Sub DrawAreaObjectJointOffsetOverwrites(ByRef i As Integer, ByRef r As Integer, ByRef color As Integer)
    End Sub

    Public Shared Sub DrawShMatTemp(ByRef i As Integer, ByRef m As Integer, ByRef r As Integer, ByRef color As Integer, ByRef Display As String)
    End Sub

    Public Shared Sub DrawSoMatTemp(ByRef i As Integer, ByRef m As Integer, ByRef r As Integer, ByRef color As Integer, ByRef Display As String)
    End Sub


    Public Shared Sub DrawJointLoads(ByRef i As Integer, ByRef JLoad() As Double, ByRef r As Integer, ByRef color As Integer, ByRef ITYPE As Short, ByRef csys As Integer)
    End Sub

#End Region

    ''' <summary>
    ''' Dispatches one display mode for object obj in window i. It either assembles a label and
    ''' draws it with DrawString, or calls one of the symbol routines above. Jumping to L1 is the
    ''' common early exit. Any runtime error also lands there, so a failing lookup leaves that one
    ''' object unannotated without raising.
    ''' </summary>
    Public Shared Sub DisplayStuff(ByVal DisplayMode As Integer, ByVal i As Integer, ByVal obj As Integer, Optional ByVal seg As Integer = 0)
        Dim idx As Integer, S As String
        Dim r As Boolean, Orientation As Integer, jj As Integer, j As Integer
        ' DT, di and DI2 read DisplayType, DisplayIndex and DisplayInteger once, so every case
        ' below works from the same values.
        Dim DT As Integer = DisplayType, di As Integer = DisplayIndex, DI2() As Integer
        ReDim DI2(2)
        DI2(1) = DisplayInteger(1) : DI2(2) = DisplayInteger(2)
        On Error GoTo L1

        Select Case DI2(2)
            Case 0
                Orientation = -1
            Case 1
                Orientation = 2
            Case 2
                Orientation = 1
            Case 3
                Orientation = 3
            Case Else
                Orientation = 1
        End Select

        Dim ws As WINDOWSTATEARRAY
        ' OneWs(i) supplies the ws passed to each drawing routine, while the deformed checks below
        ' read cSapDataStructures.ws(i) directly.
        ws = OneWs(i)

        Select Case DisplayMode
            Case DisplayModeEnum.jn 'PointObjectNumber
                ' Label modes leave through L1 while the deformed shape is showing, because
                ' DrawString takes undeformed coordinates. Restraints and springs draw in that
                ' state and shift by the displacement themselves.
                If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                DrawString(i, PointObjects(obj).Name, cSapDataStructures.ac.Texts, "PointObject", obj, ws)
            Case DisplayModeEnum.jr 'PointObjectRestraintUp&Down
                DrawRestraints(i, obj, cSapDataStructures.ac.Restraints, ws)
            Case DisplayModeEnum.ck 'PointObjectConstraints
                If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                DrawConstraints(i, obj, di, cSapDataStructures.ac.Restraints)
            Case DisplayModeEnum.jspr 'PointObjectSprings
                DrawSprings(i, obj, cSapDataStructures.ac.Springs, ws)
            Case DisplayModeEnum.jm 'PointObjectMasses
                If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                DrawMasses(i, obj, cSapDataStructures.ac.Springs, ws)
            Case DisplayModeEnum.pz 'PanelZone
                ' A joint gets one PZ label when any alive panel zone names it as jn. Exit For
                ' stops at the first match, so duplicate entries do not stack text.
                For jj = 1 To NumberPanelZones
                    If PanelZone(jj).Alive Then
                        If PanelZone(jj).jn = obj Then
                            DrawString(i, "PZ", cSapDataStructures.ac.Texts, "PointObject", obj, ws)
                            Exit For
                        End If
                    End If
                Next jj
                Exit Sub
            Case DisplayModeEnum.lc1 'PointObjectLocalCSdegreesOfFreedom
                If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                DrawLocalAxes(i, "PointObject", obj, ws)
            Case DisplayModeEnum.vr 'VehicleCompPoint
                ' For a vehicle response point, the first alive entry for this joint builds a
                ' combined tag. Each group is added once when any of its items has Status set, and
                ' groups are separated by commas. For example, types 1 and 3 active give HL(S),
                ' H&HS(S). When none is active, an empty string is still drawn.
                For jj = 1 To NumberVehRespCompPoints
                    With VehRespCompPoint(jj)
                        If .alive Then
                            If .n = obj Then
                                S = ""
                                For j = 1 To VehRespCompPoint(jj).NumberItemType1s
                                    If VehRespCompPoint(jj).ItemType1(j).Status Then
                                        S = S & "HL(S)"
                                        Exit For
                                    End If
                                Next j
                                For j = 1 To VehRespCompPoint(jj).NumberItemType2s
                                    If VehRespCompPoint(jj).ItemType2(j).Status Then
                                        If S <> "" Then S = S & ", "
                                        S = S & "HL(R)"
                                        Exit For
                                    End If
                                Next j
                                For j = 1 To VehRespCompPoint(jj).NumberItemType3s
                                    If VehRespCompPoint(jj).ItemType3(j).Status Then
                                        If S <> "" Then S = S & ", "
                                        S = S & "H&HS(S)"
                                        Exit For
                                    End If
                                Next j
                                DrawString(i, S, cSapDataStructures.ac.Texts, "PointObject", obj, ws)
                                Exit For
                            End If
                        End If
                    End With
                Next jj
            Case DisplayModeEnum.mergenum
                If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                DrawString(i, Microsoft.VisualBasic.Compatibility.VB6.Format(PointObjects(obj).mergenumber, ""), _
                            cSapDataStructures.ac.Texts, "PointObject", obj, ws)
            Case DisplayModeEnum.ln 'LineObjectNumber
                If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                DrawString(i, LineObjects(obj).name, cSapDataStructures.ac.Texts, "LineObject", obj, ws)
            Case DisplayModeEnum.ld 'LineObjectSectionDimensions
                If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                ' Only line types 0 and 1 show a frame section here. An sanalysis of 0 reads None;
                ' otherwise the label is the section name, followed by the auto-select section's
                ' trimmed name in parentheses when SAuto is nonzero.
                If LineObjects(obj).LineType = 0 Or LineObjects(obj).LineType = 1 Then
                    If LineObjects(obj).sanalysis = 0 Then
                        S = "None"
                    Else
                        S = Section(LineObjects(obj).sanalysis).sname
                        If LineObjects(obj).SAuto Then
                            S = S & " (" & Trim$(Section(LineObjects(obj).SAuto).sname) & ")"
                        End If
                    End If
                    DrawString(i, S, cSapDataStructures.ac.Texts, "LineObject", obj, ws)
                End If
            Case DisplayModeEnum.lt 'LINETENDON's TYPE NAME
                If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                ' Type 2 lines show the trimmed CableProp name. Type 3 lines show the TendonProp
                ' name, or None when sanalysis is 0.
                If LineObjects(obj).LineType = 2 Then
                    S = Trim(CableProp(LineObjects(obj).sanalysis).name)
                    DrawString(i, S, cSapDataStructures.ac.Texts, "LineObject", obj, ws)
                End If
            Case DisplayModeEnum.lj 'SSTENDON's TYPE NAME
                If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                If LineObjects(obj).LineType = 3 Then
                    If LineObjects(obj).sanalysis = 0 Then
                        S = "None"
                    Else
                        S = TendonProp(LineObjects(obj).sanalysis).name
                    End If
                    DrawString(i, S, cSapDataStructures.ac.Texts, "LineObject", obj, ws)
                End If
            Case DisplayModeEnum.fm 'LineObjectFrameModifiers
                ' Any line other than type 3 gets a PM tag when an alive frame-modifier entry
                ' points at it; only the first match is drawn.
                If LineObjects(obj).LineType <> 3 Then
                    For jj = 1 To cSapDataStructures.NumberFModifiers
                        If cSapDataStructures.FModifier(jj).alive Then
                            If cSapDataStructures.FModifier(jj).n = obj Then
                                DrawString(i, "PM", cSapDataStructures.ac.Texts, "LineObject", obj, ws)
                                Exit For
                            End If
                        End If
                    Next jj
                End If
            Case DisplayModeEnum.lrel 'LineObjectReleases
                ' Release circles are drawn first, followed by a PFIXITY tag if an alive fixity
                ' entry names the line. The deformed check sits inside the type test, so lines of
                ' other types end without reaching L1.
                If LineObjects(obj).LineType = 0 Or LineObjects(obj).LineType = 1 Then
                    If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                    DrawElementPins(i, obj, cSapDataStructures.ac.releases, False)
                    For jj = 1 To NumberFFixitys
                        If FFixity(jj).alive Then
                            If FFixity(jj).n = obj Then
                                DrawString(i, "PFIXITY", cSapDataStructures.ac.Texts, "LineObject", obj, ws)
                                Exit For
                            End If
                        End If
                    Next jj
                End If
            ' The lo and la modes both draw the line's local axes.
            Case DisplayModeEnum.lo 'LineObjectLocalAxes
                If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                DrawLocalAxes(i, "LineObject", obj, ws)
            Case DisplayModeEnum.la
                If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                DrawLocalAxes(i, "LineObject", obj, ws)
            Case DisplayModeEnum.rz 'RigidEnds
                If LineObjects(obj).LineType = 0 Or LineObjects(obj).LineType = 1 Then
                    If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                    DrawRigidEnds(i, obj, cSapDataStructures.ac.Texts, False, ws)
                End If
            Case DisplayModeEnum.ic 'SegmentationCriteria
                If Not LineObjects(obj).LineType = 3 Then
                    ' With MaxSegment set, the segmentation label is the absolute MaxSegSize times
                    ' ULength with trailing zeros removed; otherwise it is the absolute
                    ' MinSections in parentheses. E is appended unless element ends are excluded
                    ' from output and design, and C unless point loads are. So MinSections of 4
                    ' with both allowed reads (4)EC.
                    If LineObjects(obj).MaxSegment Then
                        S = FloatNum(0.000001, Math.Abs(LineObjects(obj).MaxSegSize) * ULength, 10, 2, 1)
                        S = NoTrailZero(S)
                    Else
                        S = "(" & Microsoft.VisualBasic.Compatibility.VB6.Format(Math.Abs(LineObjects(obj).MinSections), "") & ")"
                    End If
                    If Not LineObjects(obj).NoOutPutAndDesignAtElementEnds Then
                        S = S & "E"
                    End If
                    If Not LineObjects(obj).NoOutPutAndDesignAtPointLoads Then
                        S = S & "C"
                    End If
                    DrawString(i, S, cSapDataStructures.ac.Texts, "LineObject", obj, ws)
                End If
            Case DisplayModeEnum.cpd
                If Not LineObjects(obj).LineType = 2 Then
                    If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                    ' Limits appear as tension then compression, each scaled by Force, with N/A
                    ' for a side that has no limit. A line with neither limit gets no label, and a
                    ' tension-only limit of 50 reads 50, N/A.
                    If LineObjects(obj).limittensionexists Or LineObjects(obj).limitcompressionexists Then
                        If LineObjects(obj).limittensionexists Then
                            S = Trim(FloatNum(0.000001, LineObjects(obj).limittension * Force, 10, 2, 1)) & ", "
                        Else
                            S = "N/A, "
                        End If
                        If LineObjects(obj).limitcompressionexists Then
                            S = S & Trim(FloatNum(0.000001, LineObjects(obj).limitcompression * Force, 10, 2, 1))
                        Else
                            S = S & "N/A"
                        End If
                        DrawString(i, S, cSapDataStructures.ac.Texts, "LineObject", obj, ws)
                    End If
                End If
            Case DisplayModeEnum.lrd 'RigidZone
                If Not LineObjects(obj).LineType = 3 Then
                    If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                    ' Line types 0 and 1 start from their cardinal point number, add W\ OFFSETS
                    ' when an alive offset entry matches, then add (M2) if Mirror2 is set, for
                    ' example 10 W\ OFFSETS (M2). Other line types show just OFFSETS, or an empty
                    ' label when no entry matches.
                    If LineObjects(obj).LineType = 0 Or LineObjects(obj).LineType = 1 Then
                        S = CStr(LineObjects(obj).CardinalPoint)
                    End If
                    ' end offsets
                    For jj = 1 To NumberFOffsets
                        If FOffset(jj).alive Then
                            If FOffset(jj).n = obj Then
                                If LineObjects(obj).LineType = 0 Or LineObjects(obj).LineType = 1 Then
                                    S = S & " W\ OFFSETS"
                                Else
                                    S = "OFFSETS"
                                End If
                                Exit For
                            End If
                        End If
                    Next jj

                    If LineObjects(obj).LineType = 0 Or LineObjects(obj).LineType = 1 Then
                        If LineObjects(obj).Mirror2 Then
                            S = S & " (M2)"
                        End If
                    End If

                    DrawString(i, S, cSapDataStructures.ac.Texts, "LineObject", obj, ws)
                End If
            Case DisplayModeEnum.ei
                If LineObjects(obj).LineType = 0 Then
                    If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                    ' Only type 0 lines whose PDForceAsmbld record has ForceExists show a label,
                    ' namely P scaled by Force.
                    If PDForceAsmbld(obj).ForceExists Then
                        S = FloatNum(0.000001, PDForceAsmbld(obj).P * Force, 10, 2, 1)
                        DrawString(i, S, cSapDataStructures.ac.Texts, "LineObject", obj, ws)
                    End If
                End If
            Case DisplayModeEnum.cll
                If LineObjects(obj).LineType = 0 Or LineObjects(obj).LineType = 1 Then
                    S = ""
                    ' A line shows Yes when any alive FSpring entry names it; with no match
                    ' nothing is drawn.
                    For jj = 1 To NumberFSprings
                        If cSapDataStructures.FSpring(jj).alive And cSapDataStructures.FSpring(jj).n = obj Then
                            S = "Yes"
                            Exit For
                        End If
                    Next jj
                    If S <> "" Then
                        DrawString(i, S, cSapDataStructures.ac.Texts, "LineObject", obj, ws)
                    End If
                End If
            Case DisplayModeEnum.ms
                If Not LineObjects(obj).LineType = 3 Then
                    ' An FMassIndex result of 0 means there is no mass record, and the method
                    ' exits through L1. Otherwise mpl scaled by FOverL2 is formatted to three
                    ' places and its trailing zeros are trimmed.
                    idx = FMassIndex(obj, True)
                    If idx = 0 Then GoTo L1
                    S = Trim(FloatNum(0.000001, cSapDataStructures.FMass(idx).mpl * FOverL2, 10, 3, 1))
                    S = NoTrailZero(S)
                    DrawString(i, S, cSapDataStructures.ac.Texts, "LineObject", obj, ws)
                End If
            Case DisplayModeEnum.vrc
                If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                ' With line contours on, DrawFMatTemps is called for every line. Otherwise it is
                ' called only for lines with an alive MatTemp entry of eltype 2, once at most.
                If cSapDataStructures.ws(i).DisplayLineContours Then
                    DrawFMatTemps(i, idx, obj, cSapDataStructures.ac.Texts)
                Else
                    For jj = 1 To NumberMatTemps
                        If cSapDataStructures.MatTemp(jj).alive Then
                            If cSapDataStructures.MatTemp(jj).eltype = 2 Then
                                If cSapDataStructures.MatTemp(jj).n = obj Then
                                    DrawFMatTemps(i, idx, obj, cSapDataStructures.ac.Texts)
                                    Exit For
                                End If
                            End If
                        End If
                    Next jj
                End If
            Case DisplayModeEnum.alm
                If LineObjects(obj).LineType = 0 Or LineObjects(obj).LineType = 1 Then
                    S = "NO"
                    ' Only line types 0 and 1 show the automesh flag, as YES or NO.
                    If LineObjects(obj).automesh Then S = "YES"
                    DrawString(i, S, cSapDataStructures.ac.Texts, "LineObject", obj, ws)
                End If
            Case DisplayModeEnum.sk
                If LineObjects(obj).LineType = 0 Then
                    ' The skew angles at both ends are joined as I, J. A FloatTxt result ending in
                    ' a period loses it, so 30. and 0. become 30, 0.
                    S = FloatTxt(LineObjects(obj).SkewI)
                    If Right(S, 1) = "." Then S = Left(S, Len(S) - 1)
                    S = S & ", "
                    S = S & FloatTxt(LineObjects(obj).SkewJ)
                    If Right(S, 1) = "." Then S = Left(S, Len(S) - 1)
                    DrawString(i, S, cSapDataStructures.ac.Texts, "LineObject", obj, ws)
                End If
            Case DisplayModeEnum.fpf
                If LineObjects(obj).LineType = 0 Or LineObjects(obj).LineType = 1 Then
                    S = ""
                    ' An FP tag appears when an alive fire-proofing entry names the line;
                    ' otherwise nothing is drawn.
                    For jj = 1 To NumberFFireProofings
                        If cSapDataStructures.FFireProofing(jj).alive Then
                            If cSapDataStructures.FFireProofing(jj).n = obj Then
                                S = S & "FP"
                                Exit For
                            End If
                        End If
                    Next jj
                    If S <> "" Then
                        DrawString(i, S, cSapDataStructures.ac.Texts, "LineObject", obj, ws)
                    End If
                End If
            Case DisplayModeEnum.vrcl
                ' Vehicle response lines build the same combined tag as points, from the first
                ' alive VehRespCompLine entry for this line.
                For jj = 1 To NumberVehRespCompLines
                    If VehRespCompLine(jj).alive Then
                        If VehRespCompLine(jj).n = obj Then
                            S = ""
                            For j = 1 To VehRespCompLine(jj).NumberItemType1s
                                If VehRespCompLine(jj).ItemType1(j).Status Then
                                    S = S & "HL(S)"
                                    Exit For
                                End If
                            Next j
                            For j = 1 To VehRespCompLine(jj).NumberItemType2s
                                If VehRespCompLine(jj).ItemType2(j).Status Then
                                    If S <> "" Then S = S & ", "
                                    S = S & "HL(R)"
                                    Exit For
                                End If
                            Next j
                            For j = 1 To VehRespCompLine(jj).NumberItemType3s
                                If VehRespCompLine(jj).ItemType3(j).Status Then
                                    If S <> "" Then S = S & ", "
                                    S = S & "H&HS(S)"
                                    Exit For
                                End If
                            Next j
                            DrawString(i, S, cSapDataStructures.ac.Texts, "LineObject", obj, ws)
                            Exit For
                        End If
                    End If
                Next jj
                Exit Sub
            Case DisplayModeEnum.lsg
            Case DisplayModeEnum.an 'AreaObjectNumber
                If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                DrawString(i, AreaObjects(obj).name, cSapDataStructures.ac.Texts, "AreaObject", obj, ws)
            Case DisplayModeEnum.as1 'AreaObjectShellType
                If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                ' An area's shell section name is shown, or None when prop is 0.
                If AreaObjects(obj).prop = 0 Then
                    S = "None"
                Else
                    S = ShellSection(AreaObjects(obj).prop).Name
                End If
                DrawString(i, S, cSapDataStructures.ac.Texts, "AreaObject", obj, ws)
            Case DisplayModeEnum.fms
                'area object frame modifiers
                For jj = 1 To NumberShModifiers
                    If ShModifier(jj).alive AndAlso ShModifier(jj).n = obj Then
                        DrawString(i, "SM", cSapDataStructures.ac.Texts, "AreaObject", obj, ws)
                        Exit For
                    End If
                Next jj
            Case DisplayModeEnum.alo 'AreaObjectLocalAxes
                If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                DrawLocalAxes(i, "AreaObject", obj, ws)
            Case DisplayModeEnum.ab 'AreaObjectSidewaysBraceingNumber
                If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                DrawLocalAxes(i, "AreaObject", obj, ws)
            Case DisplayModeEnum.ass 'AreaSpringsUp&Down
                ' Area springs show Yes on the first alive ShSpring match and nothing otherwise.
                S = ""
                For jj = 1 To NumberShSprings
                    If ShSpring(jj).alive And ShSpring(jj).n = obj Then
                        S = "Yes"
                        Exit For
                    End If
                Next jj
                If S <> "" Then
                    DrawString(i, S, cSapDataStructures.ac.Texts, "AreaObject", obj, ws)
                End If
            Case DisplayModeEnum.asm
                ' An ShMassIndex result of 0 exits through L1. Otherwise mpa scaled by FOverL3 is
                ' formatted to three places and trimmed.
                idx = ShMassIndex(obj, True)
                If idx = 0 Then GoTo L1
                S = FloatNum(0.000001, ShMass(idx).mpa * FOverL3, 10, 3, 1)
                S = NoTrailZero(S)
                DrawString(i, S, cSapDataStructures.ac.Texts, "AreaObject", obj, ws)
            Case DisplayModeEnum.acs
                If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                ' With area contours on, every area goes to DrawShMatTemp with Diagram. Otherwise
                ' only areas with an alive MatTemp entry of eltype 3 are passed, with Values.
                If cSapDataStructures.ws(i).DisplayAreaContours Then
                    DrawShMatTemp(i, idx, obj, cSapDataStructures.ac.Texts, "Diagram")
                Else
                    For jj = 1 To NumberMatTemps
                        If cSapDataStructures.MatTemp(jj).alive Then
                            If cSapDataStructures.MatTemp(jj).eltype = 3 Then
                                If cSapDataStructures.MatTemp(jj).n = obj Then
                                    DrawShMatTemp(i, idx, obj, cSapDataStructures.ac.Texts, "Values")
                                    Exit For
                                End If
                            End If
                        End If
                    Next jj
                End If
            Case DisplayModeEnum.aam
                ' The mesh label starts as NO. For the first alive ShMesh entry of this area it
                ' becomes the mesh kind: kind 1 gives N1 X N2, and kinds 2 to 6 give fixed words.
                ' The option letters L, R and S follow inside one parenthesis, with r reused to
                ' track whether it has been opened. For example, kind 1 at 4 by 3 with local axes
                ' and a sub-mesh gives 4X3 (LS).
                S = "NO"
                For jj = 1 To NumberShMeshes
                    If ShMesh(jj).alive And ShMesh(jj).n = obj Then
                        Select Case ShMesh(jj).meshtype
                            Case 1
                                S = Microsoft.VisualBasic.Compatibility.VB6.Format(ShMesh(jj).N1) & "X" & Microsoft.VisualBasic.Compatibility.VB6.Format(ShMesh(jj).N2)
                            Case 2
                                S = "MaxSize"
                            Case 3
                                S = "EdgePt"
                            Case 4
                                S = "CkLine"
                            Case 5
                                S = "CkPt"
                            Case 6
                                S = "General"
                        End Select
                        r = False
                        If ShMesh(jj).LocalAxesOnEdge = True Or ShMesh(jj).LocalAxesOnFace = True Then
                            If r = False Then S = S & Space(1) & "("
                            S = S & "L"
                            r = True
                        End If
                        If ShMesh(jj).RestraintsOnEdge = True Or ShMesh(jj).RestraintsOnFace = True Then
                            If r = False Then S = S & Space(1) & "("
                            S = S & "R"
                            r = True
                        End If
                        If ShMesh(jj).SubMesh = True Then
                            If r = False Then S = S & Space(1) & "("
                            S = S & "S"
                            r = True
                        End If
                        If r = True Then S = S & ")"
                        Exit For
                    End If
                Next jj
                DrawString(i, S, cSapDataStructures.ac.Texts, "AreaObject", obj, ws)
            Case DisplayModeEnum.aec 'AutoEdgeConstraints
                ' EC is drawn only when autoEdgeConstraint is set; the NO text is never drawn in
                ' this mode.
                S = "NO"
                If AreaObjects(obj).autoEdgeConstraint Then
                    S = "EC"
                    DrawString(i, S, cSapDataStructures.ac.Texts, "AreaObject", obj, ws)
                End If
            Case DisplayModeEnum.adots
                DrawAreaObjectThicknessOverwrites(i, obj, cSapDataStructures.ac.Texts)
            Case DisplayModeEnum.aojott
                DrawAreaObjectJointOffsetOverwrites(i, obj, cSapDataStructures.ac.Texts)
            Case DisplayModeEnum.vrca
                For jj = 1 To NumberVehRespCompAreas
                    ' Vehicle response areas use the same tag building as points, from the first
                    ' alive matching VehRespCompArea entry.
                    If VehRespCompArea(jj).alive AndAlso VehRespCompArea(jj).n = obj Then
                        S = ""
                        For j = 1 To VehRespCompArea(jj).NumberItemType1s
                            If VehRespCompArea(jj).ItemType1(j).Status Then
                                S = S & "HL(S)"
                                Exit For
                            End If
                        Next j
                        For j = 1 To VehRespCompArea(jj).NumberItemType2s
                            If VehRespCompArea(jj).ItemType2(j).Status Then
                                If S <> "" Then S = S & ", "
                                S = S & "HL(R)"
                                Exit For
                            End If
                        Next j
                        For j = 1 To VehRespCompArea(jj).NumberItemType3s
                            If VehRespCompArea(jj).ItemType3(j).Status Then
                                If S <> "" Then S = S & ", "
                                S = S & "H&HS(S)"
                                Exit For
                            End If
                        Next j
                        DrawString(i, S, cSapDataStructures.ac.Texts, "AreaObject", obj, ws)
                        Exit For
                    End If
                Next jj
            Case DisplayModeEnum.sn 'SolidObjectNumber
                If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                DrawString(i, SolidObjects(obj).name, cSapDataStructures.ac.Texts, "SolidObject", obj, ws)
            Case DisplayModeEnum.sp 'SolidObjectSolidProperty
                If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                ' A solid's property name is shown, or None when prop is 0.
                If SolidObjects(obj).prop = 0 Then
                    S = "None"
                Else
                    S = SolidProp(SolidObjects(obj).prop).name
                End If
                DrawString(i, S, cSapDataStructures.ac.Texts, "SolidObject", obj, ws)
            Case DisplayModeEnum.slo 'SolidObjectLocalAxes
                If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                DrawLocalAxes(i, "SolidObject", obj, ws)
            Case DisplayModeEnum.spr 'SolidSpringsUp&Down
                S = ""
                ' Solid springs show Yes on the first alive SSpring match and nothing otherwise.
                For jj = 1 To NumberSSprings
                    If cSapDataStructures.SSpring(jj).alive And cSapDataStructures.SSpring(jj).n = obj Then
                        S = "Yes"
                        Exit For
                    End If
                Next jj
                If S <> "" Then
                    DrawString(i, S, cSapDataStructures.ac.Texts, "SolidObject", obj, ws)
                End If
            Case DisplayModeEnum.som
                If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                ' Solid temperatures follow the area rule, with the DisplaySolidContours setting
                ' and MatTemp eltype 6.
                If cSapDataStructures.ws(i).DisplaySolidContours Then
                    DrawSoMatTemp(i, idx, obj, cSapDataStructures.ac.Texts, "Diagram")
                Else
                    For jj = 1 To NumberMatTemps
                        If cSapDataStructures.MatTemp(jj).alive Then
                            If cSapDataStructures.MatTemp(jj).eltype = 6 Then
                                If cSapDataStructures.MatTemp(jj).n = obj Then
                                    DrawSoMatTemp(i, idx, obj, cSapDataStructures.ac.Texts, "Values")
                                    Exit For
                                End If
                            End If
                        End If
                    Next jj
                End If
            Case DisplayModeEnum.solm
                S = "NO"
                ' automesh 1 shows the three divisions, for example 2X3X4, and automesh 2 shows
                ' MaxSize. Both then add (ES), (E) or (S) according to constraints on edges and on
                ' surfaces. Any other automesh value leaves NO.
                If SolidObjects(obj).automesh = 1 Then
                    S = Microsoft.VisualBasic.Compatibility.VB6.Format(SolidObjects(obj).automeshn1) & "X" & Microsoft.VisualBasic.Compatibility.VB6.Format(SolidObjects(obj).automeshn2) & "X" & Microsoft.VisualBasic.Compatibility.VB6.Format(SolidObjects(obj).automeshn3)
                    If SolidObjects(obj).AutoMeshConstraintsOnEdges Then
                        If SolidObjects(obj).AutoMeshConstraintsOnSurfaces Then
                            S = S & " (ES)"
                        Else
                            S = S & " (E)"
                        End If
                    Else
                        If SolidObjects(obj).AutoMeshConstraintsOnSurfaces Then
                            S = S & " (S)"
                        End If
                    End If
                ElseIf SolidObjects(obj).automesh = 2 Then
                    S = "MaxSize"
                    If SolidObjects(obj).AutoMeshConstraintsOnEdges Then
                        If SolidObjects(obj).AutoMeshConstraintsOnSurfaces Then
                            S = S & " (ES)"
                        Else
                            S = S & " (E)"
                        End If
                    Else
                        If SolidObjects(obj).AutoMeshConstraintsOnSurfaces Then
                            S = S & " (S)"
                        End If
                    End If
                End If
                DrawString(i, S, cSapDataStructures.ac.Texts, "SolidObject", obj, ws)
            Case DisplayModeEnum.seca
                S = "NO"
                ' As with areas, EC is drawn only when autoEdgeConstraint is set.
                If SolidObjects(obj).autoEdgeConstraint Then
                    S = "EC"
                    DrawString(i, S, cSapDataStructures.ac.Texts, "SolidObject", obj, ws)
                End If
            Case DisplayModeEnum.vrcs
                For jj = 1 To NumberVehRespCompSolids
                    If VehRespCompSolid(jj).alive AndAlso VehRespCompSolid(jj).n = obj Then
                        S = ""
                        For j = 1 To VehRespCompSolid(jj).NumberItemType1s
                            If VehRespCompSolid(jj).ItemType1(j).Status Then
                                S = S & "HL(S)"
                                Exit For
                            End If
                        Next j
                        For j = 1 To VehRespCompSolid(jj).NumberItemType2s
                            If VehRespCompSolid(jj).ItemType2(j).Status Then
                                If S <> "" Then S = S & ", "
                                S = S & "HL(R)"
                                Exit For
                            End If
                        Next j
                        For j = 1 To VehRespCompSolid(jj).NumberItemType3s
                            If VehRespCompSolid(jj).ItemType3(j).Status Then
                                If S <> "" Then S = S & ", "
                                S = S & "H&HS(S)"
                                Exit For
                            End If
                        Next j
                        DrawString(i, S, cSapDataStructures.ac.Texts, "SolidObject", obj, ws)
                        Exit For
                    End If
                Next jj
                Exit Sub
            Case DisplayModeEnum.nln 'NLLinkObjectNumber
                If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                DrawString(i, NLLinkObjects(obj).Name, cSapDataStructures.ac.Texts, "NLLinkObject", obj, ws)
            Case DisplayModeEnum.nld, DisplayModeEnum.nldse 'NLLinkObjectDEvice
                If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                ' r decides whether the link's property label shows. It shows always when
                ' CurrentNLPropType is 0 or ItemShow.NLLinkProps is on, and also when the filter
                ' equals the link property's type. A filter of -1 limits it to one-joint links and
                ' -2 to two-joint links. The label is the property name, or None when NPR is 0,
                ' plus the NLLinkFDProp name in parentheses when FDprop is positive.
                r = False
                If CurrentNLPropType = 0 Or cSapDataStructures.ws(i).ItemShow.NLLinkProps Then r = True
                If CurrentNLPropType = NLLinkProp(NLLinkObjects(obj).NPR).type Then r = True
                If CurrentNLPropType = -1 Then
                    If NLLinkObjects(obj).Point(1) = NLLinkObjects(obj).Point(2) Then r = True
                End If
                If CurrentNLPropType = -2 Then
                    If NLLinkObjects(obj).Point(1) <> NLLinkObjects(obj).Point(2) Then r = True
                End If
                If r Then
                    If NLLinkObjects(obj).NPR = 0 Then
                        S = "None"
                    Else
                        S = NLLinkProp(NLLinkObjects(obj).NPR).Name
                    End If
                    If NLLinkObjects(obj).FDprop > 0 Then
                        S = S & " (" & NLLinkFDProp(NLLinkObjects(obj).FDprop).Name & ")"
                    End If
                    DrawString(i, S, cSapDataStructures.ac.Texts, "NLLinkObject", obj, ws)
                End If
            ' The nllo and nljr modes both draw the link object's local axes.
            Case DisplayModeEnum.nllo
                If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                DrawLocalAxes(i, "NLLinkObject", obj, ws)
            Case DisplayModeEnum.nljr
                If cSapDataStructures.ws(i).DeformedShowing Then GoTo L1
                DrawLocalAxes(i, "NLLinkObject", obj, ws)
            Case DisplayModeEnum.nll
                ' Draws the link object's symbol, leaving IsNLLinkElement at its default so object
                ' data is used.
                Call DrawNLLinkSymbol(i, obj, cSapDataStructures.ac.NLLinks)
            Case DisplayModeEnum.vrcn
                ' Vehicle response links use the same tag building as points, from the first alive
                ' matching VehRespCompNLLink entry.
                For jj = 1 To NumberVehRespCompNLlinks
                    If VehRespCompNLLink(jj).alive AndAlso VehRespCompNLLink(jj).n = obj Then
                        S = ""
                        For j = 1 To VehRespCompNLLink(jj).NumberItemType1s
                            If VehRespCompNLLink(jj).ItemType1(j).Status Then
                                S = S & "HL(S)"
                                Exit For
                            End If
                        Next j
                        For j = 1 To VehRespCompNLLink(jj).NumberItemType2s
                            If VehRespCompNLLink(jj).ItemType2(j).Status Then
                                If S <> "" Then S = S & ", "
                                S = S & "HL(R)"
                                Exit For
                            End If
                        Next j
                        For j = 1 To VehRespCompNLLink(jj).NumberItemType3s
                            If VehRespCompNLLink(jj).ItemType3(j).Status Then
                                If S <> "" Then S = S & ", "
                                S = S & "H&HS(S)"
                                Exit For
                            End If
                        Next j
                        DrawString(i, S, cSapDataStructures.ac.Texts, "NLLinkObject", obj, ws)
                        Exit For
                    End If
                Next jj
                Exit Sub
            Case DisplayModeEnum.jl
                ' DT 1 shows force records and DT 2 shows displacement records. When window i's
                ' DisplayInteger(2) is 4, coordinate-system slots 1 to NumberCoordSystems + 1 are
                ' scanned, and the first slot holding a load is drawn with that slot number.
                ' Otherwise only slot 1 is considered, and for forces a missing load exits through
                ' L1.
                Select Case DT
                    Case 1
                        If cSapDataStructures.ws(i).DisplayInteger(2) <> 4 Then
                            If Not JFLoadAsmbld(obj, 1).LoadExists Then GoTo L1
                            DrawJointLoads(i, JFLoadAsmbld(obj, 1).F, obj, cSapDataStructures.ac.Texts, 1, 1)
                        Else
                            For jj = 1 To NumberCoordSystems + 1
                                If JFLoadAsmbld(obj, jj).LoadExists Then
                                    DrawJointLoads(i, JFLoadAsmbld(obj, jj).F, obj, cSapDataStructures.ac.Texts, 1, jj)
                                    Exit For
                                End If
                            Next jj
                        End If
                    Case 2 'display JOINT DISPLACEMENTS
                        If cSapDataStructures.ws(i).DisplayInteger(2) <> 4 Then
                            If JGDLoadAsmbld(obj, 1).LoadExists Then DrawJointLoads(i, JGDLoadAsmbld(obj, 1).d, obj, cSapDataStructures.ac.Texts, 2, 1)
                        Else
                            For jj = 1 To NumberCoordSystems + 1
                                If JGDLoadAsmbld(obj, jj).LoadExists Then
                                    DrawJointLoads(i, JGDLoadAsmbld(obj, jj).d, obj, cSapDataStructures.ac.Texts, 2, jj)
                                    Exit For
                                End If
                            Next jj
                        End If
                End Select
                Exit Sub
            Case DisplayModeEnum.lc2
                Select Case DT
                    Case 1
                        Exit Sub
                    Case 2
                    Case 3
                    Case 4
                    Case 5
                    Case 6
                    Case 8
                    Case 10
                    Case 11
                    Case 23
                    Case 33
                    Case 51
                    Case Else
                        Exit Sub
                End Select
            Case DisplayModeEnum.Alert
                Select Case DT
                    Case 1
                    Case 2
                    Case 3
                    Case 4
                    Case 5
                    Case 6
                    Case 10
                    Case 8
                    Case 7, 9
                    Case Else
                        Exit Sub
                End Select
                Exit Sub
            Case DisplayModeEnum.pm
                Select Case DT
                    Case 1
                    Case 2
                    Case 3
                    Case 4
                    Case 5, 6
                        Exit Sub
                    Case Else
                        Exit Sub
                End Select
            Case DisplayModeEnum.relr
                Select Case DT
                    Case 2
                    Case 3
                    Case Else
                        Exit Sub
                End Select
            Case DisplayModeEnum.Fp
                Exit Sub
            Case DisplayModeEnum.jngf
                Select Case DT
                    Case 10671, 10672
                    Case 10673
                    Case Else
                        Exit Sub
                End Select
                Exit Sub
            Case DisplayModeEnum.sgln
                Exit Sub
            Case DisplayModeEnum.sans
                Exit Sub
            Case DisplayModeEnum.stn
                Exit Sub
            Case DisplayModeEnum.lfx
        End Select
' This is the shared exit for early returns and for the On Error handler set near the top.
L1:
    End Sub

End Class
