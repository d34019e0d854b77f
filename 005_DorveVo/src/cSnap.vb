' Snaps a mouse position in a model window to nearby model geometry and reports the kind of snap
' found. The geometry covers point objects, end, mid and intermediate points, lines and their
' crossings, grids, guide and reference lines, general reference lines and a fine grid. DoSnap is
' the entry point: it turns the pixel click size into a tolerance in model units, calls the
' DoSnapTo helpers in a fixed priority order and stops at the first that succeeds. The helpers
' report back through the shared SnapFound flag; on a hit they move x, y onto the snapped position
' in the drawing plane and write the 3D model point into CX, CY, Cz. The FindLineSnap and
' FindPointSnap functions hold the geometry tests, projecting 3D end points with
' c2D.SetProjectedCoor and, for Orthoview 0, iterating to recover the 3D fraction along a segment
' from its screen position.
Option Strict Off

Imports System.Math

''' <summary>
''' Holds only Shared members, so all snap state lives in the class-level fields below and is shared
''' by every window that calls these routines.
''' </summary>
Public Class cSnap
    ''' <summary>
    ''' One snap candidate. RefreshCurrentShownSnap draws x, y, or xp, yp directly for the Column
    ''' Line Extension type; the remaining fields carry line end points, last-click values and curve
    ''' data.
    ''' </summary>
    Public Structure strSnap
        '**** start of snap to point ****
        Dim SnapType As String '1 of these:  Column Point, etc
        Dim x As Double 'snapped to point X, CoordSystem Coord
        Dim y As Double 'snapped to point Y
        Dim z As Double 'snapped to point Z
        Dim xp As Double 'x plan
        Dim yp As Double 'y plan
        Dim xx1 As Double 'for snap to line source = point 1
        Dim yy1 As Double
        Dim ri As Integer 'Line object line r1
        Dim xx2 As Double 'for snap to line  ;with other objects this point = (),r2 =-1
        Dim yy2 As Double
        Dim rj As Integer 'Line object line r2
        Dim useExtraPoint As Boolean
        Dim x1 As Double 'x last click
        Dim y1 As Double
        Dim z1 As Double
        Dim xp1 As Double
        Dim yp1 As Double
        Dim PreviousAngleIs90 As Boolean 'preview frame angle  not shown if angle=90
        Dim CurrentAngleIs90 As Boolean 'current frame angle  not shown if angle=90
        Dim NextAngleIs90 As Boolean 'next frame angle  not shown if angle=90
        'for show pairs of dots for show add to previous pt etc
        'this gives  pairs of points to be shown as line
        Dim ShowCurve As Boolean
        Dim cenX As Double
        Dim cenY As Double
        Dim Radius As Double
    End Structure
    ''' <summary>
    ''' A list of snap candidates plus which one is on screen. RefreshCurrentShownSnap reads
    ''' CurrentSnap(CurrentShownSnapIndex) and treats NumberCurrentSnaps as the upper bound for that
    ''' index.
    ''' </summary>
    Public Structure strCollectionSnap

        Dim mouseX As Double 'last mouse click for snap
        Dim mouseY As Double
        Dim CurrentSnap() As strSnap
        Dim CurrentShownSnapIndex As Integer
        Dim NumberCurrentSnaps As Integer
    End Structure


    ''' <summary>
    ''' Result flag shared by DoSnap and the DoSnapTo helpers. A helper typically sets it True
    ''' before searching, so an early Exit Sub on a hit leaves it True, and sets it False once its
    ''' loops finish empty. DoSnap reads it after each call to decide whether to stop.
    ''' </summary>
    Public Shared SnapFound As Boolean
    ''' <summary>
    ''' Only read in this class, by RefreshCurrentShownSnap.
    ''' </summary>
    Public Shared SnapCollection As strCollectionSnap


    Public Shared xvirgin As Double
    Public Shared yvirgin As Double


    Shared dPreviousSnapX(4) As Double
    Shared PreviousSnapY(4) As Double
    Shared PreviousSnapType(4) As String


    Public Shared DontHideGridLabel As Boolean


    ''' <summary>
    ''' Redraws the marker for SnapCollection's current candidate in window ipw. It turns the stored
    ''' point into screen coordinates, resets the 2D draw area when allowed, draws, and then renders
    ''' or refreshes the window. The screen conversion is direct, through the 3D view's transform,
    ''' or through c2D.SetProjectedCoor. KeepPreviousBuffer True skips both the reset and the
    ''' refresh, so the marker is laid over the current image.
    ''' </summary>
    Public Shared Sub RefreshCurrentShownSnap(ByRef ipw As Integer, ByVal KeepPreviousBuffer As Boolean, ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY)
        Dim previousX As Double
        Dim previousY As Double
        Dim xx As Double
        Dim yy As Double

        Dim chf As ChildForm
        Dim dummy As Double
        Dim dummyRes As Double
        Dim SnapType As String
        chf = xMdi.GetChildForm(ipw)

        If chf Is Nothing Then Exit Sub

        ' dx.TransformRealToScreen is called below for graphics mode 1, so that mode returns here
        ' while dx is still Nothing.
        If chf.CurrentGraphics = 1 AndAlso chf.dx Is Nothing Then
            'we are trying to refresh while a 3D view is still loading
            Exit Sub
        End If

        ' An empty collection draws nothing and leaves the window as it is.
        If SnapCollection.NumberCurrentSnaps = 0 Then Exit Sub
        With SnapCollection
            ' Only the upper bound of the shown index is checked: with 3 snaps an index of 4 skips
            ' all drawing.
            If .NumberCurrentSnaps >= .CurrentShownSnapIndex Then
                SnapType = .CurrentSnap(.CurrentShownSnapIndex).SnapType

                ' The comparison is case-insensitive through UCase. For this type only, xp, yp are
                ' used as screen coordinates without any projection.
                If UCase(SnapType) = "COLUMN LINE EXTENSION" Then

                    xx = .CurrentSnap(.CurrentShownSnapIndex).xp
                    yy = .CurrentSnap(.CurrentShownSnapIndex).yp
                    previousX = xx
                    previousY = yy
                Else

                    xx = .CurrentSnap(.CurrentShownSnapIndex).x
                    yy = .CurrentSnap(.CurrentShownSnapIndex).y
                    ' Other types keep model x, y. Graphics mode 1 maps them through the 3D view
                    ' with z taken as 0, and dummy receives the third screen coordinate.
                    If chf.CurrentGraphics = 1 Then
                        chf.dx.TransformRealToScreen(xx, yy, 0, previousX, previousY, dummy)

                    Else
                        ' In 2D mode, Orthoview 3 uses x, y as they are and any other view
                        ' projects them at z 0. The view value is read from
                        ' cSapDataStructures.ws(ipw), while the projection is given the ws
                        ' argument.
                        If cSapDataStructures.ws(ipw).Display.Orthoview <> 3 Then
                            c2D.SetProjectedCoor(ipw, xx, yy, 0, previousX, previousY, dummy, dummyRes, ws)
                        Else
                            previousX = xx
                            previousY = yy
                        End If

                    End If
                End If
                ' For 2D graphics the draw area is reset only when no tool is drawing and the
                ' caller did not ask to keep the buffer; otherwise the marker is drawn over the
                ' current image.
                If chf.CurrentGraphics <> 1 Then
                    If Not chf.ToolIsDrawing And Not KeepPreviousBuffer Then
                        cGdiPlus.SetCurrentDA(ipw, 0, False, False, False)
                    End If
                End If

                Call QuickShowSnapMore(ipw, previousX, previousY, SnapType, KeepPreviousBuffer)

                ' Mode 1 always renders one frame. In 2D the window is refreshed only under the
                ' same condition that allowed the reset above.
                If chf.CurrentGraphics = 1 Then
                    chf.dx.oneFrameRender()
                Else
                    If Not chf.ToolIsDrawing And Not KeepPreviousBuffer Then
                        cGdiPlus.RefreshModelWindowDrawArea(ipw)
                    End If


                End If
                ActivateChildModelForm()
            End If
        End With
    End Sub
    Public Shared Sub QuickShowSnapMore(ByRef pw As Integer, ByRef x As Double, ByRef y As Double, ByRef SnapType As String, ByVal KeepPreviousBuffer As Boolean)

    End Sub
    Public Shared Sub ActivateChildModelForm()

    End Sub
    ''' <summary>
    ''' Tests whether (xp, yp) lies within db of segment (XI, YI)-(xj, yj), giving the perpendicular
    ''' distance in Distance and the fraction along the segment in RD. With LimitForInSegment True
    ''' the point must also fall in the segment's bounding box grown by db, and RD is clamped to
    ''' 0..1. With False the whole infinite line counts and RD may fall outside 0..1, which places
    ''' snaps on the extension. Distance and RD start at 0, so an early miss leaves them 0.
    ''' </summary>
    Public Shared Function FindLineSnapClick(ByRef xp As Double, ByRef yp As Double, ByRef XI As Double, ByRef YI As Double, ByRef xj As Double, ByRef yj As Double, ByRef Distance As Double, ByRef RD As Double, ByRef db As Double, Optional ByVal LimitForInSegment As Boolean = True) As Boolean

        Dim iout As Boolean
        Dim a, b, c, d, e, g As Double
        Dim Ylmin, Ylmax, Xlmin, Xlmax As Double

        iout = False
        Distance = 0
        RD = 0


        ' The box test rejects far points before any square root. Example: segment (0,0)-(10,0)
        ' with db 0.5 gives an x range of -0.5 to 10.5, so a click at (11, 0.1) misses although
        ' its distance to the line is only 0.1.
        If (XI < xj) Then

            Xlmin = XI - db
            Xlmax = xj + db
        Else
            Xlmin = xj - db
            Xlmax = XI + db
        End If
        If LimitForInSegment Then
            If xp < Xlmin Or xp > Xlmax Then
                GoTo skip
            End If
        End If
        If (YI < yj) Then
            Ylmin = YI - db
            Ylmax = yj + db
        Else
            Ylmin = yj - db
            Ylmax = YI + db
        End If
        If LimitForInSegment Then
            If yp < Ylmin Or yp > Ylmax Then
                GoTo skip
            End If
        End If
        ' a, c is the segment vector and b, d the vector from the start to the click. The size of
        ' their cross product a*d - b*c, divided by the segment length e, is the perpendicular
        ' distance to the infinite line.
        a = xj - XI
        c = yj - YI
        e = Sqrt(a * a + c * c)
        b = xp - XI
        d = yp - YI
        g = Sqrt(b * b + d * d)
        'g is the distance from XI,yi to xp,yp since sin magnitude = 1
        'and e is the length of segment xi,yi to xj,yj
        If e = 0 Then
            ' A zero-length segment is treated as a point, and the plain distance to it is used.
            ' Example: both ends at (2,2) and a click at (2.3, 2.4) give 0.5.
            Distance = g
        Else
            ' Example: segment (0,0)-(10,0) and click (4, 0.3) give a cross product of 10*0.3 -
            ' 4*0 = 3, and 3 / 10 makes Distance 0.3.
            Distance = Abs((a * d - b * c) / e)
        End If

        If (Distance > db) Then
            GoTo skip
        End If


        ' From here the click counts as a hit; the remaining steps only fill in RD.
        iout = True

        ' For a zero-length segment RD stays 0, which puts the snap on the single point and avoids
        ' dividing by e*e = 0.
        If e = 0 Then GoTo skip
        ' RD is the dot product of the two vectors over the squared length, which is the fraction
        ' of the segment at the foot of the perpendicular. In the example above, (40 + 0) / 100 =
        ' 0.4.
        RD = (a * b + c * d) / (e * e)
        ' When limited, a foot before the start snaps to the start and one past the end snaps to
        ' the end. Example: a click at (10.3, 0.2) passes the box test and gives RD 1.03, which is
        ' clamped to 1. Unlimited, such values are kept.
        If RD < 0 Then
            If LimitForInSegment Then RD = 0
        Else
            If (RD > 1) Then
                If LimitForInSegment Then RD = 1
                'the snap is beyond the end of the line
                'but on the extension
            End If
        End If
skip:

        Return iout
    End Function
    ''' <summary>
    ''' Gives the same results as FindLineSnapClick called with LimitForInSegment True. That means
    ''' the bounding box grown by DB, a perpendicular distance no more than DB, and RD clamped to
    ''' 0..1.
    ''' </summary>
    Public Shared Function FindLineSnapClick2(ByRef xp As Double, ByRef yp As Double, ByRef XI As Double, ByRef YI As Double, ByRef xj As Double, ByRef yj As Double, ByRef Distance As Double, ByRef RD As Double, ByRef DB As Double) As Boolean

        Dim iout As Boolean
        Dim a, b, c, d, e, g As Double
        Dim Ylmin, Ylmax, Xlmin, Xlmax As Double

        iout = False
        Distance = 0
        RD = 0


        If (XI < xj) Then

            Xlmin = XI - DB
            Xlmax = xj + DB
        Else
            Xlmin = xj - DB
            Xlmax = XI + DB
        End If
        If xp < Xlmin Or xp > Xlmax Then
            GoTo skip
        End If
        If (YI < yj) Then
            Ylmin = YI - DB
            Ylmax = yj + DB
        Else
            Ylmin = yj - DB
            Ylmax = YI + DB
        End If
        If yp < Ylmin Or yp > Ylmax Then
            GoTo skip
        End If
        a = xj - XI
        c = yj - YI
        e = Sqrt(a * a + c * c)
        b = xp - XI
        d = yp - YI
        g = Sqrt(b * b + d * d)
        'g is the distance from XI,yi to xp,yp since sin magnitude = 1
        'and e is the length of segment xi,yi to xj,yj
        If e = 0 Then
            Distance = g
        Else
            Distance = Abs((a * d - b * c) / e)
        End If
        If Distance > DB Then
            GoTo skip
        End If

        iout = True

        If e = 0 Then GoTo skip
        RD = (a * b + c * d) / (e * e)
        If RD < 0 Then
            RD = 0
        Else
            If (RD > 1) Then
                RD = 1
                'the snap is beyond the end of the line
                'but on the extension
            End If
        End If
skip:

        Return iout
    End Function
    ''' <summary>
    ''' Moves (x, y) onto segment (XI, YI)-(xj, yj) when it lies within dM, using
    ''' FindLineSnapClick's clamped fraction. A miss leaves x, y unchanged and returns False.
    ''' </summary>
    Public Shared Function FindLineSnapxy(ByRef ipw As Integer, ByRef x As Double, ByRef y As Double, ByRef XI As Double, ByRef YI As Double, ByRef xj As Double, ByRef yj As Double, ByRef dM As Double) As Boolean
        'modify x,y to be on the line if within dM (delta mouse allowed)
        Dim b As Double
        Dim ans As Boolean
        Dim rd As Double

        ans = False

        If (FindLineSnapClick(x, y, XI, YI, xj, yj, b, rd, dM)) Then
            ' The point at fraction rd is the foot of the perpendicular, or the nearer end when
            ' the foot lies beyond an end. For a zero-length segment rd is 0, so the point becomes
            ' the start.
            x = XI + rd * (xj - XI)
            y = YI + rd * (yj - YI)
            ans = True
        Else
            ans = False
        End If
        Return ans

    End Function
    ''' <summary>
    ''' Entry point for snapping. It tries each enabled snap kind for the cursor x, y in window pw
    ''' in a fixed order and stops at the first hit. It returns x, y moved onto the snap, CX, CY, Cz
    ''' set to the 3D point and SnapType naming the kind. When nothing is found, SnapType stays
    ''' empty, CX, CY, Cz become 0 and a marker already on screen is erased.
    ''' </summary>
    Public Shared Sub DoSnap(ByRef pw As Integer, ByRef x As Double, ByRef y As Double, ByRef CX As Double, ByRef CY As Double, ByRef Cz As Double, ByRef SnapType As String)

        Dim T As Integer
        Dim DX As Double
        Dim DY As Double
        Dim DZ As Double

        Dim post As String

        Dim CR As Double
        Dim DB As Double
        Dim SnapFRL As Boolean
        Dim SX, SY As Double
        Dim SP As Double
        Dim SNAPREF As Integer
        Dim Station As Double
        Dim RES As Double

        Dim ChildF As ChildForm
        ChildF = xMdi.GetChildForm(pw)
        If ChildF Is Nothing Then Exit Sub

        post = vbNewLine
        ' CR scales the general reference line's station and coordinates for its text label.
        CR = cSapDataStructures.ULength
        Dim ws As SAP2000Form.WINDOWSTATEARRAY

        ' The snap tolerance in model units is the click size in pixels divided by pixels per
        ' model unit. Example: 5 pixels at 20 pixels per unit gives DB 0.25.
        DB = cSapDataStructures.Dimensions.PixelClickSize / ChildF.ModelPixelsPerUnit

        ws = cSapDataStructures.OneWs(pw)

        ' Both outputs are cleared before any search, so the label reflects only this call and the
        ' first helper starts from SnapFound False.
        SnapFound = False
        SnapType = ""
        Call DoSnapShow(pw, x, y, SnapType)
        SnapFRL = False

        ' If no snap flag is on, nothing is searched and control drops to done with an empty
        ' SnapType.
        If (cSapDataStructures.SnapToEndPoint _
            Or cSapDataStructures.SnapToGridIntersection _
            Or cSapDataStructures.SnapToColumn _
            Or cSapDataStructures.SnapToEndPoint _
            Or cSapDataStructures.SnapToMidPoint _
            Or cSapDataStructures.SnapToLineIntersection _
            Or cSapDataStructures.SnapToLinePerpendicular _
            Or cSapDataStructures.SnapToInvisibleGrid _
            Or cSapDataStructures.SnapToGuideLines _
            Or cSapDataStructures.SnapToLine) Then

            SX = x
            SY = y
            If (cSapDataStructures.SnapToGridIntersection) Then
                ' Grid intersections are tried only when the window shows a grid and PlotType is
                ' 0. They are the only kind tested before point objects, so a grid point wins over
                ' any model point within DB.
                If ws.grid <> 0 And ws.PlotType = 0 Then
                    DoSnapToGridIntersection(pw, x, y, CX, CY, Cz, T, DB, ws)

                    If (SnapFound) Then
                        ' T is DoSnapToGridIntersection's ref output: 0 for a grid point and 1 for
                        ' a reference line point.
                        Select Case T
                            Case 0
                                SnapType = "Grid Point"
                            Case 1
                                SnapType = "Ref Point"
                            Case 2
                                SnapType = "Grid End"
                        End Select
                        GoTo done

                    End If

                End If
            End If

            ' DoSnapToColumn accepts any point object within DB, so with this flag on a point snap
            ' outranks end points, mid points and lines.
            If (cSapDataStructures.SnapToColumn) Then
                DoSnapToColumn(pw, x, y, CX, CY, Cz, DB)
            End If

            ' A point hit skips every later test by going past the Else to done, not by GoTo.
            If SnapFound Then
                SnapType = "Point"

            Else
                ' From here each kind is tried only if the earlier ones missed. A helper clears
                ' SnapFound on a miss, and a flag that is off leaves it False, so each If sees
                ' only the latest result.
                If (cSapDataStructures.SnapToEndPoint) Then
                    DoSnapToEndPoint(pw, x, y, CX, CY, Cz, DB)
                End If

                If (SnapFound) Then
                    SnapType = "End Point"
                    GoTo done
                End If

                If (cSapDataStructures.SnapToMidPoint) Then
                    DoSnapToMidPoint(pw, x, y, CX, CY, Cz, DB, ws)
                End If

                If (SnapFound) Then
                    SnapType = "Mid Point"
                    GoTo done
                End If

                ' Intermediate polyline points share the mid point flag. They are tried only when
                ' SnapToMidPoint is on, and only after the true mid points.
                If (cSapDataStructures.SnapToMidPoint) Then
                    DoSnapToIntermediatePoints(pw, x, y, CX, CY, Cz, DB, ws)
                End If

                If (SnapFound) Then
                    SnapType = "Int. Point"
                    GoTo done
                End If


                ' DoSnapToLineIntersection returns at once for Orthoview 0, and the next call
                ' handles only Orthoview 0 by cutting lines at guide Z levels. Both report the
                ' same label.
                If (cSapDataStructures.SnapToLineIntersection) Then
                    DoSnapToLineIntersection(pw, x, y, DB, ws)
                End If

                If (SnapFound) Then
                    SnapType = "Intersection"
                    GoTo done
                End If

                If (cSapDataStructures.SnapToLineIntersection) Then
                    DoSnapToLineGridIntersection3D(pw, x, y, CX, CY, Cz, DB, ws)
                End If

                If (SnapFound) Then
                    SnapType = "Intersection"
                    GoTo done

                End If


                ' Perpendicular snaps need a tool that is drawing and a view other than Orthoview
                ' 0; see DoSnapToLineOrthogonal.
                If (cSapDataStructures.SnapToLinePerpendicular) Then
                    DoSnapToLineOrthogonal(pw, x, y, DB, ws)
                End If
                If (SnapFound) Then
                    SnapType = "Perpendicular"
                    GoTo done
                End If
                ' A plain line snap comes before the grid-type fallbacks. A hit here reaches done
                ' through the Else rather than by GoTo.
                If (cSapDataStructures.SnapToLine) Then
                    DoSnapToLines(pw, x, y, CX, CY, Cz, DB, ws)
                End If

                If (SnapFound) Then
                    SnapType = "Line"

                Else


                    ' General reference lines are tried only when reference lines are shown and
                    ' line snapping is on. SNAPREF and SP return the line index and its fraction
                    ' of XL.
                    If ws.ItemShow.ReferenceLines <> 0 Then
                        If (cSapDataStructures.SnapToLine) Then
                            DoSnapToGenRefLines(pw, x, y, CX, CY, Cz, DB, SNAPREF, SP, ws)
                        End If

                        If (SnapFound) Then
                            SnapFRL = True
                            Dim GRL As DorveVo.SAP2000Form.S_GenRefLine = cSapDataStructures.GenRefLine(SNAPREF)

                            ' SP times XL gives back the station found by DoSnapToGenRefLines,
                            ' which is then offset by DefinePointPlan(1).S. Example: a snap at
                            ' drawing-point station 120 on a line with XL 300 gives SP 0.4, so
                            ' Station = DefinePointPlan(1).S + 120.
                            Station = GRL.DefinePointPlan(1).S + SP * GRL.XL

                            SnapType = ""
                            ' For this kind SnapType is a multi-line text label holding the name,
                            ' the station and, when available, X, Y and Z. At the end it goes to
                            ' DoSnapShowMore instead of getting a dot.
                            SnapType = "General Reference Line" & post

                            SnapType = SnapType & "Name:  " & GRL.Name & post
                            SnapType = SnapType & "Station:  " & xFonts.FloatTxt(Station * CR)
                            Dim ValidGRLSnap As Boolean
                            ' The coordinate lines are added only when
                            ' GetGenRefLineCoordsAtStation returns True; otherwise the label ends
                            ' after the station.
                            ValidGRLSnap = cGenRefLine.GetGenRefLineCoordsAtStation(GRL, Station, cSapDataStructures.PresentCoordSystem, DX, DY, DZ)

                            If ValidGRLSnap Then
                                SnapType = SnapType & post
                                SnapType = SnapType & "X:  " & xFonts.FloatTxt(DX * CR) & post

                                SnapType = SnapType & "Y:  " & xFonts.FloatTxt(DY * CR) & post
                                SnapType = SnapType & "Z:  " & xFonts.FloatTxt(DZ * CR)
                            End If
                            GoTo done
                        End If
                    End If
                    ' Guide lines are tried only after line and general reference line snaps miss.
                    ' T returns 0 for grid lines and 1 for reference lines or developed lines of
                    ' type 1.
                    If (cSapDataStructures.SnapToGuideLines) Then

                        Call DoSnapToGuideLines(pw, x, y, CX, CY, Cz, DB, T, ws)
                    End If
                    If (SnapFound) Then
                        Select Case T
                            Case 0
                                SnapType = "Grid Line"
                            Case 1
                                SnapType = "Ref Line"
                        End Select
                        GoTo done

                    End If

                    ' The fine grid is the last resort and is skipped for Orthoview 0.
                    ' DoSnapToInvisibleGrid does not set SnapFound itself, so Fine Grid appears
                    ' only if SnapFound is True after that call.
                    If (cSapDataStructures.SnapToInvisibleGrid And ws.Display.Orthoview <> 0) Then
                        Call DoSnapToInvisibleGrid(pw, x, y, CX, CY, Cz, DB, ws)
                    End If

                    If (SnapFound) Then

                        SnapType = "Fine Grid"
                        GoTo done

                    End If

                End If

            End If
        End If

done:

        ' Empty SnapType means no snap. Helpers can leave the last candidate they tried in CX, CY,
        ' Cz, so those are zeroed before returning.
        If ((SnapType = "")) Then
            'kill dot
            CX = 0
            CY = 0
            Cz = 0
            ' The previous marker is removed only if one is on screen, and ShowingSnap is cleared
            ' so it is not erased twice.
            If (ChildF.ShowingSnap) Then
                ' Erase the old snap point.
                cGdiPlus.CreateNewImageForModelWindowFromPicDummy(pw, 0, False)
                ChildF.ShowingSnap = False

            End If
            Exit Sub
        End If

        If ((cSapDataStructures.CurrentTool = "LineTool") Or (cSapDataStructures.CurrentTool = "AreaTool") Or (cSapDataStructures.CurrentTool = "DevelTool") Or (cSapDataStructures.CurrentTool = "NLLinkLineTool") Or cSapDataStructures.CurrentTool = "GridLineTool" Or cSapDataStructures.CurrentTool = "GenRefLineTool") Then
            If ((cSapDataStructures.ToolIsDrawing)) Then
            End If
        End If

        ' SnapType is set here. A general reference line snap is passed to DoSnapShowMore with its
        ' text label; every other kind gets a dot.
        If ((SnapFound)) Then

            If (SnapFRL) Then

                Call DoSnapShowMore(pw, x, y, SnapType)

            Else
                'ALL OTHER KINDS OF SNAPS

                Call DoSnapShow(pw, x, y, SnapType)


                If SnapType <> "" Then
                    Dim X1, Y1, Z1 As Double
                    ' The dot is placed at the projection of the 3D point CX, CY, Cz, not at the
                    ' moved x, y. It is drawn only while SnapType is still set after DoSnapShow.
                    c2D.SetProjectedCoor(pw, CX, CY, Cz, X1, Y1, Z1, RES, ws)
                    xMdi.ShowSnapDot(pw, X1, Y1, Z1, SnapType)

                ElseIf ChildF.ShowingSnap Then
                    cGdiPlus.CreateNewImageForModelWindowFromPicDummy(pw, 0, False)
                    ChildF.ShowingSnap = False
                End If
            End If

        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Rounds x, y to the nearest node of a square grid spaced WorldSpacing apart, but only when
    ''' that node is closer than dM in both X and Y. It then calls cDraft.Get3dFromPlane to turn the
    ''' plane point into CX, CY, Cz.
    ''' </summary>
    Public Shared Sub DoSnapToInvisibleGrid(ByRef i As Integer, ByRef x As Double, ByRef y As Double, ByRef CX As Double, ByRef CY As Double, ByRef Cz As Double, ByRef dM As Double, ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY)
        'x snap to 3d closest grid at intersection with Cz= ws.DisplayPlane
        'and the closest multiple of u>0 starting from x=0,y=0
        'on the given x,y,z  point  ( ws.FineOriginX,Finetoriginy)
        Dim u As Double
        Dim xOffset As Double
        Dim yOffset As Double

        Dim dxg As Double
        Dim dyg As Double


        ' u divides both the click and the fine origin below, so a spacing of 0 cannot be used.
        u = cSapDataStructures.Dimensions.WorldSpacing
        xOffset = 0
        yOffset = 0
        ' When FineGridFromOrigin is False, the grid is shifted so one line passes through the
        ' fine origin. Example: FineOriginX 7.3 and u 2 give Int(4.15) = 4, so xOffset = 7.3 - 8 =
        ' -0.7 and the lines fall at -0.7, 1.3, 3.3 and so on up to 7.3.
        If cSapDataStructures.Previous.FineGridFromOrigin = False Then
            xOffset = ws.FineOriginX - u * Int(.5 + ws.FineOriginX / u)
            yOffset = ws.FineOriginY - u * Int(.5 + ws.FineOriginY / u)
        End If
        'grids always through 0 lines
        dxg = u * Int(.5 + (x - xOffset) / u) + xOffset
        ' Int floors negative values too: x - xOffset of -1.3 and u 0.5 give Int(-2.1) = -3, so -1.5
        ' before the offset.
        dyg = u * Int(.5 + (y - yOffset) / u) + yOffset
        'if closest multiple then snap to it
        If Abs(dxg - x) < dM And Abs(dyg - y) < dM Then
            ' Continuing the example, x = 3.1 gives Int(0.5 + 3.8 / 2) = Int(2.4) = 2, so dxg = 4
            ' - 0.7 = 3.3. With dM 0.25 the 0.2 gap is close enough, but y must also be close or
            ' neither coordinate moves.
            x = dxg
            y = dyg
        End If

        ' Called whether or not x, y were moved.
        Call cDraft.Get3dFromPlane(i, x, y, CX, CY, Cz, dM, ws)
    End Sub
    ''' <summary>
    ''' Snaps to the first grid-system line near the click for the window's view, returning ref 1
    ''' for a reference line or a developed line of type 1. Orthoview 0 tests vertical lines at grid
    ''' points and reference lines plus grid lines at their guide level; Orthoview 3 tests grid
    ''' lines in the plane only. Orthoview 4 tests developed lines and guide Z levels and maps the
    ''' hit back to plan X, Y. Any other view, an error or a full miss ends at snap2exit with
    ''' SnapFound False.
    ''' </summary>
    Public Shared Sub DoSnapToGuideLines(ByRef ipw As Integer, ByRef x As Double, ByRef y As Double, ByRef CX As Double, ByRef CY As Double, ByRef Cz As Double, ByRef dM As Double, ByRef ref As Integer, ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY)

        Dim i As Integer
        Dim zij As DorveVo.SAP2000Form.S_GUIDE
        Dim refjk As DorveVo.SAP2000Form.S_REFERENCELINE
        Dim U As Double
        Dim v As Double
        Dim XR As Double
        Dim YR As Double
        Dim ZR As Double
        Dim XL As Double
        Dim ZL As Double
        Dim XI As Double
        Dim YI As Double
        Dim ZI As Double
        Dim GuideNum As Integer
        ' Without a grid it returns before touching SnapFound or ref, leaving both as the caller
        ' had them.
        If ws.grid = 0 Then Exit Sub

        ' GuideNum is the number of guide Z levels, used as the upper bound for GuideZ indexes in
        ' Orthoview 4.
        GuideNum = cSapDataStructures.TGLZ
        ' Errors raised by the projection or lookup calls jump to snap2exit, which reports no
        ' snap.
        On Error GoTo snap2exit
        SnapFound = True
        ref = 0
        Select Case ws.Display.Orthoview
            Case 0
                ' Each grid point becomes a vertical line from zgmin to zgmax through its X, Y.
                For i = 1 To ws.NumberGridPoints
                    With ws.GridPoints(i)
                        If .inwindow Then
                            XI = .x
                            YI = .y
                            XR = .x
                            YR = .y
                            ZI = cSapDataStructures.zgmin
                            ZR = cSapDataStructures.zgmax

                            If (FindLineSnapxyz(ipw, x, y, XI, YI, ZI, XR, YR, ZR, CX, CY, Cz, dM, ws)) Then
                                Exit Sub
                            End If

                        End If
                    End With

                Next
                For i = 1 To ws.NumberGridLines
                    With ws.Grids(i)
                        zij = cSapDataStructures.GuideZ(ws.Grids(i).GuideZ)

                        If (.inwindow) Then
                            XI = ws.Grids(i).x1
                            XR = ws.Grids(i).x2
                            YI = ws.Grids(i).y1
                            YR = ws.Grids(i).y2
                            ' In Orthoview 0 a grid line lies at the elevation of its own guide Z
                            ' level, so both ends share that Z.
                            ZI = zij.Ordinate
                            ZR = zij.Ordinate

                            If (FindLineSnapxyz(ipw, x, y, XI, YI, ZI, XR, YR, ZR, CX, CY, Cz, dM, ws)) Then
                                Exit Sub
                            End If
                        End If
                    End With

                Next

                ZI = cSapDataStructures.zgmin

                ZR = cSapDataStructures.zgmax
                ' Reference lines are vertical lines between the zgmin and zgmax set just above.
                ' Dead or hidden ones are skipped, and a hit sets ref 1.
                For i = 1 To cSapDataStructures.NumberRefLines
                    refjk = cSapDataStructures.ReferenceLine(i)
                    If refjk.alive Then

                        If (refjk.Visible) Then
                            XI = refjk.x
                            YI = refjk.y
                            XR = refjk.x
                            YR = refjk.y

                            If (FindLineSnapxyz(ipw, x, y, XI, YI, ZI, XR, YR, ZR, CX, CY, Cz, dM, ws)) Then
                                ref = 1
                                Exit Sub
                            End If

                        End If
                    End If

                Next
            ' In Orthoview 3 only x, y are moved; CX, CY, Cz are not written in this case.
            Case 3
                For i = 1 To ws.NumberGridLines
                    With ws.Grids(i)
                        If (.inwindow) Then
                            XI = ws.Grids(i).x1
                            XR = ws.Grids(i).x2
                            YI = ws.Grids(i).y1
                            YR = ws.Grids(i).y2

                            If (FindLineSnapxy(ipw, x, y, XI, YI, XR, YR, dM)) Then
                                Exit Sub
                            End If

                        End If
                    End With

                Next

            Case 4

                ' Each developed line is a vertical line at its developed ordinate, spanning the
                ' view from Ysmin to Ysmax.
                For i = 1 To ws.NumberAllDevelopedLines
                    XI = ws.AllDevelopedLines(i).Ordinate
                    XR = ws.AllDevelopedLines(i).Ordinate

                    YI = ws.Display.Ysmin
                    YR = ws.Display.Ysmax
                    If (FindLineSnapxy(ipw, x, y, XI, YI, XR, YR, dM)) Then
                        If (ws.AllDevelopedLines(i).type = 1) Then
                            ref = 1
                        End If

                        ' After FindLineSnapxy has moved the point onto the line, this second test
                        ' passes with distance 0 and gives the fraction v. Example: ordinate 12
                        ' with Ys from 0 to 30 and a snapped y of 9 gives v 0.3, XL 12 and ZL 9.
                        If FindLineSnapClick(x, y, XI, YI, XR, YR, U, v, dM) Then
                            XL = XI + v * (XR - XI)
                            ZL = YI + v * (YR - YI)

                            ' GetXYFromDevOrd turns the developed ordinate into plan X and Y. Cz
                            ' is set when it succeeds; otherwise no snap is reported.
                            If c2D.GetXYFromDevOrd(ipw, XL, CX, CY, ws) Then
                                Cz = ZL
                            Else
                                SnapFound = False
                            End If
                        End If
                        ' The first developed line within dM ends the search even when the plan
                        ' mapping failed, so later lines are not tried.
                        Exit Sub
                    End If

                Next

                ' Guide Z levels are horizontal lines across the view from Xsmin to Xsmax at each
                ' guide's elevation. They are tested only after no developed line was hit.
                For U = 1 To GuideNum
                    zij = cSapDataStructures.GuideZ(CInt(U))
                    XI = ws.Display.Xsmin
                    XR = ws.Display.Xsmax

                    YI = zij.Ordinate
                    YR = zij.Ordinate
                    If (FindLineSnapxy(ipw, x, y, XI, YI, XR, YR, dM)) Then
                        If FindLineSnapClick(x, y, XI, YI, XR, YR, U, v, dM) Then
                            XL = XI + v * (XR - XI)
                            ZL = YI + v * (YR - YI)

                            If c2D.GetXYFromDevOrd(ipw, XL, CX, CY, ws) Then
                                Cz = ZL
                            Else
                                SnapFound = False
                            End If
                        End If

                        Exit Sub
                    End If
                Next

        End Select

' Reached by falling out of the Select, by an error, or when no line was within dM.
snap2exit:
        SnapFound = False

    End Sub
    ''' <summary>
    ''' When the click is within dM of the segment, moves x, y to the foot of the perpendicular
    ''' dropped from (cSapDataStructures.xa, cSapDataStructures.y1) onto the segment's infinite
    ''' line. The foot is not clamped, so it can lie on the extension. A zero-length segment never
    ''' snaps.
    ''' </summary>
    Public Shared Function FindLineOrthogonalSnap(ByRef ipw As Integer, ByRef x As Double, ByRef y As Double, ByRef XI As Double, ByRef YI As Double, ByRef xj As Double, ByRef yj As Double, ByRef dM As Double) As Boolean
        Dim DM2 As Double
        Dim RD2 As Double
        Dim ans As Boolean
        Dim A, B, C, D, G As Double

        ans = False
        If FindLineSnapClick(x, y, XI, YI, xj, yj, DM2, RD2, dM) Then
            B = cSapDataStructures.xa
            D = cSapDataStructures.y1
            A = xj - XI
            C = yj - YI
            G = Sqrt(A * A + C * C)
            If G = 0 Then
            Else
                B = B - XI
                D = D - YI

                ' Example: segment (0,0)-(10,0) and stored point (3,4) give RD2 = 30 / 100 = 0.3
                ' and x, y = (3, 0). A stored point (12,4) would give 1.2 and (12, 0).
                RD2 = (A * B + C * D) / (G * G)
                x = XI + RD2 * (xj - XI)
                y = YI + RD2 * (yj - YI)
                ans = True

            End If
        End If

        Return ans

    End Function

    ''' <summary>
    ''' Offers perpendicular snaps from the stored point used by FindLineOrthogonalSnap, so it runs
    ''' only while a tool is drawing and never in Orthoview 0. Segments are taken in window
    ''' coordinates from x3d/y3d, in the order straight lines, closed area edges, then the twelve
    ''' solid edges. The first edge near the click wins.
    ''' </summary>
    Public Shared Sub DoSnapToLineOrthogonal(ByRef ipw As Integer, ByRef x As Double, ByRef y As Double, ByRef dM As Double, ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY)
        Dim i As Integer
        Dim XR As Double
        Dim YR As Double
        Dim XI As Double
        Dim YI As Double
        Dim DDD As String
        Dim R As Integer
        Dim RI As Integer
        Dim RJ As Integer
        Dim j As Integer
        Dim solidObj As DorveVo.SAP2000Form.S_SOLIDOBJECTS
        ' ToolIsDrawing is held in a String here and read back as a Boolean by Not, which relies
        ' on Option Strict Off conversions.
        DDD = cSapDataStructures.ToolIsDrawing

        If (ws.Display.Orthoview = 0) Then Exit Sub
        If Not DDD Then
            Exit Sub
        End If
        SnapFound = True

        Dim lineObj As DorveVo.SAP2000Form.S_LINEOBJECTS
        Dim areaObj As DorveVo.SAP2000Form.S_AREAOBJECTS

        ' Only straight lines (LineType 0) are tested here.
        For R = 1 To cSapDataStructures.NumberLineObjects
            lineObj = cSapDataStructures.LineObjects(R)
            If (lineObj.inwindow(ipw) And (lineObj.LineType) = 0) Then
                XI = cSapDataStructures.x3d(ipw, lineObj.point(1))
                YI = cSapDataStructures.y3d(ipw, lineObj.point(1))
                XR = cSapDataStructures.x3d(ipw, lineObj.point(2))
                YR = cSapDataStructures.y3d(ipw, lineObj.point(2))

                If (FindLineOrthogonalSnap(ipw, x, y, XI, YI, XR, YR, dM)) Then
                    Exit Sub
                End If

            End If
        Next

        For i = 1 To cSapDataStructures.NumberAreaObjects
            areaObj = cSapDataStructures.AreaObjects(i)
            If (areaObj.inwindow(ipw)) Then
                For j = 1 To areaObj.numpnts
                    XI = cSapDataStructures.x3d(ipw, areaObj.point(j))
                    YI = cSapDataStructures.y3d(ipw, areaObj.point(j))

                    ' The last vertex closes the polygon back to point 1, so a four-point area
                    ' gives edges 1-2, 2-3, 3-4 and 4-1.
                    If (j < areaObj.numpnts) Then
                        XR = cSapDataStructures.x3d(ipw, areaObj.point(j + 1))
                        YR = cSapDataStructures.y3d(ipw, areaObj.point(j + 1))
                    Else
                        XR = cSapDataStructures.x3d(ipw, areaObj.point(1))
                        YR = cSapDataStructures.y3d(ipw, areaObj.point(1))
                    End If

                    If (FindLineOrthogonalSnap(ipw, x, y, XI, YI, XR, YR, dM)) Then

                        Exit Sub
                    End If

                Next

            End If

        Next

        For R = 1 To cSapDataStructures.NumberSolidObjects
            solidObj = cSapDataStructures.SolidObjects(R)
            If solidObj.inwindow(ipw) Then
                ' The twelve pairs are the edges of an eight-corner solid. Each pair joins corners
                ' whose numbers less one differ in a single bit; for example, 1-2, 1-3 and 1-5 are
                ' the three edges at corner 1.
                For j = 1 To 12
                    Select Case (j)
                        Case Is = 1
                            RI = 1
                            RJ = 2
                        Case Is = 2
                            RI = 1
                            RJ = 3
                        Case Is = 3
                            RI = 1
                            RJ = 5
                        Case Is = 4
                            RI = 2
                            RJ = 4
                        Case Is = 5
                            RI = 2
                            RJ = 6
                        Case Is = 6
                            RI = 3
                            RJ = 4
                        Case Is = 7
                            RI = 3
                            RJ = 7
                        Case Is = 8
                            RI = 4
                            RJ = 8
                        Case Is = 9
                            RI = 5
                            RJ = 6
                        Case Is = 10
                            RI = 5
                            RJ = 7
                        Case Is = 11
                            RI = 6
                            RJ = 8
                        Case Is = 12
                            RI = 7
                            RJ = 8
                    End Select

                    XI = cSapDataStructures.x3d(ipw, solidObj.point(RI))
                    YI = cSapDataStructures.y3d(ipw, solidObj.point(RI))
                    XR = cSapDataStructures.x3d(ipw, solidObj.point(RJ))
                    YR = cSapDataStructures.y3d(ipw, solidObj.point(RJ))

                    If (FindLineOrthogonalSnap(ipw, x, y, XI, YI, XR, YR, dM)) Then
                        Exit Sub
                    End If

                Next

            End If

        Next

        ' Reached only when no edge gave a perpendicular snap.
        SnapFound = False

    End Sub
    ''' <summary>
    ''' Snaps to the first visible general reference line within dM of the click. It returns the
    ''' line's index in r and its station as a fraction of XL in RD. Each live line is walked
    ''' segment by segment between drawing points: FindLineSnapxyzrd gives the 3D fraction DV along
    ''' a segment, and the station is interpolated between the segment's two drawing-point stations.
    ''' </summary>
    Public Shared Sub DoSnapToGenRefLines(ByRef ipw As Integer, ByRef x As Double, ByRef y As Double, ByRef CX As Double, ByRef CY As Double, ByRef Cz As Double, ByRef dM As Double, ByRef r As Integer, ByRef RD As Double, ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY)

        Dim i As Integer
        Dim DV As Double

        Dim JThis3dr As Integer
        Dim TRUDIST As Double
        Dim PC As Integer

        Dim ThisX As Double
        Dim ThisY As Double
        Dim ThisZ As Double

        Dim LastX As Double
        Dim LastY As Double
        Dim LastZ As Double
        Dim ThisStation As Double
        Dim LastStation As Double


        PC = cSapDataStructures.PresentCoordSystem
        ' With reference lines hidden nothing is searched, and SnapFound is left as the caller had
        ' it.
        If ws.ItemShow.ReferenceLines = 0 Then Exit Sub
        SnapFound = True

        Dim GRL As DorveVo.SAP2000Form.S_GenRefLine

        For i = 1 To cSapDataStructures.NumberGenRefLines

            GRL = cSapDataStructures.GenRefLine(i)
            ' A line needs at least two drawing points to form a segment, and dead lines are
            ' skipped.
            If (GRL.alive And GRL.NumberDrawingPoints >= 2) Then
                xMath.CoordinatesGet2(GRL.DrawingPoint(1).x, GRL.DrawingPoint(1).y, GRL.DrawingPoint(1).z, PC, 0, 0, LastX, LastY, LastZ)

                LastStation = GRL.DrawingPoint(1).S
                TRUDIST = 0
                ' On each pass Last holds the previous drawing point; it is copied into This as
                ' the segment start before Last is overwritten. So pass JThis3dr tests the segment
                ' from point JThis3dr - 1 to point JThis3dr.
                For JThis3dr = 2 To GRL.NumberDrawingPoints
                    'found a drawing line segment of this general reference line
                    ThisX = LastX
                    ThisY = LastY
                    ThisZ = LastZ
                    ThisStation = LastStation

                    xMath.CoordinatesGet2(GRL.DrawingPoint(JThis3dr).x, GRL.DrawingPoint(JThis3dr).y, GRL.DrawingPoint(JThis3dr).z, PC, 0, 0, LastX, LastY, LastZ)

                    LastStation = GRL.DrawingPoint(JThis3dr).S

                    If (FindLineSnapxyzrd(ipw, x, y, ThisX, ThisY, ThisZ, LastX, LastY, LastZ, DV, dM, ws) = True) Then
                        r = i

                        ' Example: segment stations 100 and 150 with DV 0.4 give TRUDIST 120, and
                        ' with XL 300 RD is 0.4.
                        TRUDIST = ThisStation + DV * (LastStation - ThisStation)
                        RD = TRUDIST / GRL.XL
                        Exit Sub
                    End If

                Next
            End If
        Next i

        SnapFound = False
    End Sub
    ''' <summary>
    ''' Like FindLineSnapxyz, but returns the fraction along the 3D segment in RD instead of the 3D
    ''' point. The ends are projected into the view, the click is snapped in 2D with the clamped
    ''' FindLineSnapClick, and x, y move to the snapped screen position. RD is the screen fraction,
    ''' except in Orthoview 0 away from the ends, where it is the 3D fraction found by iteration.
    ''' </summary>
    Public Shared Function FindLineSnapxyzrd(ByRef ipw As Integer, ByRef x As Double, ByRef y As Double, ByRef XI As Double, ByRef YI As Double, ByRef zi As Double, ByRef xj As Double, ByRef yj As Double, ByRef zj As Double, ByRef RD As Double, ByRef dM As Double, ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY) As Boolean
        ' modify x,y to be on the line if within dM. algorithm  will only move x, y  to first segment clicked not the closest
        Dim c As Double
        Dim dR, DI As Double
        Dim xii As Double, yii As Double, zii As Double
        Dim XIP As Double
        Dim YIP As Double
        Dim ZIP As Double
        Dim XJP As Double
        Dim YJP As Double
        Dim zjp As Double
        Dim xscr As Double, ysc As Double, zsc As Double
        Dim DV As Double
        Dim k As Integer
        Dim ANS As Boolean

        On Error GoTo Theend
        ANS = False
        'project the xi,yi and the xj,yj to  the plane z=ws.Display.planez;
        ''  so line end points are in the plane not in the projection direction

        Call c2D.SetProjectedCoor(ipw, XI, YI, zi, XIP, YIP, ZIP, dR, ws)
        'XIP,YIP is the position in the plane z=ws.Display.planez;  of the projection of the line
        'start  end point
        Call c2D.SetProjectedCoor(ipw, xj, yj, zj, XJP, YJP, zjp, DI, ws)

        If FindLineSnapClick(x, y, XIP, YIP, XJP, YJP, c, RD, dM) Then

            x = XIP + RD * (XJP - XIP)
            y = YIP + RD * (YJP - YIP)
            ' In views other than Orthoview 0, and at either end, the screen fraction is used as
            ' the 3D fraction unchanged. Orthoview 0 refines it below by fixed-point iteration.
            If (ws.Display.Orthoview <> 0) Or RD < 1E-06 Or (1 - RD < 1E-06) Then
                Return True
            End If

            Dim RDM As Double = RD
            ' Each step projects the 3D point at fraction RDM, measures its screen distance Ds
            ' from the projected start, and rescales RDM by Dll / Ds, where Dll is the snapped
            ' point's screen distance from that start. It stops when a step changes RDM by less
            ' than 1e-6. Example: for a linear projection with screen length 10 and fraction 0.3,
            ' Dll and Ds are both 3, so it stops on the first step.
            If RD < 0.5 Then
                Dim Dll As Double
                Dll = Math.Sqrt((x - XIP) ^ 2 + (y - YIP) ^ 2)

                For k = 1 To 1000
                    xii = XI + RDM * (xj - XI)
                    yii = YI + RDM * (yj - YI)
                    zii = zi + RDM * (zj - zi)
                    'find the line segment 3d point xii,yii,zii and get its projected coordinates
                    Call c2D.SetProjectedCoor(ipw, xii, yii, zii, xscr, ysc, zsc, DV, ws)
                    Dim Ds As Double
                    Ds = Math.Sqrt((xscr - XIP) ^ 2 + (ysc - YIP) ^ 2)
                    Dim rd1 As Double
                    rd1 = RDM * Dll / Ds
                    If Math.Abs(rd1 - RDM) < 1E-06 Then
                        RD = RDM
                        Return True

                    End If
                    RDM = rd1
                Next
            Else
                ' For fractions of 0.5 or more, the same iteration measures from the projected end
                ' (XJP, YJP), the end nearer the snap, and rescales the remaining part 1 - RDM.
                Dim Dll As Double
                Dll = Math.Sqrt((x - XJP) ^ 2 + (y - YJP) ^ 2)

                For k = 1 To 1000
                    xii = XI + RDM * (xj - XI)
                    yii = YI + RDM * (yj - YI)
                    zii = zi + RDM * (zj - zi)
                    Call c2D.SetProjectedCoor(ipw, xii, yii, zii, xscr, ysc, zsc, DV, ws)

                    Dim Ds As Double
                    Ds = Math.Sqrt((xscr - XJP) ^ 2 + (ysc - YJP) ^ 2)
                    Dim rd1 As Double
                    rd1 = 1 - (1 - RDM) * Dll / Ds
                    If Math.Abs(rd1 - RDM) < 1E-06 Then
                        RD = RDM
                        Return True

                    End If
                    RDM = rd1
                Next
            End If

        End If
' Reached on an error, on a miss and when 1000 steps did not converge; ANS is still False.
Theend:

        Return ANS
    End Function


    ''' <summary>
    ''' Snaps the click to the first model edge within dM: straight lines, then polyline segments,
    ''' then area edges, then solid edges. Each test goes through FindLineSnapxyz, so x, y move onto
    ''' the projected edge and CX, CY, Cz receive the 3D point. Straight, area and solid edges use
    ''' PointObjects coordinates; polyline control points are converted with
    ''' cSelect.GridCoordinates.
    ''' </summary>
    Public Shared Sub DoSnapToLines(ByRef ipw As Integer, ByRef x As Double, ByRef y As Double, ByRef CX As Double, ByRef CY As Double, ByRef Cz As Double, ByRef dM As Double, ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY)

        Dim i, j, m As Integer
        Dim k As Integer

        Dim xc, yc, zc As Double
        Dim XR As Double
        Dim YR As Double
        Dim zr As Double
        Dim XI As Double
        Dim YI As Double
        Dim zi As Double
        Dim ii As Integer
        Dim JJ As Integer

        SnapFound = True
        ' k holds the coordinate system for polyline points. It is reused as a solid corner index
        ' in the solid loop, after the line loop no longer needs it.
        k = cSapDataStructures.PresentCoordSysBtn
        For i = 1 To cSapDataStructures.NumberLineObjects
            Dim lineObj As DorveVo.SAP2000Form.S_LINEOBJECTS
            lineObj = cSapDataStructures.LineObjects(i)
            If (lineObj.inwindow(ipw)) Then
                If ((lineObj.LineType = 0)) Then
                    ii = lineObj.point(1)
                    Dim pointFirstObj As DorveVo.SAP2000Form.S_POINTOBJECTS
                    Dim pointLastObj As DorveVo.SAP2000Form.S_POINTOBJECTS
                    pointFirstObj = cSapDataStructures.PointObjects(ii)
                    JJ = lineObj.point(2)
                    pointLastObj = cSapDataStructures.PointObjects(JJ)

                    XI = pointFirstObj.x
                    YI = pointFirstObj.y
                    zi = pointFirstObj.z

                    XR = pointLastObj.x
                    YR = pointLastObj.y
                    zr = pointLastObj.z
                    If (FindLineSnapxyz(ipw, x, y, XI, YI, zi, XR, YR, zr, CX, CY, Cz, dM, ws)) Then Exit Sub

                ElseIf (lineObj.LineType = 1) Then

                    ' A polyline with n control points has n - 1 segments, each tested on its own.
                    For m = 1 To lineObj.cpoints - 1

                        xc = lineObj.cpoint(m).x
                        yc = lineObj.cpoint(m).y
                        zc = lineObj.cpoint(m).z

                        cSelect.GridCoordinates(k, xc, yc, zc, XI, YI, zi)
                        xc = lineObj.cpoint(m + 1).x
                        yc = lineObj.cpoint(m + 1).y
                        zc = lineObj.cpoint(m + 1).z
                        cSelect.GridCoordinates(k, xc, yc, zc, XR, YR, zr)
                        If (FindLineSnapxyz(ipw, x, y, XI, YI, zi, XR, YR, zr, CX, CY, Cz, dM, ws)) Then Exit Sub
                    Next

                End If
            End If
        Next i
        For i = 1 To cSapDataStructures.NumberAreaObjects
            Dim areaObj As DorveVo.SAP2000Form.S_AREAOBJECTS
            areaObj = cSapDataStructures.AreaObjects(i)
            If (areaObj.inwindow(ipw)) Then

                For j = 1 To areaObj.numpnts
                    ii = areaObj.point(j)
                    ' The last vertex wraps to vertex 1, so the closing edge is tested too.
                    If j < areaObj.numpnts Then
                        JJ = areaObj.point(j + 1)
                    Else
                        JJ = areaObj.point(1)
                    End If

                    Dim pointFirstObj As DorveVo.SAP2000Form.S_POINTOBJECTS
                    Dim pointLastObj As DorveVo.SAP2000Form.S_POINTOBJECTS
                    pointFirstObj = cSapDataStructures.PointObjects(ii)
                    pointLastObj = cSapDataStructures.PointObjects(JJ)
                    XI = pointFirstObj.x
                    YI = pointFirstObj.y
                    zi = pointFirstObj.z

                    XR = pointLastObj.x
                    YR = pointLastObj.y
                    zr = pointLastObj.z
                    If (FindLineSnapxyz(ipw, x, y, XI, YI, zi, XR, YR, zr, CX, CY, Cz, dM, ws)) Then Exit Sub

                Next
            End If

        Next

        For i = 1 To cSapDataStructures.NumberSolidObjects
            Dim solidObj As DorveVo.SAP2000Form.S_SOLIDOBJECTS
            solidObj = cSapDataStructures.SolidObjects(i)

            If (solidObj.inwindow(ipw)) Then
                ' The same twelve corner pairs as in DoSnapToLineOrthogonal, held here in m and k.
                For j = 1 To 12
                    Select Case (j)
                        Case Is = 1
                            m = 1
                            k = 2
                        Case Is = 2
                            m = 1
                            k = 3
                        Case Is = 3
                            m = 1
                            k = 5
                        Case Is = 4
                            m = 2
                            k = 4
                        Case Is = 5
                            m = 2
                            k = 6
                        Case Is = 6
                            m = 3
                            k = 4
                        Case Is = 7
                            m = 3
                            k = 7
                        Case Is = 8
                            m = 4
                            k = 8
                        Case Is = 9
                            m = 5
                            k = 6
                        Case Is = 10
                            m = 5
                            k = 7
                        Case Is = 11
                            m = 6
                            k = 8
                        Case Is = 12
                            m = 7
                            k = 8
                    End Select

                    ii = solidObj.point(m)
                    JJ = solidObj.point(k)
                    Dim pointFirstSolidObj As DorveVo.SAP2000Form.S_POINTOBJECTS
                    Dim pointLastSolidObj As DorveVo.SAP2000Form.S_POINTOBJECTS
                    pointFirstSolidObj = cSapDataStructures.PointObjects(ii)
                    pointLastSolidObj = cSapDataStructures.PointObjects(JJ)


                    XI = pointFirstSolidObj.x
                    YI = pointFirstSolidObj.y
                    zi = pointFirstSolidObj.z

                    XR = pointLastSolidObj.x
                    YR = pointLastSolidObj.y
                    zr = pointLastSolidObj.z
                    If (FindLineSnapxyz(ipw, x, y, XI, YI, zi, XR, YR, zr, CX, CY, Cz, dM, ws)) Then Exit Sub
                Next
            End If

        Next

        ' Only reached when no edge was close enough.
        SnapFound = False

    End Sub
    ''' <summary>
    ''' Snaps the click to the 3D segment (XI, YI, zi)-(xj, yj, zj) as seen in window ipw and
    ''' returns the 3D point in CX, CY, Cz. Both ends are projected with c2D.SetProjectedCoor, and
    ''' the click is tested against the projected segment with the clamped FindLineSnapClick. x, y
    ''' then move onto that segment, and the 3D point at the matching fraction is interpolated.
    ''' </summary>
    Public Shared Function FindLineSnapxyz(ByRef ipw As Integer, ByRef x As Double, ByRef y As Double, _
                      ByRef XI As Double, ByRef YI As Double, ByRef zi As Double, _
                      ByRef xj As Double, ByRef yj As Double, ByRef zj As Double, _
                      ByRef CX As Double, ByRef CY As Double, ByRef Cz As Double, ByRef dM As Double, _
                      ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY) As Boolean
        ' modify x,y to be on the line if within dM. algorithm  will only move x, y  to first segment clicked not the closest
        Dim c As Double
        Dim dR, DI, DJ As Double

        Dim XIP As Double
        Dim YIP As Double
        Dim ZIP As Double
        Dim XJP As Double
        Dim YJP As Double
        Dim zjp As Double
        Dim rdp As Double

        Dim k As Integer
        Dim ANS As Boolean

        ' Errors in the projection calls jump to Theend, which zeroes the 3D point and returns
        ' False.
        On Error GoTo Theend
        ANS = False
        'project the xi,yi and the xj,yj to  the plane z=ws.Display.planez;
        ''  so line end points are in the plane not in the projection direction

        Call c2D.SetProjectedCoor(ipw, XI, YI, zi, XIP, YIP, ZIP, dR, ws)
        'XIP,YIP is the position in the plane z=ws.Display.planez;  of the projection of the line
        'start  end point
        Call c2D.SetProjectedCoor(ipw, xj, yj, zj, XJP, YJP, zjp, DI, ws)


        If FindLineSnapClick(x, y, XIP, YIP, XJP, YJP, c, rdp, dM) Then

            x = XIP + rdp * (XJP - XIP)
            y = YIP + rdp * (YJP - YIP)
            ' Outside Orthoview 0, or when the snap sits on an end, the screen fraction rdp is
            ' used directly for the 3D point.
            If (ws.Display.Orthoview <> 0) Or rdp < 1E-06 Or (1 - rdp < 1E-06) Then
                CX = XI + rdp * (xj - XI)
                CY = YI + rdp * (yj - YI)
                Cz = zi + rdp * (zj - zi)
                Return True
            End If

            Dim RDM As Double = rdp
            If rdp < 0.5 Then
                Dim Dll As Double
                Dll = Math.Sqrt((x - XIP) ^ 2 + (y - YIP) ^ 2)
                Dim XSC, YSC, zsc As Double
                ' The same fixed-point iteration as in FindLineSnapxyzrd. Each guess is written
                ' straight into CX, CY, Cz, so those hold the final 3D point when it converges.
                For k = 1 To 1000
                    CX = XI + RDM * (xj - XI)
                    CY = YI + RDM * (yj - YI)
                    Cz = zi + RDM * (zj - zi)

                    'find the line segment 3d point and get its projected coordinates
                    Call c2D.SetProjectedCoor(ipw, CX, CY, Cz, XSC, YSC, zsc, DJ, ws)
                    Dim Ds As Double
                    Ds = Math.Sqrt((XSC - XIP) ^ 2 + (YSC - YIP) ^ 2)
                    Dim rd1 As Double
                    ' Example: with Dll 3 and a first guess that projects 2.5 from the start, RDM
                    ' 0.3 becomes 0.3 * 3 / 2.5 = 0.36 for the next step.
                    rd1 = RDM * Dll / Ds
                    If Math.Abs(rd1 - RDM) < 1E-06 Then
                        CX = XI + RDM * (xj - XI)
                        CY = YI + RDM * (yj - YI)
                        Cz = zi + RDM * (zj - zi)
                        Return True

                    End If
                    RDM = rd1
                Next
            Else
                ' For fractions of 0.5 or more, distances are measured from the projected end, as
                ' in FindLineSnapxyzrd.
                Dim Dll As Double
                Dll = Math.Sqrt((x - XJP) ^ 2 + (y - YJP) ^ 2)
                Dim XSC, YSC, zsc As Double
                For k = 1 To 1000

                    CX = XI + RDM * (xj - XI)
                    CY = YI + RDM * (yj - YI)
                    Cz = zi + RDM * (zj - zi)
                    Call c2D.SetProjectedCoor(ipw, CX, CY, Cz, XSC, YSC, zsc, DJ, ws)

                    Dim Ds As Double
                    Ds = Math.Sqrt((XSC - XJP) ^ 2 + (YSC - YJP) ^ 2)
                    Dim rd1 As Double
                    ' From the end side the remaining part is rescaled instead. Example: remaining
                    ' part 0.2, Dll 2 and Ds 2.5 give 1 - 0.2 * 2 / 2.5 = 0.84.
                    rd1 = 1 - (1 - RDM) * Dll / Ds
                    If Math.Abs(rd1 - RDM) < 1E-06 Then
                        CX = XI + RDM * (xj - XI)
                        CY = YI + RDM * (yj - YI)
                        Cz = zi + RDM * (zj - zi)
                        Return True

                    End If
                    RDM = rd1
                Next
            End If

        End If
' Also reached after a miss by FindLineSnapClick, so every False result comes with CX, CY, Cz = 0.
Theend:
        CX = 0
        CY = 0
        Cz = 0
        Return ANS
    End Function

    ''' <summary>
    ''' Orthoview 0 only: snaps to the points where straight lines cross a guide Z level. For each
    ''' straight line in the window, and each level strictly between its two end elevations, the
    ''' crossing is interpolated in 3D and tested with FindPointSnapxyz. The first crossing within
    ''' dM wins.
    ''' </summary>
    Private Shared Sub DoSnapToLineGridIntersection3D _
(ByRef ipw As Integer, ByRef x As Double, ByRef y As Double, _
    ByRef CX As Double, ByRef CY As Double, ByRef Cz As Double, ByRef dM As Double, ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY)


        Dim iapp As Integer

        Dim tGuidez As Integer
        Dim zgi As Double

        Dim j As Integer
        Dim pj As Integer
        Dim u As Double


        ' Cleared first because the Orthoview check below can return before any search.
        SnapFound = False
        If ws.Display.Orthoview <> 0 Then Exit Sub

        SnapFound = True
        For j = 1 To cSapDataStructures.NumberLineObjects
            Dim lineObj As DorveVo.SAP2000Form.S_LINEOBJECTS
            lineObj = cSapDataStructures.LineObjects(j)
            If (lineObj.inwindow(ipw) And (lineObj.LineType = 0)) Then
                pj = lineObj.point(1)
                Dim pointFirstObj As DorveVo.SAP2000Form.S_POINTOBJECTS
                Dim pointLastObj As DorveVo.SAP2000Form.S_POINTOBJECTS
                pointFirstObj = cSapDataStructures.PointObjects(pj)
                iapp = lineObj.point(2)
                pointLastObj = cSapDataStructures.PointObjects(iapp)

                Dim zip As Double
                Dim zjp As Double

                zip = pointFirstObj.z
                zjp = pointLastObj.z
                For tGuidez = 1 To cSapDataStructures.TGLZ
                    zgi = cSapDataStructures.GuideZ(tGuidez).Ordinate

                    ' The strict tests skip levels equal to an end's elevation and every
                    ' horizontal line, so zjp - zip is never 0 in the division.
                    If (zip < zgi And zjp > zgi) Or (zip > zgi And zjp < zgi) Then
                        ' Example: ends at z 0 and 10 with a guide level at 4 give u 0.4, so the
                        ' crossing is 40 percent of the way along the line in X and Y as well.
                        u = (zgi - zip) / (zjp - zip)
                        CX = pointFirstObj.x + u * (pointLastObj.x - pointFirstObj.x)
                        CY = pointFirstObj.y + u * (pointLastObj.y - pointFirstObj.y)
                        Cz = pointFirstObj.z + u * (pointLastObj.z - pointFirstObj.z)
                        If (FindPointSnapxyz(ipw, CX, CY, Cz, x, y, dM, ws)) Then Exit Sub

                    End If

                Next

            End If

        Next
        SnapFound = False

    End Sub
    ''' <summary>
    ''' For views other than Orthoview 0, finds a point near the click where two drawn edges cross.
    ''' Each line segment or area edge the click is near is paired with later lines, area edges,
    ''' grid lines (Orthoview 3) and developed and guide Z lines (Orthoview 4). The crossing must
    ''' itself lie within dM of the click, and x, y move to it. Lines are paired with areas only
    ''' from the line side, and areas only with later areas.
    ''' </summary>
    Public Shared Sub DoSnapToLineIntersection(ByRef ipw As Integer, ByRef x As Double, ByRef y As Double, ByRef dM As Double, ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY)

        Dim XNewx As Double
        Dim YNewy As Double
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim jp As Integer
        Dim pr As Integer
        Dim pj2 As Integer
        Dim pj1 As Integer
        Dim pu As Integer
        Dim NumLines As Integer
        Dim NumAreas As Integer

        Dim CC As Double
        Dim DR1 As Double
        Dim DRR1 As Double
        Dim W2 As Double
        Dim w As Double
        Dim v As Double
        Dim V2 As Double

        Dim XI As Double
        Dim YI As Double
        Dim zi As Double

        Dim vv As Double
        Dim xGridJ As Double
        Dim yGridJ As Double
        Dim zGridJ As Double

        Dim xii1 As Double
        Dim yii1 As Double
        Dim zii1 As Double
        Dim XJJ1 As Double
        Dim YJJ1 As Double
        Dim zjj1 As Double

        Dim XII As Double
        Dim YII As Double
        Dim ZII As Double

        Dim XJJ As Double
        Dim YJJ As Double
        Dim ZJJ As Double
        Dim j1 As Integer

        Dim u As Integer
        Dim pc As Integer
        Dim guide As DorveVo.SAP2000Form.S_GUIDE

        If ws.Display.Orthoview = 0 Then Exit Sub
        pc = cSapDataStructures.PresentCoordSystem
        NumLines = cSapDataStructures.NumberLineObjects
        NumAreas = cSapDataStructures.NumberAreaObjects
        SnapFound = True
        For i = 1 To cSapDataStructures.NumberLineObjects
            Dim lineObj As DorveVo.SAP2000Form.S_LINEOBJECTS
            lineObj = cSapDataStructures.LineObjects(i)

            If (lineObj.inwindow(ipw)) Then
                ' Straight lines give one segment, polylines cpoints - 1 segments, and any other
                ' line type none.
                If ((lineObj.LineType) = 0) Then
                    pj1 = 1
                ElseIf (lineObj.LineType = 1) Then
                    pj1 = lineObj.cpoints - 1
                Else
                    pj1 = 0
                End If

                For j = 1 To pj1

                    ' Polyline points are converted to the present coordinate system and
                    ' projected; straight lines use the stored window coordinates from x3d/y3d.
                    If (lineObj.LineType = 1) Then
                        XI = lineObj.cpoint(j).x
                        YI = lineObj.cpoint(j).y
                        zi = lineObj.cpoint(j).z
                        cSelect.GridCoordinates(pc, XI, YI, zi, XNewx, YNewy, vv)
                        c2D.SetProjectedCoor(ipw, XNewx, YNewy, vv, XII, YII, ZII, DR1, ws)

                        XI = lineObj.cpoint(j + 1).x
                        YI = lineObj.cpoint(j + 1).y
                        zi = lineObj.cpoint(j + 1).z
                        cSelect.GridCoordinates(pc, XI, YI, zi, xGridJ, yGridJ, zGridJ)
                        c2D.SetProjectedCoor(ipw, xGridJ, yGridJ, zGridJ, XJJ, YJJ, ZJJ, W2, ws)
                    Else
                        XII = cSapDataStructures.x3d(ipw, lineObj.point(1))
                        YII = cSapDataStructures.y3d(ipw, lineObj.point(1))

                        XJJ = cSapDataStructures.x3d(ipw, lineObj.point(2))
                        YJJ = cSapDataStructures.y3d(ipw, lineObj.point(2))

                    End If

                    ' The partners of a segment are searched only when the click is near that
                    ' segment.
                    If (FindLineSnapClick(x, y, XII, YII, XJJ, YJJ, CC, v, dM)) Then

                        'have i snap to line j.
                        'now snap i line to all other lines j1 to num
                        For j1 = i + 1 To NumLines

                            Dim lineObj2 As DorveVo.SAP2000Form.S_LINEOBJECTS
                            lineObj2 = cSapDataStructures.LineObjects(j1)
                            If (lineObj2.inwindow(ipw)) Then
                                If ((lineObj2.LineType) = 0) Then
                                    pu = 1
                                ElseIf (lineObj2.LineType = 1) Then
                                    pu = lineObj2.cpoints - 1
                                Else
                                    pu = 0
                                End If

                                For u = 1 To pu

                                    If (lineObj2.LineType = 1) Then
                                        XI = lineObj2.cpoint(u).x
                                        YI = lineObj2.cpoint(u).y
                                        zi = lineObj2.cpoint(u).z
                                        cSelect.GridCoordinates(pc, XI, YI, zi, XNewx, YNewy, vv)

                                        Call c2D.SetProjectedCoor(ipw, XNewx, YNewy, vv, xii1, yii1, zii1, DRR1, ws)

                                        XI = lineObj2.cpoint(u + 1).x
                                        YI = lineObj2.cpoint(u + 1).y
                                        zi = lineObj2.cpoint(u + 1).z
                                        cSelect.GridCoordinates(pc, XI, YI, zi, xGridJ, yGridJ, zGridJ)

                                        Call c2D.SetProjectedCoor(ipw, xGridJ, yGridJ, zGridJ, XJJ1, YJJ1, zjj1, w, ws)
                                    Else
                                        xii1 = cSapDataStructures.x3d(ipw, lineObj2.point(1))
                                        yii1 = cSapDataStructures.y3d(ipw, lineObj2.point(1))

                                        XJJ1 = cSapDataStructures.x3d(ipw, lineObj2.point(2))
                                        YJJ1 = cSapDataStructures.y3d(ipw, lineObj2.point(2))

                                    End If
                                    ' Both segments must be near the click. FindLineLineIntSnap
                                    ' moves x, y only if the crossing of the two infinite lines is
                                    ' within dM; otherwise the search goes on.
                                    If FindLineSnapClick(x, y, xii1, yii1, XJJ1, YJJ1, CC, V2, dM) AndAlso FindLineLineIntSnap(ipw, x, y, XII, YII, XJJ, YJJ, xii1, yii1, XJJ1, YJJ1, dM) Then Exit Sub
                                Next u

                            End If

                        Next j1

                        'now snap i line to the edges of the area objects
                        For j1 = 1 To NumAreas
                            Dim areaObj As DorveVo.SAP2000Form.S_AREAOBJECTS
                            areaObj = cSapDataStructures.AreaObjects(j1)
                            If (areaObj.inwindow(ipw)) Then
                                For jp = 1 To areaObj.numpnts
                                    xii1 = cSapDataStructures.x3d(ipw, areaObj.point(jp))
                                    yii1 = cSapDataStructures.y3d(ipw, areaObj.point(jp))
                                    If (jp < areaObj.numpnts) Then
                                        XJJ1 = cSapDataStructures.x3d(ipw, areaObj.point(jp + 1))
                                        YJJ1 = cSapDataStructures.y3d(ipw, areaObj.point(jp + 1))
                                    Else
                                        XJJ1 = cSapDataStructures.x3d(ipw, areaObj.point(1))
                                        YJJ1 = cSapDataStructures.y3d(ipw, areaObj.point(1))
                                    End If
                                    If FindLineSnapClick(x, y, xii1, yii1, XJJ1, YJJ1, CC, V2, dM) AndAlso FindLineLineIntSnap(ipw, x, y, XII, YII, XJJ, YJJ, xii1, yii1, XJJ1, YJJ1, dM) Then Exit Sub
                                Next jp
                            End If
                        Next j1

                        'grid lines
                        If ws.Display.Orthoview = 3 Then
                            ' Grid lines are plane segments from (x1, y1) to (x2, y2) and are used
                            ' only in Orthoview 3.
                            For j1 = 1 To ws.NumberGridLines
                                If ws.Grids(j1).inwindow Then
                                    xii1 = ws.Grids(j1).x1
                                    yii1 = ws.Grids(j1).y1
                                    XJJ1 = ws.Grids(j1).x2
                                    YJJ1 = ws.Grids(j1).y2
                                    If FindLineSnapClick(x, y, xii1, yii1, XJJ1, YJJ1, CC, V2, dM) AndAlso FindLineLineIntSnap(ipw, x, y, XII, YII, XJJ, YJJ, xii1, yii1, XJJ1, YJJ1, dM) Then Exit Sub
                                End If
                            Next j1
                        End If

                        'developed lines and guide lines
                        If ws.Display.Orthoview = 4 Then
                            ' In Orthoview 4, developed lines are vertical across the view height
                            ' and guide Z levels horizontal across its width.
                            For j1 = 1 To ws.NumberAllDevelopedLines
                                xii1 = ws.AllDevelopedLines(j1).Ordinate
                                XJJ1 = ws.AllDevelopedLines(j1).Ordinate
                                yii1 = ws.Display.Ysmin
                                YJJ1 = ws.Display.Ysmax
                                If FindLineSnapClick(x, y, xii1, yii1, XJJ1, YJJ1, CC, V2, dM) AndAlso FindLineLineIntSnap(ipw, x, y, XII, YII, XJJ, YJJ, xii1, yii1, XJJ1, YJJ1, dM) Then Exit Sub
                            Next j1

                            For j1 = 1 To cSapDataStructures.TGLZ
                                guide = cSapDataStructures.GuideZ(j1)
                                xii1 = ws.Display.Xsmin
                                XJJ1 = ws.Display.Xsmax
                                yii1 = guide.Ordinate
                                YJJ1 = guide.Ordinate
                                If FindLineSnapClick(x, y, xii1, yii1, XJJ1, YJJ1, CC, V2, dM) AndAlso FindLineLineIntSnap(ipw, x, y, XII, YII, XJJ, YJJ, xii1, yii1, XJJ1, YJJ1, dM) Then Exit Sub
                            Next j1
                        End If

                    End If

                Next j
            End If
        Next i

        'edges of the area objects
        For i = 1 To NumAreas
            Dim areaObj1 As DorveVo.SAP2000Form.S_AREAOBJECTS
            areaObj1 = cSapDataStructures.AreaObjects(i)
            If (areaObj1.inwindow(ipw)) Then
                For k = 1 To areaObj1.numpnts
                    pr = areaObj1.point(k)
                    ' pj2 defaults to point 1 and is replaced by the next vertex unless k is the
                    ' last, which closes the polygon.
                    pj2 = areaObj1.point(1)
                    If (k < areaObj1.numpnts) Then
                        pj2 = areaObj1.point(k + 1)
                    End If

                    XII = cSapDataStructures.x3d(ipw, pr)
                    YII = cSapDataStructures.y3d(ipw, pr)
                    XJJ = cSapDataStructures.x3d(ipw, pj2)
                    YJJ = cSapDataStructures.y3d(ipw, pj2)

                    If (FindLineSnapClick(x, y, XII, YII, XJJ, YJJ, CC, v, dM)) Then

                        ' Areas are paired only with later areas; line-area crossings were already
                        ' tried from the line side above.
                        For j1 = i + 1 To NumAreas
                            Dim areaObj2 As DorveVo.SAP2000Form.S_AREAOBJECTS
                            areaObj2 = cSapDataStructures.AreaObjects(j1)
                            If (areaObj2.inwindow(ipw)) Then
                                For jp = 1 To areaObj2.numpnts
                                    xii1 = cSapDataStructures.x3d(ipw, areaObj2.point(jp))
                                    yii1 = cSapDataStructures.y3d(ipw, areaObj2.point(jp))
                                    If (jp < areaObj2.numpnts) Then
                                        XJJ1 = cSapDataStructures.x3d(ipw, areaObj2.point(jp + 1))
                                        YJJ1 = cSapDataStructures.y3d(ipw, areaObj2.point(jp + 1))
                                    Else
                                        XJJ1 = cSapDataStructures.x3d(ipw, areaObj2.point(1))
                                        YJJ1 = cSapDataStructures.y3d(ipw, areaObj2.point(1))
                                    End If
                                    If FindLineSnapClick(x, y, xii1, yii1, XJJ1, YJJ1, CC, V2, dM) AndAlso FindLineLineIntSnap(ipw, x, y, XII, YII, XJJ, YJJ, xii1, yii1, XJJ1, YJJ1, dM) Then Exit Sub
                                Next jp
                            End If
                        Next j1

                        If ws.Display.Orthoview = 3 Then
                            For j1 = 1 To ws.NumberGridLines
                                If ws.Grids(j1).inwindow Then
                                    xii1 = ws.Grids(j1).x1
                                    yii1 = ws.Grids(j1).y1
                                    XJJ1 = ws.Grids(j1).x2
                                    YJJ1 = ws.Grids(j1).y2
                                    If FindLineSnapClick(x, y, xii1, yii1, XJJ1, YJJ1, CC, V2, dM) AndAlso FindLineLineIntSnap(ipw, x, y, XII, YII, XJJ, YJJ, xii1, yii1, XJJ1, YJJ1, dM) Then Exit Sub
                                End If
                            Next j1
                        End If

                        If ws.Display.Orthoview = 4 Then
                            For j1 = 1 To ws.NumberAllDevelopedLines
                                xii1 = ws.AllDevelopedLines(j1).Ordinate
                                XJJ1 = ws.AllDevelopedLines(j1).Ordinate
                                yii1 = ws.Display.Ysmin
                                YJJ1 = ws.Display.Ysmax
                                If FindLineSnapClick(x, y, xii1, yii1, XJJ1, YJJ1, CC, V2, dM) AndAlso FindLineLineIntSnap(ipw, x, y, XII, YII, XJJ, YJJ, xii1, yii1, XJJ1, YJJ1, dM) Then Exit Sub
                            Next j1

                            For j1 = 1 To cSapDataStructures.TGLZ
                                guide = cSapDataStructures.GuideZ(j1)
                                xii1 = ws.Display.Xsmin
                                XJJ1 = ws.Display.Xsmax
                                yii1 = guide.Ordinate
                                YJJ1 = guide.Ordinate
                                If FindLineSnapClick(x, y, xii1, yii1, XJJ1, YJJ1, CC, V2, dM) AndAlso FindLineLineIntSnap(ipw, x, y, XII, YII, XJJ, YJJ, xii1, yii1, XJJ1, YJJ1, dM) Then Exit Sub
                            Next j1
                        End If

                    End If
                Next k
            End If
        Next i

        ' No pair crossed near the click.
        SnapFound = False
    End Sub
    ''' <summary>
    ''' Intersects the infinite lines through (xir, yir)-(xjr, yjr) and (xirr, yirr)-(xjrr, yjrr)
    ''' with xMath.FindIntersectionPoint. The crossing is accepted only if it lies within DM of (x,
    ''' y), which then moves onto it. U is used as the fraction along the first line. When
    ''' FindIntersectionPoint returns False nothing moves.
    ''' </summary>
    Public Shared Function FindLineLineIntSnap(ByRef ipw As Integer, ByRef x As Double, ByRef y As Double, ByRef xir As Double, ByRef yir As Double, ByRef xjr As Double, ByRef yjr As Double, ByRef xirr As Double, ByRef yirr As Double, ByRef xjrr As Double, ByRef yjrr As Double, ByVal DM As Double) As Boolean
        'this function will find the intersection point of the line clicked with
        'another line

        Dim U As Double
        Dim V As Double
        Dim XNew As Double 'ANS
        Dim YNew As Double ' ANSY
        Dim ANS As Boolean

        ANS = False

        If (xMath.FindIntersectionPoint(xir, yir, xjr, yjr, xirr, yirr, xjrr, yjrr, U, V)) Then

            'Xnew=X on 1,2 line Ynew =Y on 1,2 line
            XNew = xir + U * (xjr - xir)
            YNew = yir + U * (yjr - yir)

            'does snap pt 2 coincide with click point
            If ((XNew - x) ^ 2 + (YNew - y) ^ 2 > DM * DM) Then GoTo snap4exit
            ' Distances are compared squared. Example: crossing (5, 5), click (5.2, 5.1) and DM
            ' 0.5 give 0.04 + 0.01 = 0.05, which is not above 0.25, so the click moves to (5, 5).
            x = XNew
            y = YNew
            ANS = True


        End If

snap4exit:

        Return ANS

    End Function

    ''' <summary>
    ''' Snaps to the inner control points of lines of LineType 1 or 2, leaving out each line's first
    ''' and last control point. Each point is converted to the present coordinate system into CX,
    ''' CY, Cz, and its projection is tested with FindPointSnapxyz. The first point within dM wins.
    ''' </summary>
    Private Shared Sub DoSnapToIntermediatePoints(ByRef ipw As Integer, ByRef x As Double, ByRef y As Double, ByRef CX As Double, ByRef CY As Double, ByRef Cz As Double, ByRef dM As Double, ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY)

        Dim i As Integer
        Dim pj As Integer

        Dim XI As Double
        Dim YI As Double
        Dim zi As Double

        SnapFound = True

        For i = 1 To cSapDataStructures.NumberLineObjects
            Dim lineObj As DorveVo.SAP2000Form.S_LINEOBJECTS
            lineObj = cSapDataStructures.LineObjects(i)
            If (lineObj.inwindow(ipw) And (lineObj.LineType = 1 Or lineObj.LineType = 2)) Then
                ' A line with 2 or fewer control points gives an empty loop.
                For pj = 2 To lineObj.cpoints - 1
                    XI = lineObj.cpoint(pj).x
                    YI = lineObj.cpoint(pj).y
                    zi = lineObj.cpoint(pj).z

                    cSelect.GridCoordinates(cSapDataStructures.PresentCoordSystem, XI, YI, zi, CX, CY, Cz)
                    If (FindPointSnapxyz(ipw, CX, CY, Cz, x, y, dM, ws)) Then Exit Sub
                Next pj
            End If
        Next i

        ' On a miss CX, CY, Cz keep the last point tried; DoSnap zeroes them when nothing is
        ' found.
        SnapFound = False

    End Sub
    ''' <summary>
    ''' Snaps to the middle of straight lines, area edges (closing edge included) and the twelve
    ''' solid edges; the first hit wins. It reads the Coord arrays of lines, areas, solids and
    ''' points, averages the two ends into CX, CY, Cz and tests the projection with
    ''' FindPointSnapxyz.
    ''' </summary>
    Public Shared Sub DoSnapToMidPoint(ByRef ipw As Integer, ByRef x As Double, ByRef y As Double, ByRef CX As Double, ByRef CY As Double, ByRef Cz As Double, ByRef dM As Double, ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY)

        SnapFound = True

        Dim i As Integer
        Dim j As Integer
        Dim pj As Integer
        Dim pr As Integer

        Dim jx As Integer
        Dim mx As Integer

        For i = 1 To cSapDataStructures.NumberLineObjects
            Dim lineObj As DorveVo.SAP2000Form.S_LINEOBJECTS
            lineObj = cSapDataStructures.LineObjectsCoord(i)
            If (lineObj.inwindow(ipw) And lineObj.LineType = 0) Then
                pj = lineObj.point(1)
                pr = lineObj.point(2)
                Dim pointFirstObj As DorveVo.SAP2000Form.S_POINTOBJECTS
                Dim pointLastObj As DorveVo.SAP2000Form.S_POINTOBJECTS

                pointFirstObj = cSapDataStructures.PointObjectsCoord(pj)
                pointLastObj = cSapDataStructures.PointObjectsCoord(pr)

                ' Example: ends (0, 0, 0) and (6, 2, 4) give the mid point (3, 1, 2).
                CX = (pointFirstObj.x + pointLastObj.x) / 2
                CY = (pointFirstObj.y + pointLastObj.y) / 2
                Cz = (pointFirstObj.z + pointLastObj.z) / 2
                If (FindPointSnapxyz(ipw, CX, CY, Cz, x, y, dM, ws)) Then Exit Sub
            End If

        Next i

        For i = 1 To cSapDataStructures.NumberAreaObjects
            Dim areaObj As DorveVo.SAP2000Form.S_AREAOBJECTS
            areaObj = cSapDataStructures.AreaObjectsCoord(i)
            If (areaObj.inwindow(ipw)) Then
                For jx = 1 To areaObj.numpnts
                    pj = areaObj.point(jx)
                    If (jx < areaObj.numpnts) Then
                        pr = areaObj.point(jx + 1)
                    Else
                        pr = areaObj.point(1)
                    End If

                    Dim pointFirstObj As DorveVo.SAP2000Form.S_POINTOBJECTS
                    Dim pointLastObj As DorveVo.SAP2000Form.S_POINTOBJECTS

                    pointFirstObj = cSapDataStructures.PointObjectsCoord(pj)
                    pointLastObj = cSapDataStructures.PointObjectsCoord(pr)

                    CX = (pointFirstObj.x + pointLastObj.x) / 2
                    CY = (pointFirstObj.y + pointLastObj.y) / 2
                    Cz = (pointFirstObj.z + pointLastObj.z) / 2
                    If (FindPointSnapxyz(ipw, CX, CY, Cz, x, y, dM, ws)) Then Exit Sub
                Next jx
            End If
        Next i

        For i = 1 To cSapDataStructures.NumberSolidObjects
            Dim solidObj As DorveVo.SAP2000Form.S_SOLIDOBJECTS
            solidObj = cSapDataStructures.SolidObjectsCoord(i)
            If (solidObj.inwindow(ipw)) Then
                ' The same twelve corner pairs as in DoSnapToLineOrthogonal, held here in mx and
                ' jx.
                For j = 1 To 12

                    Select Case (j)
                        Case Is = 1
                            mx = 1
                            jx = 2
                        Case Is = 2
                            mx = 1
                            jx = 3
                        Case Is = 3
                            mx = 1

                            jx = 5
                        Case Is = 4
                            mx = 2

                            jx = 4
                        Case Is = 5
                            mx = 2

                            jx = 6
                        Case Is = 6
                            mx = 3

                            jx = 4
                        Case Is = 7
                            mx = 3

                            jx = 7
                        Case Is = 8
                            mx = 4

                            jx = 8
                        Case Is = 9
                            mx = 5

                            jx = 6
                        Case Is = 10
                            mx = 5

                            jx = 7
                        Case Is = 11
                            mx = 6

                            jx = 8
                        Case Is = 12
                            mx = 7

                            jx = 8
                    End Select

                    pj = solidObj.point(mx)
                    pr = solidObj.point(jx)
                    Dim pointFirstSolidObj As DorveVo.SAP2000Form.S_POINTOBJECTS
                    Dim pointLastSolidObj As DorveVo.SAP2000Form.S_POINTOBJECTS

                    pointFirstSolidObj = cSapDataStructures.PointObjectsCoord(pj)
                    pointLastSolidObj = cSapDataStructures.PointObjectsCoord(pr)

                    CX = (pointFirstSolidObj.x + pointLastSolidObj.x) / 2
                    CY = (pointFirstSolidObj.y + pointLastSolidObj.y) / 2
                    Cz = (pointFirstSolidObj.z + pointLastSolidObj.z) / 2
                    If (FindPointSnapxyz(ipw, CX, CY, Cz, x, y, dM, ws)) Then Exit Sub

                Next j
            End If
        Next i

        ' CX, CY, Cz hold the last mid point tried; DoSnap zeroes them when nothing is found.
        SnapFound = False

    End Sub


    Public Shared Sub DoSnapShow(ByRef pw As Integer, ByRef x As Double, ByRef y As Double, ByRef SnapType As String, Optional ByRef Alignment As Short = 2)

    End Sub
    Public Shared Sub DoSnapShowMore(ByRef pw As Integer, ByRef x As Double, ByRef y As Double, ByRef SnapType As String)

    End Sub
    ''' <summary>
    ''' Unlike the other point snaps, finds the nearest point object within dM rather than the
    ''' first. Each candidate is tested on the copies tx, ty, so the click does not move between
    ''' candidates. The best point then sets xx, yy, zz and its window coordinates into x, y.
    ''' SnapFound is set True on a hit but never cleared here.
    ''' </summary>
    Public Shared Sub DoSnap3dPoint(ByRef ipw As Integer, ByRef x As Double, ByRef y As Double, _
  ByRef xx As Double, ByRef yy As Double, ByRef zz As Double, ByRef dM As Double)

        Dim D As Double
        Dim d1 As Double

        Dim i As Integer
        Dim pn As Integer
        Dim pnx As Integer
        Dim tx, ty As Double
        pnx = 0
        D = 0
        For i = 1 To cSapDataStructures.NumberPointObjects
            Dim point As DorveVo.SAP2000Form.S_POINTOBJECTS
            point = cSapDataStructures.PointObjects(i)
            If (point.inwindow(ipw)) Then

                pn = i
                tx = x
                ty = y

                If (FindPointSnapr(ipw, pn, tx, ty, xx, yy, zz, dM, d1)) Then


                    ' pnx 0 means no candidate yet, so the first hit is taken at any distance.
                    ' Later hits replace it only if strictly closer, so on a tie the lower index
                    ' stays.
                    If (D > d1) Or (pnx = 0) Then
                        D = d1
                        pnx = i
                    End If
                End If
            End If

        Next i
        If (pnx > 0) Then
            Dim pointFirstObj As DorveVo.SAP2000Form.S_POINTOBJECTS
            pointFirstObj = cSapDataStructures.PointObjects(pnx)

            xx = pointFirstObj.x
            yy = pointFirstObj.y
            zz = pointFirstObj.z
            x = cSapDataStructures.x3d(ipw, pnx)
            y = cSapDataStructures.y3d(ipw, pnx)
            SnapFound = True

        End If


    End Sub
    ''' <summary>
    ''' Snaps to the first point within dM that belongs to an object in the window, in the order
    ''' line ends, area corners, all 8 solid corners and nonlinear link ends. FindPointSnapr does
    ''' the test, so x, y move to the point's window position and CX, CY, Cz get its stored
    ''' coordinates.
    ''' </summary>
    Public Shared Sub DoSnapToEndPoint(ByRef ipw As Integer, ByRef x As Double, ByRef y As Double, ByRef CX As Double, ByRef CY As Double, ByRef Cz As Double, ByRef dM As Double)

        Dim u As Double
        Dim i As Integer
        Dim pj As Integer
        Dim jx As Integer


        Dim mx As Integer
        Dim j1 As Integer


        SnapFound = True
        For i = 1 To cSapDataStructures.NumberLineObjects
            Dim lineObject As DorveVo.SAP2000Form.S_LINEOBJECTS
            lineObject = cSapDataStructures.LineObjects(i)
            If (lineObject.inwindow(ipw)) Then
                ' Lines of every LineType are tested at point(1) and point(2).
                pj = lineObject.point(1)
                Dim param As Boolean
                param = FindPointSnapr(ipw, pj, x, y, CX, CY, Cz, dM, u)
                If (param) Then
                    Exit Sub
                End If

                pj = lineObject.point(2)
                param = FindPointSnapr(ipw, pj, x, y, CX, CY, Cz, dM, u)

                If (param) Then
                    Exit Sub
                End If

            End If
        Next i

        For i = 1 To cSapDataStructures.NumberAreaObjects
            Dim areaObject As DorveVo.SAP2000Form.S_AREAOBJECTS
            areaObject = cSapDataStructures.AreaObjects(i)

            If (areaObject.inwindow(ipw)) Then
                For jx = 1 To areaObject.numpnts
                    pj = areaObject.point(jx)
                    If (FindPointSnapr(ipw, pj, x, y, CX, CY, Cz, dM, u)) Then
                        Exit Sub
                    End If
                Next jx
            End If

        Next i

        For i = 1 To cSapDataStructures.NumberSolidObjects
            Dim solidObject As DorveVo.SAP2000Form.S_SOLIDOBJECTS
            solidObject = cSapDataStructures.SolidObjects(i)

            If (solidObject.inwindow(ipw)) Then
                For mx = 1 To 8
                    pj = solidObject.point(mx)
                    If (FindPointSnapr(ipw, pj, x, y, CX, CY, Cz, dM, u)) Then
                        Exit Sub
                    End If
                Next mx

            End If

        Next i

        For i = 1 To cSapDataStructures.NumberNLLinkObjects
            Dim nonlinkObj As DorveVo.SAP2000Form.S_NLLINKOBJECTS
            nonlinkObj = cSapDataStructures.NLLinkObjects(i)

            If (nonlinkObj.inwindow(ipw)) Then
                For j1 = 1 To 2
                    pj = nonlinkObj.point(j1)
                    If (FindPointSnapr(ipw, pj, x, y, CX, CY, Cz, dM, u)) Then

                        Exit Sub
                    End If
                Next j1
            End If

        Next i
        SnapFound = False
        Exit Sub

    End Sub

    ''' <summary>
    ''' Tests point object r by comparing its window coordinates from x3d/y3d with (x, y) and always
    ''' returning the distance in dis. When the distance is no more than dM, the click moves to the
    ''' point and CX, CY, Cz receive the object's stored coordinates. A miss returns False through
    ''' Exit Function and leaves x, y and CX, CY, Cz unchanged.
    ''' </summary>
    Public Shared Function FindPointSnapr(ByRef ipw As Integer, ByRef r As Integer, ByRef x As Double, ByRef y As Double, ByRef CX As Double, ByRef CY As Double, ByRef Cz As Double, ByRef dM As Double, ByRef dis As Double) As Boolean

        Dim xr As Double
        Dim yr As Double
        Dim snappt As Boolean
        snappt = False
        xr = cSapDataStructures.x3d(ipw, r)
        yr = cSapDataStructures.y3d(ipw, r)
        ' Example: a point at (3, 4) and a click at (3.3, 4.4) give dis 0.5, which snaps for dM
        ' 0.5 but not for 0.4.
        dis = Sqrt((xr - x) ^ 2 + (yr - y) ^ 2)
        If (dis > dM) Then Exit Function
        x = xr
        y = yr
        Dim pointFirstObj As DorveVo.SAP2000Form.S_POINTOBJECTS
        ' The 3D output comes from PointObjects, so CX, CY, Cz are model coordinates while x, y
        ' are window ones.
        pointFirstObj = cSapDataStructures.PointObjects(r)
        CX = pointFirstObj.x
        CY = pointFirstObj.y
        Cz = pointFirstObj.z

        snappt = True


        Return snappt
    End Function
    ''' <summary>
    ''' Snaps to the first point object in the window within dM, in index order, whatever objects
    ''' use it.
    ''' </summary>
    Public Shared Sub DoSnapToColumn(ByRef ipw As Integer, ByRef x As Double, ByRef y As Double, ByRef CX As Double, ByRef CY As Double, ByRef Cz As Double, ByRef dM As Double)

        Dim C(2) As Integer 'approximating the column
        Dim r As Integer
        Dim j As Integer
        Dim u As Double


        SnapFound = True

        For j = 1 To cSapDataStructures.NumberPointObjects
            Dim pointObj As DorveVo.SAP2000Form.S_POINTOBJECTS
            pointObj = cSapDataStructures.PointObjects(j)
            If (pointObj.inwindow(ipw)) Then
                r = j
                If (FindPointSnapr(ipw, r, x, y, CX, CY, Cz, dM, u)) Then

                    Exit Sub
                End If

            End If

        Next

        SnapFound = False

    End Sub
    ''' <summary>
    ''' A 2D point test with no projection: moves (x, y) to (xx, yy) when they are no more than dM
    ''' apart.
    ''' </summary>
    Public Shared Function FindPointSnapxy(ByRef ipw As Integer, _
    ByRef xx As Double, ByRef yy As Double, ByRef x As Double, ByRef y As Double, ByRef dM As Double) As Boolean

        Dim dist As Double
        Dim snappt As Boolean
        snappt = False

        dist = Sqrt((xx - x) ^ 2 + (yy - y) ^ 2)
        ' A distance exactly equal to dM still snaps.
        If (dist > dM) Then
            Return snappt
        End If
        x = xx
        y = yy
        snappt = True

        Return snappt

    End Function
    ''' <summary>
    ''' Projects the 3D point (x1, y1, z1) into window ipw and moves the click (x, y) onto the
    ''' projection when it lies within dM. The 3D point is not changed, so callers keep it in CX,
    ''' CY, Cz.
    ''' </summary>
    Public Shared Function FindPointSnapxyz(ByRef ipw As Integer, _
    ByRef x1 As Double, ByRef y1 As Double, _
    ByRef z1 As Double, ByRef x As Double, ByRef y As Double, ByRef dM As Double, _
            ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY) As Boolean
        ' move x,y to the projected point if within dM (delta mouse allowed)

        Dim dr As Double
        Dim RES As Double

        Dim snappt As Boolean
        Dim XX1 As Double, YY1 As Double, zz1 As Double
        snappt = False


        Call c2D.SetProjectedCoor(ipw, x1, y1, z1, XX1, YY1, zz1, RES, ws)
        dr = Sqrt((XX1 - x) ^ 2 + (YY1 - y) ^ 2)
        If dr > dM Then
            Return snappt
        End If

        x = XX1
        y = YY1
        snappt = True
        Return snappt
    End Function

    ''' <summary>
    ''' Snaps to grid-system points for the window's view and returns ref 1 when the point came from
    ''' a reference line. Orthoview 0 tests 3D grid points, then each visible reference line at each
    ''' guide Z level; Orthoview 3 tests grid and reference points on the display plane. Orthoview 4
    ''' tests projected grid points, then crossings of developed lines with guide Z levels. Each
    ''' search stops at its first hit, and other views report no snap.
    ''' </summary>
    Public Shared Sub DoSnapToGridIntersection(ByRef ipw As Integer, ByRef x As Double, _
       ByRef y As Double, ByRef CX As Double, ByRef CY As Double, ByRef Cz As Double, ByRef ref As Integer, ByRef dM As Double, _
       ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY)

        Dim i As Integer
        Dim j As Integer
        Dim p As Integer
        Dim refr As DorveVo.SAP2000Form.S_GUIDE
        Dim ri As DorveVo.SAP2000Form.S_REFERENCELINE
        Dim refij As DorveVo.SAP2000Form.S_REFERENCELINE
        Dim refjj As DorveVo.SAP2000Form.S_GUIDE

        Dim m As Integer
        Dim jvirtual As Integer
        Dim XR As Double
        Dim YR As Double
        Dim zr As Double
        Dim RES As Double

        ' Without a grid it returns before setting SnapFound or ref.
        If ws.grid = 0 Then Exit Sub

        SnapFound = True
        ref = 0

        Select Case ws.Display.Orthoview
            Case 0
                For p = 1 To ws.NumberGridPoints
                    With ws.GridPoints(p)
                        If (.inwindow) Then
                            CX = .x
                            CY = .y
                            Cz = .z

                            If (FindPointSnapxyz(ipw, CX, CY, Cz, x, y, dM, ws)) Then Exit Sub

                        End If
                    End With
                Next
                ' Reference points pair every reference line with every guide level, so 3 visible
                ' lines and 4 levels give 12 points to test.
                For j = 1 To cSapDataStructures.TGLZ
                    For i = 1 To cSapDataStructures.NumberRefLines
                        refij = cSapDataStructures.ReferenceLine(i)
                        refjj = cSapDataStructures.GuideZ(j)

                        If (refij.alive) Then

                            If (refij.Visible) Then

                                CX = refij.x
                                CY = refij.y
                                Cz = refjj.Ordinate

                                If (FindPointSnapxyz(ipw, CX, CY, Cz, x, y, dM, ws)) Then
                                    ref = 1
                                    Exit Sub
                                End If
                            End If
                        End If
                    Next
                Next


            Case 3
                For p = 1 To ws.NumberGridPoints
                    With ws.GridPoints(p)
                        If (.inwindow) Then
                            CX = .x
                            CY = .y
                            ' Orthoview 3 compares in 2D. Cz becomes the display plane's Z, and
                            ' the grid point's X, Y are used directly unless the view is reversed,
                            ' when they are first projected at z 0.
                            Cz = ws.Display.planez

                            If ws.Display.IsViewReverse Then
                                c2D.SetProjectedCoor(ipw, CX, CY, 0, XR, YR, zr, RES, ws)
                                CX = XR
                                CY = YR

                            End If


                            If (FindPointSnapxy(ipw, CX, CY, x, y, dM)) Then Exit Sub

                        End If
                    End With

                Next
                For i = 1 To cSapDataStructures.NumberRefLines
                    ri = cSapDataStructures.ReferenceLine(i)
                    If ri.alive Then

                        If (ri.Visible) Then

                            CX = ri.x
                            CY = ri.y
                            Cz = ws.Display.planez 'have  genrefline project the plane values

                            If ws.Display.IsViewReverse Then
                                c2D.SetProjectedCoor(ipw, CX, CY, 0, XR, YR, zr, RES, ws)
                                CX = XR
                                CY = YR

                            End If
                            If (FindPointSnapxy(ipw, CX, CY, x, y, dM)) Then
                                ref = 1
                                Exit Sub
                            End If

                        End If
                    End If
                Next
            Case 4
                'there are no developed points on lines so far
                For m = 1 To ws.NumberGridPoints
                    If ws.GridPoints(m).inwindow Then
                        ' Grid points are projected for the distance test, but CX, CY, Cz get the
                        ' point's 3D coordinates only on a hit.
                        c2D.SetProjectedCoor(ipw, ws.GridPoints(m).x, ws.GridPoints(m).y, ws.GridPoints(m).z, XR, YR, zr, RES, ws)
                        If FindPointSnapxy(ipw, XR, YR, x, y, dM) Then
                            CX = ws.GridPoints(m).x
                            CY = ws.GridPoints(m).y
                            Cz = ws.GridPoints(m).z
                            Exit Sub
                        End If
                    End If
                Next

                For m = 1 To ws.NumberAllDevelopedLines
                    For jvirtual = 1 To cSapDataStructures.TGLZ
                        refr = cSapDataStructures.GuideZ(jvirtual)

                        ' In the developed view a crossing is the pair (developed ordinate, guide
                        ' elevation), compared directly with the click.
                        CX = ws.AllDevelopedLines(m).Ordinate
                        CY = refr.Ordinate

                        If (FindPointSnapxy(ipw, CX, CY, x, y, dM)) Then
                            If (ws.AllDevelopedLines(m).type = 1) Then
                                ref = 1
                            End If

                            ' The ordinate must map back to plan X, Y through GetXYFromDevOrd. If
                            ' it does not, the search ends with no snap instead of trying the next
                            ' crossing.
                            If (Not c2D.GetXYFromDevOrd(ipw, CX, XR, YR, ws)) Then
                                SnapFound = False
                                GoTo snap5exit
                            End If

                            ' Cz must take the elevation from CY before CY is overwritten with
                            ' plan Y. Example: ordinate 12 at guide level 3 ends with CX, CY from
                            ' the mapping of 12 and Cz 3.
                            Cz = CY
                            CX = XR
                            CY = YR
                            Exit Sub
                        End If

                    Next
                Next
            Case Else


        End Select

        ' Falling out of any case without a hit ends here. The mapping failure above jumps past
        ' this line, since SnapFound is already False.
        SnapFound = False
snap5exit:

    End Sub




End Class
