Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
''' <summary>
''' Hit testing for mouse clicks and box selection in a drawing window. The click search collects
''' every candidate into the shared Ms list, then ranks the candidates so that only one object is
''' highlighted.
''' </summary>
Public Class cSelect
	
	' Stores information about a line object in the Selected Set.
	Structure TYSSLines
		Dim i As Integer ' line number
		Dim j As Integer ' point node number at end of line, 0 is origin node
	End Structure
	
	Public SSLines() As TYSSLines
	
	Public NumberSSLines As Integer
	
	' Stores information about a point object in the Selected Set.
	Structure TYSSpoints
		Dim X As Double
		Dim Y As Double
		Dim z As Double
		Dim X3D As Double
		Dim Y3D As Double
		Dim z3d As Double
		Dim H As Double
	End Structure
	
	Public SSPoints() As TYSSpoints
	
	Public NumberSSPoints As Integer
	
	Public dotmoving As Boolean
	
	Public FirstSelectionMade As Boolean
	Public SelectYmin As Double
	Public SelectXmin As Double
	Public SelectZmin As Double
	Public SelectYmax As Double
	Public SelectXmax As Double
	Public SelectZmax As Double
	
	Public CalledfromRepaint As Boolean
	
	''' <summary>
	''' Ms is declared with this upper bound, so it has slots 0 to 100. Only slots 1 to MStot are
	''' used. The limit of 100 checked in SetMultipleSelection must stay equal to this constant.
	''' </summary>
	Public Const MAXMULTIPLESELECTIONS As Short = 100
	Public Shared MSitem As Integer ' index of the current item in the array
    Public Shared MStot As Integer ' total number of selected items in the array
    ''' <summary>
    ''' These fields are Shared, so every window and every instance uses one candidate list.
    ''' MultipleSelectionOK is cleared at the end of each FindObjectAtClick, so a caller must set it
    ''' again before each click that should gather more than one category.
    ''' </summary>
    Public Shared MultipleSelectionOK As Integer
    Public Shared Ms(MAXMULTIPLESELECTIONS) As MULTIPLESELECTIONARRAY

    ''' <summary>
    ''' Type codes used in this file are 1 point, 2 line, 3 area, 6 solid, 7 NLLink, 17 general
    ''' reference line and 18 hinge. Edge is meaningful only for type 3.
    ''' </summary>
    Public Structure MULTIPLESELECTIONARRAY
        Dim type As Integer
        Dim id As Integer
        Dim Distance As Double
        Dim AverageZ As Double
        Dim Edge As Integer
        Dim GenRefLineStation As Double
        Dim HingeNum As Double
    End Structure

    ''' <summary>
    ''' Searches window i for objects under the click at x,y. The search runs in a fixed order:
    ''' points, lines and hinges, NLLinks, areas, solids, then reference lines. In "All" mode a
    ''' later category is skipped once an earlier one has produced a hit, unless MultipleSelectionOK
    ''' is set. The list is ranked at the end and the winner is highlighted.
    ''' </summary>
    Public Shared Sub FindObjectAtClick(ByRef i As Integer, ByRef x As Double, ByRef y As Double, ByRef ObjectType As String)
        Dim ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY
        '   This subroutine selects an object of the appropriate type
        '   that is under the click location, if there is one
        Dim DrawingClickPixels As Double
        Dim ModelPixelsPerUnitPW As Double
        Dim onew As ChildForm
        Dim onewPW As ChildForm
        Dim s_Dim As SAP2000Form.S_Dimensions
        Dim AvgZ As Double
        Dim Distance As Double
        Dim RD As Double

        onew = xMdi.GetChildForm(i)
        If onew Is Nothing Then Exit Sub

        s_Dim = cSapDataStructures.Dimensions
        ' The line and area tolerance uses the scale of window i. The point radius and the solid
        ' tolerance use the scale of the present window. For example, a click size of 5 pixels at
        ' 10 pixels per unit gives 0.5 model units.
        DrawingClickPixels = s_Dim.PixelClickSize / onew.ModelPixelsPerUnit

        If xApplication.PresentWindow = i Then
            ModelPixelsPerUnitPW = onew.ModelPixelsPerUnit
        Else
            onewPW = xMdi.GetChildForm(xApplication.PresentWindow)

            If onewPW Is Nothing Then Exit Sub

            ModelPixelsPerUnitPW = onewPW.ModelPixelsPerUnit
        End If

        ws = cSapDataStructures.OneWs(i)

        ' The list is emptied before the search, so stale hits from an earlier click can never
        ' win.
        MStot = 0
        MSitem = 0

        Dim ElementDeformed As Integer
        ElementDeformed = 0
        ' ElementDeformed is also passed as itag to FindMultiSegmentLineClick. A value of 1 traces
        ' curved lines through their element points instead of their defining points.
        If ws.DeformedShowing <> 0 Then ElementDeformed = 1

        ' initialize before choosing object
        cSapDataStructures.HighlitedPointObject = 0
        cSapDataStructures.HighlitedLineObject = 0
        cSapDataStructures.HighlitedAreaObject = 0
        cSapDataStructures.HighlitedSolidObject = 0
        cSapDataStructures.HighlitedNLLinkObject = 0
        cSapDataStructures.HighlitedGenRefLineObject = 0
        cSapDataStructures.HighlitedObjectType = "None"

        cSapDataStructures.HideObjectNodes(i)


        'find selected pointobject
        Dim j As Integer
        Dim OnePointObject As SAP2000Form.S_POINTOBJECTS

        ' Points are tested first and without the MStot guard. In "All" mode a point hit therefore
        ' shuts out every later category.
        If (ObjectType = "All" Or ObjectType = "Point") And ws.ItemShow.pointShow Then
            For j = 1 To cSapDataStructures.NumberPointObjects
                OnePointObject = cSapDataStructures.PointObjects(j)
                If OnePointObject.inwindow(i) Then
                    cDraw.FillXAs(i, 1, j, ElementDeformed, ws, True)
                    AvgZ = AverageZ(i, j, 1)
                    If FindPointClick(x, y, cSapDataStructures.xa, cSapDataStructures.ya, Distance, ModelPixelsPerUnitPW) = True Then _
                        SetMultipleSelection(1, j, Distance, AvgZ)
                End If
            Next j
        End If

        'find selected lineobject
        Dim OneLineObject As SAP2000Form.S_LINEOBJECTS

        Dim ll As Integer
        Dim FrameShow As Boolean
        Dim LineFound As Boolean
        Dim d As Double
        Dim Xlp As Double, Ylp As Double, zlp As Double
        Dim HingeDistance As Double

        ' A specific ObjectType always searches its own category. "All" searches it only when
        ' nothing has been found yet, or when multiple selection is allowed.
        If (ObjectType = "All" And (MStot = 0 Or MultipleSelectionOK <> 0)) Or ObjectType = "Line" Then
            For j = 1 To cSapDataStructures.NumberLineObjects
                OneLineObject = cSapDataStructures.LineObjects(j)
                ' Line types 0 and 1 follow the frame display switch, type 2 the cable switch and
                ' type 3 the tendon switch.
                If OneLineObject.LineType = 0 Or OneLineObject.LineType = 1 Then
                    FrameShow = ws.ItemShow.LineShowFrame
                ElseIf OneLineObject.LineType = 2 Then
                    FrameShow = ws.ItemShow.LineShowCable
                ElseIf OneLineObject.LineType = 3 Then
                    FrameShow = ws.ItemShow.LineShowTendon
                End If
                If FrameShow = True Then
                    If OneLineObject.inwindow(i) Then
                        cDraw.FillXAs(i, 2, j, ElementDeformed, ws, True)
                        AvgZ = AverageZ(i, j, 2)
                        ' The shrink is applied before the hit test so that the click is matched
                        ' against the geometry as it is drawn.
                        If ws.ItemShow.shrink <> 0 Then cDraw.ShrinkObject(i, cSapDataStructures.ShrinkFact, 2, cSapDataStructures.xa, cSapDataStructures.ya, cSapDataStructures.xb, cSapDataStructures.yb, cSapDataStructures.xc, cSapDataStructures.yc, cSapDataStructures.xd, cSapDataStructures.yd, cSapDataStructures.Ha, cSapDataStructures.Hb, cSapDataStructures.Hc, cSapDataStructures.Hd)
                        ' Only type 0 is tested as one straight segment. All other types go
                        ' through the multi-segment test.
                        If OneLineObject.LineType = 0 Then
                            If xMath.FindLineClick(x, y, cSapDataStructures.xa, cSapDataStructures.ya, cSapDataStructures.xb, cSapDataStructures.yb, Distance, RD, DrawingClickPixels) = True Then
                                LineFound = True
                                If cSapDataStructures.FrameHingeAssignDimed And ObjectType = "All" Then
                                    If cSapDataStructures.DisplayMode = 225 Then
                                        'find relative deformations
                                        cDraw.ShrinkObject(i, cSapDataStructures.ShrinkFact, 2, cSapDataStructures.xa, cSapDataStructures.ya, cSapDataStructures.xb, cSapDataStructures.yb, cSapDataStructures.xa, cSapDataStructures.ya, cSapDataStructures.xb, cSapDataStructures.yb, cSapDataStructures.Ha, cSapDataStructures.Hb, cSapDataStructures.Ha, cSapDataStructures.Hb)

                                        ' Hinges are tested only after the click has already hit
                                        ' the frame itself. A hinge is therefore never found on a
                                        ' frame that was missed.
                                        For ll = 1 To cSapDataStructures.FrameHingeAssign(j).nhinge
                                            With cSapDataStructures.FrameHingeAssign(j).Hinge(ll)
                                                d = .drel
                                                ' The hinge position is clamped into [ai, 1 - aj].
                                                ' With ai = 0.1 and aj = 0.05, a drel of 0.02
                                                ' becomes 0.1 and a drel of 0.99 becomes 0.95.
                                                If d < OneLineObject.ai Then d = OneLineObject.ai
                                                If d > 1 - OneLineObject.aj Then d = 1 - OneLineObject.aj
                                                Xlp = cSapDataStructures.xa * (1 - d) + cSapDataStructures.xb * d
                                                Ylp = cSapDataStructures.ya * (1 - d) + cSapDataStructures.yb * d
                                                zlp = cSapDataStructures.za * (1 - d) + cSapDataStructures.zb * d

                                                ' A hinge hit replaces the frame hit. The hinge is
                                                ' stored as type 18 with its index ll, and its depth
                                                ' is interpolated along the frame.
                                                If FindPointClick(x, y, Xlp, Ylp, HingeDistance, ModelPixelsPerUnitPW) Then
                                                    LineFound = False
                                                    SetMultipleSelection(18, j, HingeDistance, zlp, 0.0#, ll)
                                                End If
                                            End With
                                        Next ll
                                    End If
                                End If
                                If LineFound Then SetMultipleSelection(2, j, Distance, AvgZ)
                            End If
                        Else
                            ' The multi-segment test receives the tolerance in window i units, the
                            ' same as the straight test.
                            If FindMultiSegmentLineClick(i, x, y, OneLineObject, Distance, RD, DrawingClickPixels, ElementDeformed, ws) Then SetMultipleSelection(2, j, Distance, AvgZ)
                        End If
                    End If

                End If
            Next j
        End If


        'find the selected NLLinkObject
        Dim OneNLLinkObject As SAP2000Form.S_NLLINKOBJECTS

        If (ObjectType = "All" And (MStot = 0 Or MultipleSelectionOK <> 0)) Or ObjectType = "NLLink" Then
            If ws.ItemShow.NLLinkShow Then
                For j = 1 To cSapDataStructures.NumberNLLinkObjects
                    OneNLLinkObject = cSapDataStructures.NLLinkObjects(j)
                    If OneNLLinkObject.inwindow(i) Then
                        cDraw.FillXAs(i, 7, j, ElementDeformed, ws, True)
                        AvgZ = AverageZ(i, j, 7)
                        If ws.ItemShow.shrink <> 0 Then cDraw.ShrinkObject(i, cSapDataStructures.ShrinkFact, 2, cSapDataStructures.xa, cSapDataStructures.ya, cSapDataStructures.xb, cSapDataStructures.yb, cSapDataStructures.xc, cSapDataStructures.yc, cSapDataStructures.xd, cSapDataStructures.yd, cSapDataStructures.Ha, cSapDataStructures.Hb, cSapDataStructures.Hc, cSapDataStructures.Hd)
                        If xMath.FindLineClick(x, y, cSapDataStructures.xa, cSapDataStructures.ya, cSapDataStructures.xb, cSapDataStructures.yb, Distance, RD, DrawingClickPixels) = True Then
                            SetMultipleSelection(7, j, Distance, AvgZ)
                        End If
                    End If
                Next j
            End If
        End If

        'find selected AreaObject
        Dim OneAreaObject As SAP2000Form.S_AREAOBJECTS

        If (ObjectType = "All" And (MStot = 0 Or MultipleSelectionOK <> 0)) Or ObjectType = "Area" Then
            If ws.ItemShow.AreaShow Then
                For j = 1 To cSapDataStructures.NumberAreaObjects
                    OneAreaObject = cSapDataStructures.AreaObjects(j)
                    If OneAreaObject.inwindow(i) Then
                        AvgZ = AverageZ(i, j, 3)
                        ' Area hits always carry a distance of 0. Among areas, and against any
                        ' other zero-distance hit, the ranking is decided only by average depth.
                        Distance = 0.0#
                        ' The polygon is built for window i.
                        ' FindPolyClick also sets HighlitedAreaObjectEdge, which
                        ' SetMultipleSelection copies into the entry right after.
                        If FindPolyClick(x, y, i, j, DrawingClickPixels, OneAreaObject, ws, 1.0# / ModelPixelsPerUnitPW) = True Then _
                            SetMultipleSelection(3, j, Distance, AvgZ)
                    End If
                Next j
            End If
        End If


        'find selected solid objects
        Dim solidObject As SAP2000Form.S_SOLIDOBJECTS
        Dim solidElem As Integer

        If (ObjectType = "All" And (MStot = 0 Or MultipleSelectionOK <> 0)) Or ObjectType = "Solid" Then
            If ws.ItemShow.SolidShow Then
                For j = 1 To cSapDataStructures.NumberSolidObjects
                    solidObject = cSapDataStructures.SolidObjects(j)
                    If solidObject.inwindow(i) = True Then
                        ' FillTinySolid sets solidElem to the number of small elements that
                        ' FindTinyElemClick then scans.
                        cTinySect.FillTinySolid(i, j, solidElem, System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black), 0, 0, False, solidObject, ws)
                        AvgZ = AverageZ(i, j, 6)
                        If ws.ItemShow.shrink <> 0 Then cTinySect.ShrinkTinyObject(i, 8, cSapDataStructures.ShrinkFact, ws)
                        If FindTinyElemClick(x, y, solidElem, Distance, ModelPixelsPerUnitPW) Then SetMultipleSelection(6, j, Distance, AvgZ)
                    End If
                Next j
            End If
        End If

        'find selected Gen Ref Lines
        Dim g As Double
        Dim OneGenRefLine As SAP2000Form.S_GenRefLine
        Dim s As Integer
        Dim SaveGenRefLineMode As Long, SaveCurrentGenRefLine As Integer
        Dim SaveCurrentGenRefLineItemType As Integer, SaveCurrentGenRefLineItem As Integer

        ' Reference lines are searched only when they are shown, even if ObjectType is
        ' "GenRefLine".
        If ((ObjectType = "All" And (MStot = 0 Or MultipleSelectionOK)) Or ObjectType = "GenRefLine") And ws.ItemShow.ReferenceLines Then

            ' The editing state is read into locals. The mode then decides whether all reference
            ' lines are tested or only the current one.
            SaveGenRefLineMode = cSapDataStructures.GenRefLineMode
            SaveCurrentGenRefLine = cSapDataStructures.CurrentGenRefLine
            SaveCurrentGenRefLineItemType = cSapDataStructures.CurrentGenRefLineItemType
            SaveCurrentGenRefLineItem = cSapDataStructures.CurrentGenRefLineItem

            For j = 1 To cSapDataStructures.NumberGenRefLines
                OneGenRefLine = cSapDataStructures.GenRefLine(j)
                If OneGenRefLine.alive And OneGenRefLine.NumberDrawingPoints >= 2 Then
                    LineFound = True
                    ' With mode 0, every visible reference line is tested along its drawn
                    ' polyline, and the clicked station is recorded.
                    If SaveGenRefLineMode = 0 Then
                        If OneGenRefLine.Visible Then
                            If FindGenRefLineClick(i, x, y, OneGenRefLine, Distance, RD, DrawingClickPixels, AvgZ, g, ModelPixelsPerUnitPW, ws) Then
                                SetMultipleSelection(17, j, Distance, AvgZ, g)
                            End If
                        End If
                    Else
                        'only look at selected reference lines
                        If SaveGenRefLineMode = 2 Then
                            ' With mode 2, only the current reference line is tested, and its
                            ' definition points and segments are tested separately.
                            If j = SaveCurrentGenRefLine Then
                                SaveCurrentGenRefLineItemType = 0

                                ' Only plan view (3) and elevation view (4) are handled. Any other
                                ' view finds nothing on the current line.
                                Select Case ws.Display.Orthoview
                                    Case 3 'view from plan
                                        'first look for point
                                        If FindGenRefLinePlanPointClick(i, x, y, OneGenRefLine, Distance, AvgZ, s, ModelPixelsPerUnitPW, ws) Then
                                            SaveCurrentGenRefLineItemType = 1
                                            SaveCurrentGenRefLineItem = s
                                            SetMultipleSelection(17, j, Distance, AvgZ, 0.0#)
                                        End If
                                        ' A definition point takes precedence. A segment is
                                        ' searched only when no point was hit.
                                        If SaveCurrentGenRefLineItemType = 0 Then
                                            'if point not found then look for segment
                                            If FindGenRefLinePlanSegmentClick(i, x, y, OneGenRefLine, Distance, RD, DrawingClickPixels, AvgZ, s, ModelPixelsPerUnitPW, ws) Then
                                                SaveCurrentGenRefLineItemType = 2
                                                SaveCurrentGenRefLineItem = s
                                                SetMultipleSelection(17, j, Distance, AvgZ, 0.0#)
                                            End If
                                        End If
                                    Case 4 'view from elevation
                                        'first look for point
                                        If FindGenRefLineElevPointClick(i, x, y, OneGenRefLine, Distance, AvgZ, s, ModelPixelsPerUnitPW, ws) Then
                                            SaveCurrentGenRefLineItemType = 1
                                            SaveCurrentGenRefLineItem = s
                                            SetMultipleSelection(17, j, Distance, AvgZ, 0.0#)
                                        End If
                                        If SaveCurrentGenRefLineItemType = 0 Then
                                            'if point not found then look for segment
                                            If FindGenRefLineElevSegmentClick(i, x, y, OneGenRefLine, Distance, RD, DrawingClickPixels, AvgZ, s, ModelPixelsPerUnitPW, ws) Then
                                                SaveCurrentGenRefLineItemType = 2
                                                SaveCurrentGenRefLineItem = s
                                                SetMultipleSelection(17, j, Distance, AvgZ, 0.0#)
                                            End If
                                        End If
                                End Select
                                cSapDataStructures.CurrentGenRefLineItemType = SaveCurrentGenRefLineItemType
                                cSapDataStructures.CurrentGenRefLineItem = SaveCurrentGenRefLineItem

                            End If
                        End If

                    End If 'not gen ref line define
                End If 'gen ref line exists
            Next j 'reference lines
        End If 'reference lines


        ' Ranking happens only if something was recorded. With an empty list, the highlight stays
        ' at the "None" state set above.
        If MStot <> 0 Then GetMultipleSelection(ws, False)

        ' This runs after the ranking so that it sees the chosen object, or "None".
        cSapDataStructures.HiliteObjectAtClick(i)

        ' This is a one-shot flag that is reset on every call.
        MultipleSelectionOK = 0

    End Sub
    

    ''' <summary>
    ''' Box selection in window i. Dragging from right to left (x1 &gt; x2) asks for the intersect
    ''' test on the box edges in addition to the enclosed test. Objects are selected only when all
    ''' their corner points lie inside the box.
    ''' </summary>
    Public Sub SelectObjectsIn2DBox(ByRef i As Integer, ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double)
        Dim xi As Double
        Dim indicator As Integer
        Dim j As Integer
        Dim k As Integer
        Dim s As Integer
        Dim NumPoint As Integer
        Dim NumLine As Integer
        Dim NumNLLink As Integer
        Dim NumArea As Integer
        Dim NumSolid As Integer
        Dim id As Integer
        Dim IsInBox() As Integer
        Dim OneLineObject As SAP2000Form.S_LINEOBJECTS
        Dim OnePointObject As SAP2000Form.S_POINTOBJECTS
        Dim OneAreaObject As SAP2000Form.S_AREAOBJECTS
        Dim OneSolidObject As SAP2000Form.S_SOLIDOBJECTS
        Dim OneNLLinkObject As SAP2000Form.S_NLLINKOBJECTS
        Dim OneReferenceLine As SAP2000Form.COORDSYSTEMARRAY
        Dim ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY

        If cSapDataStructures.CanSelect = False Then Exit Sub

        If cSapDataStructures.GenRefLineMode <> 0 Then Exit Sub  'can't select when editing reference lines

        NumPoint = cSapDataStructures.NumberPointObjects
        NumLine = cSapDataStructures.NumberLineObjects
        NumArea = cSapDataStructures.NumberAreaObjects
        NumNLLink = cSapDataStructures.NumberNLLinkObjects
        NumSolid = cSapDataStructures.NumberSolidObjects

        ws = cSapDataStructures.OneWs(i)

        ' The drag direction must be read before the corners are sorted below, because sorting
        ' destroys it.
        indicator = 1
        'if x2 is to the left of x1 then this makes an
        ' intersects selection
        If x1 > x2 Then indicator = 2

        'allow the points to be entered in either order in the dialog box
        xi = x2
        ' The parameters are ByRef, so after this the caller's own variables also hold x1 <= x2
        ' and y1 <= y2.
        If x2 < x1 Then
            x2 = x1
            x1 = xi
        End If
        xi = y2
        If y2 < y1 Then
            y2 = y1
            y1 = xi
        End If

        ' if intersects box
        If indicator = 2 Then
            ' The four box edges are passed as two horizontal edges at y1 and y2, then two
            ' vertical edges at x1 and x2.
            SelectObjectsIntersectLine(i, x1, y1, x2, y1)
            SelectObjectsIntersectLine(i, x1, y2, x2, y2)
            SelectObjectsIntersectLine(i, x1, y1, x1, y2)
            SelectObjectsIntersectLine(i, x2, y1, x2, y2)
        End If

        ' IsInBox is indexed by point object number from 1 to NumPoint. ReDim fills it with 0, so
        ' points that are not alive read as outside.
        If cSapDataStructures.NumberPointObjects > 0 Then ReDim IsInBox(NumPoint)

        ' find the points inside the box
        For j = 1 To NumPoint
            OnePointObject = cSapDataStructures.PointObjects(j)

            If OnePointObject.alive Then
                ' With a deformed shape showing, the test uses the deformed position of the point,
                ' read through its element number.
                If ws.DeformedShowing <> 0 Then
                    cSapDataStructures.xa = cSapDataStructures.x3dE(i, OnePointObject.elm)
                    cSapDataStructures.ya = cSapDataStructures.y3dE(i, OnePointObject.elm)
                Else
                    cSapDataStructures.xa = cSapDataStructures.x3d(i, j)
                    cSapDataStructures.ya = cSapDataStructures.y3d(i, j)
                End If

                IsInBox(j) = 0

                indicator = 1
                If x1 > cSapDataStructures.xa Or x2 < cSapDataStructures.xa Then indicator = 0
                If y1 > cSapDataStructures.ya Or y2 < cSapDataStructures.ya Then indicator = 0
                If indicator = 1 Then

                    ' A point that is in the box but not shown in this window is not selected. It
                    ' is still marked inside, so lines and areas that use it can still qualify.
                    If OnePointObject.inwindow(i) Then

                        CheckFirstSelectionMade()
                        ' The flag is set to ToggleSelect rather than True, so the same drag can
                        ' select or clear, depending on that setting.
                        OnePointObject.Selected = cSapDataStructures.ToggleSelect
                        cSapDataStructures.PointObjects(j) = OnePointObject
                    End If

                    IsInBox(j) = -1

                End If

            End If

        Next j

        ' find the lines inside the box
        For j = 1 To NumLine
            OneLineObject = cSapDataStructures.LineObjects(j)

            If OneLineObject.inwindow(i) Then
                ' IsInBox holds only 0 or -1, so the bitwise And is nonzero only when both ends
                ' are -1. Any other nonzero marker, such as 1 for one end and 2 for the other,
                ' would give 0.
                If ((IsInBox(OneLineObject.point(1)) And IsInBox(OneLineObject.point(2))) <> 0) Then
                    CheckFirstSelectionMade()

                    OneLineObject.Selected = cSapDataStructures.ToggleSelect
                    cSapDataStructures.LineObjects(j) = OneLineObject
                End If
            End If
        Next j

        For j = 1 To NumArea
            OneAreaObject = cSapDataStructures.AreaObjects(j)

            If OneAreaObject.inwindow(i) Then

                indicator = 1

                For k = 1 To OneAreaObject.numpnts
                    ' Not on an Integer is bitwise: Not -1 is 0 and Not 0 is -1. This works as a
                    ' logical test only because the markers are 0 or -1.
                    If Not IsInBox(OneAreaObject.point(k)) Then indicator = 0
                Next k

                If indicator = 1 Then
                    CheckFirstSelectionMade()

                    OneAreaObject.Selected = cSapDataStructures.ToggleSelect
                    cSapDataStructures.AreaObjects(j) = OneAreaObject
                End If

            End If

        Next j

        For j = 1 To NumSolid
            OneSolidObject = cSapDataStructures.SolidObjects(j)

            If OneSolidObject.inwindow(i) Then
                indicator = 1
                ' A solid always has 8 corner points. The first corner found outside the box ends
                ' the check.
                For k = 1 To 8
                    id = OneSolidObject.point(k)
                    If Not IsInBox(id) Then
                        indicator = 0
                        Exit For
                    End If
                Next k

                If indicator = 1 Then
                    CheckFirstSelectionMade()

                    OneSolidObject.Selected = cSapDataStructures.ToggleSelect
                    cSapDataStructures.SolidObjects(j) = OneSolidObject

                End If
            End If

        Next j

        For j = 1 To NumNLLink
            OneNLLinkObject = cSapDataStructures.NLLinkObjects(j)

            If OneNLLinkObject.inwindow(i) Then
                If ((IsInBox(OneNLLinkObject.point(1)) And IsInBox(OneNLLinkObject.point(2))) <> 0) Then
                    CheckFirstSelectionMade()

                    OneNLLinkObject.Selected = cSapDataStructures.ToggleSelect
                    cSapDataStructures.NLLinkObjects(j) = OneNLLinkObject
                End If
            End If
        Next j

        ' find the Reference Lines inside the box
        If ws.Display.Orthoview = 3 And cSapDataStructures.LockGuideLines = False Then   ' plan view
            s = cSapDataStructures.PresentCoordSystem
            OneReferenceLine = cSapDataStructures.CoordSystem(s)
            For j = 1 To OneReferenceLine.NumberRefLinesInPlan
                ' A reference line in plan qualifies only when both of its ends lie inside the
                ' box. This runs only in plan view while the guide lines are not locked.
                With OneReferenceLine.ReferenceLineInPlan(j)
                    If .alive = True Then
                        indicator = 1
                        If x1 > .xa Or x2 < .xa Then indicator = 0
                        If y1 > .ya Or y2 < .ya Then indicator = 0
                        If x1 > .xb Or x2 < .xb Then indicator = 0
                        If y1 > .yb Or y2 < .yb Then indicator = 0
                        If indicator = 1 Then
                            CheckFirstSelectionMade()
                            .Selected = cSapDataStructures.ToggleSelect
                        End If
                    End If
                End With
            Next j
        End If

        ' The array is shrunk back, and the flag is reset so that the next drag saves the prior
        ' selection again.
        ReDim IsInBox(1)
        cSapDataStructures.FirstSelectionMade = False
    End Sub
    Public Sub SelectObjectsIntersectLine(ByRef i As Integer, ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double)
    End Sub

    ''' <summary>
    ''' The earlier selection is saved once per gesture, before the first change, so that it can be
    ''' restored as a whole.
    ''' </summary>
    Public Shared Sub CheckFirstSelectionMade()
        If cSapDataStructures.FirstSelectionMade = False Then
            SavePreviousSelection()
            cSapDataStructures.FirstSelectionMade = True
        End If
    End Sub


    Public Shared Sub SavePreviousSelection()

    End Sub



#Region "Gen Ref Line Click Functions"

    ''' <summary>
    ''' ModelPixelsPerUnitPW is the present window's scale, passed on unrounded to Get3dFromPlane.
    ''' </summary>
    Public Shared Function FindGenRefLineClick(ByRef ipw As Integer, ByRef x As Double, ByRef y As Double, _
                                                   ByRef OneGenRefLine As DorveVo.SAP2000Form.S_GenRefLine, ByRef Distance As Double, ByRef RD As Double, ByRef dM As Double, _
    ByRef AvgZ As Double, ByRef GenRefLineStation As Double, ByVal ModelPixelsPerUnitPW As Double, _
                                                   ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY) As Boolean

        FindGenRefLineClick = False
        GenRefLineStation = 0.0#
        '   This function finds the Gen ref line that is closest to the point x,y
        '   if none are within length dM of x,y then False is returned
        '   else True is returned and GenRefLineStation is the station along the
        '   Gen ref line where the click point is found

        Dim s As Double
        Dim pt As Integer
        Dim RelDist As Double
        Dim xn As Double, yn As Double, Ht As Double
        Dim xp As Double, yp As Double, Htp As Double
        Dim dn As Double, dp As Double
        Dim xs As Double, ys As Double
        Dim x3 As Double, y3 As Double, z3 As Double
        Dim NumberOfPointsAveraged As Integer

        AvgZ = 0.0#
        Dim XI, XJ, YI, YJ, ZI, ZJ As Double

        'pick up and convert the coordinates for the reference line

        GridCoordinates(cSapDataStructures.PresentCoordSystem, _
            OneGenRefLine.DrawingPoint(1).x, OneGenRefLine.DrawingPoint(1).y, OneGenRefLine.DrawingPoint(1).z, _
            XI, YI, ZI)
        ' Every drawing point is converted to the present coordinate system and projected. Each
        ' projected depth adds to AvgZ, whether or not a segment is hit.
        c2D.SetProjectedCoor(ipw, XI, YI, ZI, xn, yn, Ht, dn, ws)
        NumberOfPointsAveraged = NumberOfPointsAveraged + 1
        AvgZ = AvgZ + Ht
        s = 0.0#
        For pt = 2 To OneGenRefLine.NumberDrawingPoints
            XJ = XI
            YJ = YI
            ZJ = ZI
            xp = xn
            yp = yn
            Htp = Ht
            dp = dn
            GridCoordinates(cSapDataStructures.PresentCoordSystem, _
                OneGenRefLine.DrawingPoint(pt).x, OneGenRefLine.DrawingPoint(pt).y, OneGenRefLine.DrawingPoint(pt).z, _
                XI, YI, ZI)
            c2D.SetProjectedCoor(ipw, XI, YI, ZI, xn, yn, Ht, dn, ws)
            NumberOfPointsAveraged = NumberOfPointsAveraged + 1
            AvgZ = AvgZ + Ht
            ' Only the first segment hit is kept, and later segments are not tested. The loop
            ' still runs to the end so that AvgZ covers all points.
            If FindGenRefLineClick = False Then  'not currently done
                If FindLineClick(x, y, xp, yp, xn, yn, Distance, RelDist, dM) <> 0 Then 'this is the line
                    FindGenRefLineClick = True
                    ' The click is placed on the hit segment at RelDist. It is then lifted back to
                    ' 3D so that the station along the line can be found. For example, RelDist
                    ' 0.25 on a segment from (0,0) to (8,0) gives (2,0).
                    xs = xp + RelDist * (xn - xp)
                    ys = yp + RelDist * (yn - yp)
                    cDraft.Get3dFromPlane(ipw, xs, ys, x3, y3, z3, ModelPixelsPerUnitPW, ws)
                    cGenRefLine.GetGenRefLineStationAtCoords(OneGenRefLine, cSapDataStructures.PresentCoordSystem, x3, y3, z3, GenRefLineStation)
                End If
            End If
        Next pt  'next reference line segment
        ' AvgZ is divided only on a hit. On a miss it holds the running sum, which the caller
        ' ignores because the result is False.
        If FindGenRefLineClick = True Then AvgZ = AvgZ / NumberOfPointsAveraged
    End Function
    ''' <summary>
    ''' The test works directly in station/elevation space, with no projection. The first segment
    ''' within dM wins, even if a later one is nearer. AvgZ is always returned as 0.
    ''' </summary>
    Public Shared Function FindGenRefLineElevSegmentClick( _
                ByRef ipw As Integer, ByRef x As Double, ByRef y As Double, _
                                               ByRef OneGenRefLine As DorveVo.SAP2000Form.S_GenRefLine, ByRef Distance As Double, ByRef RD As Double, ByRef dM As Double, _
    ByRef AvgZ As Double, ByRef GenRefLineSegment As Integer, _
                                               ByVal ModelPixelsPerUnitPW As Double, _
                                               ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY) As Boolean
        FindGenRefLineElevSegmentClick = False
        GenRefLineSegment = 0
        '   This function finds the segment of the elevation reference
        '   line that is closest to the point x,y
        '   if none are within length dM of x,y then False is returned
        '   else True is returned and GenRefLineSegment is the segment
        '   that the click point is found on

        Dim pt As Integer
        Dim RelDist As Double
        Dim s1 As Double ' station at point i
        Dim s2 As Double ' station at point i-1

        Dim z1 As Double ' elevation at point i
        Dim z2 As Double ' elevation at point i-1

        ' find the segment that x,y falls in
        AvgZ = 0.0#
        'station and elevation of first definition point
        s1 = OneGenRefLine.DefinePointElev(1).s
        z1 = OneGenRefLine.DefinePointElev(1).z
        For pt = 2 To OneGenRefLine.NumberDefinePointElevs
            s2 = s1
            z2 = z1
            s1 = OneGenRefLine.DefinePointElev(pt).s
            z1 = OneGenRefLine.DefinePointElev(pt).z
            ' Segment n runs from definition point n to point n+1, so the hit on the pair ending
            ' at pt is segment pt - 1.
            If (FindLineClick(x, y, s2, z2, s1, z1, Distance, RelDist, dM) <> 0) Then
                FindGenRefLineElevSegmentClick = True
                GenRefLineSegment = pt - 1
                Exit For
            End If  'this is the line
        Next pt  'next reference line segment

    End Function
    ''' <summary>
    ''' The first definition point within the click radius wins, and points are numbered from 1.
    ''' AvgZ is always returned as 0.
    ''' </summary>
    Public Shared Function FindGenRefLineElevPointClick(ByRef ipw As Integer, ByRef x As Double, ByRef y As Double, _
                               ByRef OneGenRefLine As DorveVo.SAP2000Form.S_GenRefLine, _
                               ByRef Distance As Double, ByRef AvgZ As Double, ByRef GenRefLinePoint As Integer, _
                               ByVal ModelPixelsPerUnitPW As Double, _
                               ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY) As Boolean
        FindGenRefLineElevPointClick = False
        GenRefLinePoint = 0
        '   This function finds the point on the elevation reference
        '   line that is closest to the point x,y
        '   if none are within the click size of x,y then False is returned
        '   else True is returned and GenRefLinePoint is the point
        '   that was clicked

        Dim pt As Integer
        Dim s As Double ' projected distance
        Dim z As Double ' elevation

        AvgZ = 0.0#
        For pt = 1 To OneGenRefLine.NumberDefinePointElevs
            s = OneGenRefLine.DefinePointElev(pt).s 'station
            z = OneGenRefLine.DefinePointElev(pt).z ' elevation
            ' this is the point then find out if x,y is in it
            If (FindPointClick(x, y, s, z, Distance, ModelPixelsPerUnitPW)) Then
                FindGenRefLineElevPointClick = True
                GenRefLinePoint = pt
                Exit For
            End If
        Next pt

    End Function

    ''' <summary>
    ''' Definition points are read in the line's own coordinate system and converted to global, then
    ''' to the present system, before projection. The first segment within dM wins.
    ''' </summary>
    Public Shared Function FindGenRefLinePlanSegmentClick( _
                               ByRef ipw As Integer, ByRef x As Double, ByRef y As Double, _
                                               ByRef OneGenRefLine As DorveVo.SAP2000Form.S_GenRefLine, ByRef Distance As Double, ByRef RD As Double, ByRef dM As Double, _
    ByRef AvgZ As Double, ByRef GenRefLineSegment As Integer, _
                                               ByVal ModelPixelsPerUnitPW As Double, _
                                               ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY) As Boolean

        FindGenRefLinePlanSegmentClick = False
        GenRefLineSegment = 0
        '   This function finds the segment of the plan reference
        '   line that is closest to the point x,y
        '   if none are within length dM of x,y then False is returned
        '   else True is returned and GenRefLineSegment is the segment
        '   that the click point is found on

        Dim pt As Integer
        Dim RelDist As Double
        Dim s As Double, sk As Double
        Dim xi As Double, yi As Double, zi As Double
        Dim xj As Double, yj As Double, zj As Double
        Dim xk As Double, yk As Double, zk As Double
        Dim x1 As Double, y1 As Double, z1 As Double
        Dim x2 As Double, y2 As Double, z2 As Double

        AvgZ = 0.0#
        ' convert first point to plan coords
        xMath.CoordinatesSet2(OneGenRefLine.DefinePointPlan(1).x, OneGenRefLine.DefinePointPlan(1).y, OneGenRefLine.DefinePointPlan(1).z, OneGenRefLine.CSys, 0, 0, xi, yi, zi)
        ' The first point is projected before the loop so that each pass can pair the previous
        ' projection with the new one.
        xMath.CoordinatesGet2(xi, yi, zi, cSapDataStructures.PresentCoordSystem, 0, 0, x1, y1, z1)
        c2D.SetProjectedCoor(ipw, x1, y1, z1, xj, yj, zj, s, ws)

        For pt = 2 To OneGenRefLine.NumberDefinePointPlans
            x2 = x1
            y2 = y1
            z2 = z1
            xk = xj
            yk = yj
            zk = zj
            sk = s
            ' convert point to plan coords
            xMath.CoordinatesSet2(OneGenRefLine.DefinePointPlan(pt).x, OneGenRefLine.DefinePointPlan(pt).y, OneGenRefLine.DefinePointPlan(pt).z, OneGenRefLine.CSys, 0, 0, xi, yi, zi)
            xMath.CoordinatesGet2(xi, yi, zi, cSapDataStructures.PresentCoordSystem, 0, 0, x1, y1, z1)
            c2D.SetProjectedCoor(ipw, x1, y1, z1, xj, yj, zj, s, ws)

            ' does x,y fall in the new line segment
            If FindLineClick(x, y, xk, yk, xj, yj, Distance, RelDist, dM) <> 0 Then
                FindGenRefLinePlanSegmentClick = True
                GenRefLineSegment = pt - 1
                ' The depth used for ranking is the mean of the two projected ends of the segment
                ' that was hit.
                AvgZ = (zk + zj) / 2.0#
                Exit For
            End If
        Next pt

    End Function
    ''' <summary>
    ''' Returns the first definition point whose projection is within the click radius, with that
    ''' point's projected depth as AvgZ.
    ''' </summary>
    Public Shared Function FindGenRefLinePlanPointClick(ByRef ipw As Integer, ByRef x As Double, ByRef y As Double, _
                                              ByRef OneGenRefLine As DorveVo.SAP2000Form.S_GenRefLine, _
                                              ByRef Distance As Double, ByRef AvgZ As Double, ByRef GenRefLinePoint As Integer, _
                                              ByVal ModelPixelsPerUnitPW As Double, _
                                              ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY) As Boolean

        FindGenRefLinePlanPointClick = False
        GenRefLinePoint = 0
        '   This function finds the point on the plan reference
        '   line that is closest to the point x,y
        '   if none are within the click size of x,y then False is returned
        '   else True is returned and GenRefLinePoint is the point
        '   that was clicked

        Dim pt As Integer
        Dim xi As Double, yi As Double, zi As Double
        Dim xj As Double, yj As Double, zj As Double
        Dim x1 As Double, y1 As Double, z1 As Double
        Dim s As Double

        For pt = 1 To OneGenRefLine.NumberDefinePointPlans
            xMath.CoordinatesSet2(OneGenRefLine.DefinePointPlan(pt).x, OneGenRefLine.DefinePointPlan(pt).y, OneGenRefLine.DefinePointPlan(pt).z, OneGenRefLine.CSys, 0, 0, xi, yi, zi)
            xMath.CoordinatesGet2(xi, yi, zi, cSapDataStructures.PresentCoordSystem, 0, 0, x1, y1, z1)
            c2D.SetProjectedCoor(ipw, x1, y1, z1, xj, yj, zj, s, ws)
            If FindPointClick(x, y, xj, yj, Distance, ModelPixelsPerUnitPW) Then
                ' this is the point then find out if x,y is in it

                FindGenRefLinePlanPointClick = True
                GenRefLinePoint = pt
                AvgZ = zj
                Exit For
            End If

        Next pt

    End Function
    ''' <summary>
    ''' The radius is a circle in model units, built from the pixel click size and the present
    ''' window's scale.
    ''' </summary>
    Public Shared Function FindPointClick(ByVal x As Double, ByVal y As Double, ByVal xx As Double, ByVal yy As Double, ByRef Distance As Double, ByVal ModelPixelsPerUnitPW As Double) As Boolean
        Dim a As Double
        '   This function checks whether x,y is within a distance of
        '   the click size of xx,yy
        '   True is returned if x,y is within the radius

        FindPointClick = False
        ' For example, a click size of 4 pixels at 8 pixels per unit gives a radius of 0.5 units.
        a = cSapDataStructures.Dimensions.PixelClickSize / ModelPixelsPerUnitPW
        Distance = System.Math.Sqrt((xx - x) ^ 2 + (yy - y) ^ 2)
        ' The comparison is strict, so a click exactly on the radius misses.
        If Distance < a Then FindPointClick = True
    End Function

    ''' <summary>
    ''' Returns -1 (True) or 0. This is compared with &lt;&gt; 0 or used directly in an If.
    ''' </summary>
    Public Shared Function FindLineClick(ByRef xp As Double, ByRef yp As Double, ByRef XI As Double, ByRef YI As Double, ByRef xj As Double, ByRef yj As Double, _
                                         ByRef Distance As Double, ByRef RD As Double, ByRef DB As Double) As Integer
        Dim a As Double, b As Double, c As Double, d As Double
        Dim e As Double, g As Double
        Dim xmin As Double, ymin As Double
        Dim xmax As Double, ymax As Double
        '   FindLineClick function is given point x,y and determines whether
        '   it lies within a distance of DB of the line X1,y1 X2,y2
        '   if it is true then the function argument is Not zero,
        '   relative distance along the line of the closest point (RD=0 at i
        '   and RD=1 at j), and distance between point and line is returned
        ' FindLineClick is TRUE if so, FALSE otherwise

        FindLineClick = 0
        Distance = 0.0#
        RD = 0.0#
        ' find xmin,ymin,xmax,ymax
        If XI < xj Then
            xmin = XI - DB
            xmax = xj + DB
        Else
            xmin = xj - DB
            xmax = XI + DB
        End If

        ' The padded bounding box rejects far clicks cheaply. It is also the only limit on clicks
        ' past the segment ends, because Distance below is measured to the infinite line.
        If xp < xmin Or xp > xmax Then Exit Function

        If YI < yj Then
            ymin = YI - DB
            ymax = yj + DB
        Else
            ymin = yj - DB
            ymax = YI + DB
        End If

        If yp < ymin Or yp > ymax Then Exit Function

        a = xj - XI
        c = yj - YI
        e = System.Math.Sqrt(a * a + c * c)
        b = xp - XI
        d = yp - YI
        g = System.Math.Sqrt(b * b + d * d)
        ' For a zero-length segment, Distance falls back to the distance from the end point, and
        ' RD stays 0.
        If e = 0.0# Then
            Distance = g
        Else
            ' This is the cross product divided by the length. For a segment from (0,0) to (4,0)
            ' and a click at (1,0.3): a = 4, c = 0, b = 1, d = 0.3, so Distance = 1.2 / 4 = 0.3.
            Distance = System.Math.Abs((a * d - b * c) / e)
        End If

        If Distance <= DB Then
            FindLineClick = -1
            If e = 0.0# Then Exit Function
            ' This is the projection ratio. In the same example, RD = 4 / 16 = 0.25. It is clamped
            ' to [0,1] so that it stays on the segment.
            RD = (a * b + c * d) / (e * e)
            If RD < 0.0# Then
                RD = 0.0#
            ElseIf RD > 1.0# Then
                RD = 1.0#
            End If
        End If

    End Function

#End Region
#Region "Hook Functions"
    ''' <summary>
    ''' Depth comes from z3d in window i, using the object's corner points. A type not listed here,
    ''' including 17 and 18, returns 0.
    ''' </summary>
    Public Shared Function AverageZ(ByRef i As Integer, ByRef r As Integer, ByRef ObjectType As Integer) As Double
        Dim j As Integer
        Dim AveZ As Double

        'finds for average z-coordinate for a drawing object given
        'i - the window number
        'r - the object number
        'ObjectType - the object type

        Select Case ObjectType
            Case 1 'Point
                AverageZ = cSapDataStructures.z3d(i, r)
            Case 2 'Line
                AverageZ = (cSapDataStructures.z3d(i, cSapDataStructures.LineObjects(r).point(1)) + cSapDataStructures.z3d(i, cSapDataStructures.LineObjects(r).point(2))) / 2.0#
            Case 3 'Area
                AveZ = 0.0#
                Dim areaObject As SAP2000Form.S_AREAOBJECTS = cSapDataStructures.AreaObjects(r)
                For j = 1 To areaObject.numpnts
                    AveZ = AveZ + cSapDataStructures.z3d(i, cSapDataStructures.AreaObjects(r).point(j))
                Next j
                ' Floating-point division, so an area with no points gives NaN instead of an
                ' error.
                AverageZ = AveZ / cSapDataStructures.AreaObjects(r).numpnts
            Case 6 'Solid
                AveZ = 0.0#
                For j = 1 To 8
                    AveZ = AveZ + cSapDataStructures.z3d(i, cSapDataStructures.SolidObjects(r).point(j))
                Next j
                AverageZ = AveZ / 8.0#
            Case 7 'NLLink
                AverageZ = (cSapDataStructures.z3d(i, cSapDataStructures.NLLinkObjects(r).point(1)) + cSapDataStructures.z3d(i, cSapDataStructures.NLLinkObjects(r).point(2))) / 2.0#
        End Select

    End Function
    ''' <summary>
    ''' Nothing is added once MStot reaches 100. GenRefLineMode 1 blocks every type, and mode 2 lets
    ''' through only reference lines (17).
    ''' </summary>
    Public Shared Sub SetMultipleSelection(ByRef ObjType As Integer, _
                                      ByRef r As Integer, _
                                      ByRef Distance As Double, _
                                      ByRef AverageZ As Double, _
                                      Optional ByRef GenRefLineStation As Double = 0.0#, _
                                      Optional ByRef HingeNum As Integer = 0)
        'This subroutine adds an object to the multiple selection list

        If MStot = 100 Then Exit Sub

        Dim SetSelect As Boolean
        SetSelect = True
        If cSapDataStructures.GenRefLineMode = 1 Then
            SetSelect = False
        ElseIf cSapDataStructures.GenRefLineMode = 2 Then
            If Not ObjType = 17 Then
                SetSelect = False
            End If
        End If

        If SetSelect = True Then
            MStot = MStot + 1
            Ms(MStot).type = ObjType
            Ms(MStot).id = r
            Ms(MStot).Distance = Distance
            Ms(MStot).AverageZ = AverageZ
            ' HighlitedAreaObjectEdge is copied as it stands. It is meaningful only for areas,
            ' because FindPolyClick sets it just before the area call.
            Ms(MStot).Edge = cSapDataStructures.HighlitedAreaObjectEdge
            Ms(MStot).GenRefLineStation = GenRefLineStation
            Ms(MStot).HingeNum = HingeNum
        End If

    End Sub

    ''' <summary>
    ''' With one hit, that hit wins. Otherwise the hit with the smallest Distance wins, and a tie is
    ''' broken by the largest AverageZ, treated here as the topmost. The ranking uses exact
    ''' floating-point equality.
    ''' </summary>
    Public Shared Sub GetMultipleSelection(ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY, Optional ByRef ForElements As Boolean = False)
        Dim num As Integer
        Dim i As Integer
        Dim Distance As Double
        Dim BestZ As Double

        If MStot = 0 Then Exit Sub

        If MStot = 1 Then   'only one item selected
            MSitem = 1
        Else


            ' When MultipleSelectionOK is set and there are several hits, no ranking is done.
            ' MSitem stays 0 and nothing is highlighted, so the whole list is left in Ms.
            If Not MultipleSelectionOK Then
                'more than one item selected - use clickpointer and elevations
                Distance = 1.0E+30
                For i = 1 To MStot
                    If Distance > Ms(i).Distance Then Distance = Ms(i).Distance
                Next i
                ' The first entry at the minimum distance seeds BestZ. Later entries replace it
                ' only with a strictly larger AverageZ, so on a full tie the earliest entry keeps
                ' MSitem.
                For i = 1 To MStot
                    If Distance = Ms(i).Distance Then
                        If MSitem = 0 Then
                            MSitem = i
                            BestZ = Ms(i).AverageZ
                        Else
                            If BestZ < Ms(i).AverageZ Then
                                MSitem = i
                                BestZ = Ms(i).AverageZ
                            End If
                        End If
                    End If
                Next i
                '   Now check to see if more than one item is at minimum
                '   distance and average z coordinate
                num = 0
                ' Entries that tie on both distance and depth are copied to the front of Ms. Ms
                ' holds structures, so each assignment copies the entry.
                For i = 1 To MStot
                    If Distance = Ms(i).Distance And BestZ = Ms(i).AverageZ Then
                        num = num + 1
                        Ms(num) = Ms(i)
                    End If
                Next i
                If num = 1 Then
                    MSitem = 1
                Else
                    ' A remaining tie shrinks the list to the tied candidates.
                    MStot = num
                End If

            End If


        End If

        ' Without a chosen item the current highlight is left alone.
        If MSitem = 0 Then Exit Sub

        If Not ForElements Then

            Select Case Ms(MSitem).type
                Case 1 'Point
                    cSapDataStructures.HighlitedObjectType = "PointObject"
                    cSapDataStructures.HighlitedPointObject = Ms(MSitem).id
                Case 2 'Line
                    cSapDataStructures.HighlitedObjectType = "LineObject"
                    cSapDataStructures.HighlitedLineObject = Ms(MSitem).id
                Case 3 'Area
                    cSapDataStructures.HighlitedObjectType = "AreaObject"
                    cSapDataStructures.HighlitedAreaObject = Ms(MSitem).id
                    cSapDataStructures.HighlitedAreaObjectEdge = Ms(MSitem).Edge
                Case 6 'Solid
                    cSapDataStructures.HighlitedObjectType = "SolidObject"
                    cSapDataStructures.HighlitedSolidObject = Ms(MSitem).id
                Case 7 'NLLink
                    cSapDataStructures.HighlitedObjectType = "NLLinkObject"
                    cSapDataStructures.HighlitedNLLinkObject = Ms(MSitem).id
                Case 17 'Gen Ref Line
                    cSapDataStructures.HighlitedObjectType = "GenRefLineObject"
                    cSapDataStructures.HighlitedGenRefLineObject = Ms(MSitem).id
                    cSapDataStructures.GenRefLineStationClicked = Ms(MSitem).GenRefLineStation
                    cSapDataStructures.GenRefLineCurrentWindowType = ws.Display.Orthoview
                Case 18 'Hinge
                    cSapDataStructures.HighlitedObjectType = "HingeObject"
                    cSapDataStructures.HighlitedHingeLine = Ms(MSitem).id
                    cSapDataStructures.HingeNumClicked = Ms(MSitem).HingeNum
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Segments are taken in order, and the first one within dM wins. With fewer than two screen
    ''' points the loop does not run, and the result is False.
    ''' </summary>
    Public Shared Function FindMultiSegmentLineClick(ByRef ipw As Integer, ByRef x As Double, ByRef y As Double, ByRef OneLineObject As SAP2000Form.S_LINEOBJECTS, ByRef Distance As Double, _
                                    ByRef RD As Double, ByRef dM As Double, ByRef itag As Integer, ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY) As Boolean

        'This function finds the multi-segment line
        'INPUTS
        '   ipw - global presentwindow number
        '   x,y - screen coordinates of the click point
        '   OneLineObject - multi-segment line object
        '   dM - change accepted near object as a click
        '   itag - select case parameter
        'OUTPUTS
        '   RD - user coordinate of closest point
        '   Distance - screen distance between mouse and selected line
        'RETURNS
        '   True if x,y is within dM of the line
        '   False otherwise

        Dim i As Integer
        Dim LineSegmentLength As Double
        Dim FoundIt As Boolean
        Dim xxi() As Double, yyi() As Double
        Dim gxxi() As Double, gyyi() As Double, gzzi() As Double
        Dim ni As Integer

        FoundIt = False

        ' get the screen coordinates of the multi-segment line object points
        GetMultiSegmentScreenCoords(ipw, OneLineObject, ni, xxi, yyi, gxxi, gyyi, gzzi, itag, ws)

        LineSegmentLength = 0.0#

        ' Segments are tested in screen coordinates, but their lengths are summed in global
        ' coordinates so that RD becomes a fraction of the real line length.
        For i = 2 To ni
            If (xMath.FindLineClick(x, y, xxi(i - 1), yyi(i - 1), xxi(i), yyi(i), Distance, RD, dM)) Then

                FoundIt = True

                ' obtain the relative station of the click point by accumulating
                ' segment lengths and adding ratio of clicked segment length
                ' to total length
                LineSegmentLength = LineSegmentLength + RD * System.Math.Sqrt(((gxxi(i) - gxxi(i - 1)) ^ 2) + ((gyyi(i) - gyyi(i - 1)) ^ 2) + ((gzzi(i) - gzzi(i - 1)) ^ 2))
                ' For example, with segment lengths 2 and 4, an XL of 6, and a hit at 0.5 on the
                ' second segment, RD = (2 + 0.5 * 4) / 6, which is about 0.667.
                RD = LineSegmentLength / OneLineObject.XL

                ' line is selected, don't consider remaining segments
                Exit For
            End If

            ' obtain the relative station of the click point by accumulating
            ' segment lengths and adding full clicked segment length to total
            LineSegmentLength = LineSegmentLength + System.Math.Sqrt(((gxxi(i) - gxxi(i - 1)) ^ 2) + ((gyyi(i) - gyyi(i - 1)) ^ 2) + ((gzzi(i) - gzzi(i - 1)) ^ 2))

        Next i

        ' return outcome
        FindMultiSegmentLineClick = FoundIt

    End Function

    ''' <summary>
    ''' The arrays are 1-based, and index 0 is left unused. With itag 1 and nelm &lt; 1, num is 0
    ''' and the arrays are not resized.
    ''' </summary>
    Public Shared Sub GetMultiSegmentScreenCoords(ByRef ipw As Integer, ByRef OneLineObject As SAP2000Form.S_LINEOBJECTS, ByRef num As Integer, ByRef xx() As Double, ByRef yy() As Double, ByRef gxx() As Double, ByRef gyy() As Double, ByRef gzz() As Double, ByRef itag As Integer, ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY)

        'this subroutine calculates the screen coordinates of the line object points.
        'arguments are passed by reference for maximum passing speed
        'INPUTS
        ' OneLineObject
        ' global presentwindow as integer
        ' itag

        'OUTPUTS
        ' num - number of points on line
        ' xx - screen coordinates of the points
        ' yy - screen coordinates of the points

        Dim id As Integer
        Dim zmouse As Double
        Dim ymouse As Double
        Dim NodeID As Integer

        ' check if line is evaluated by its elements points
        If (itag = 1) Then

            ' line is evaluated by elements

            If OneLineObject.nelm > 0 Then

                ' user the element points as the line points
                num = OneLineObject.nelm + 1

                ' nelm elements give nelm + 1 points. For example, 3 elements give 4 points.
                ReDim xx(num)   'graphics coordinates
                ReDim yy(num)
                ReDim gxx(num)   'global coordinates
                ReDim gyy(num)
                ReDim gzz(num)

                For id = 1 To num

                    ' obtain the element point ID
                    If (id < num) Then
                        ' Points 1 to nelm are the start points of consecutive elements from elm1.
                        ' The last point is the end point of the last element.
                        NodeID = cSapDataStructures.LineElement(OneLineObject.elm1 + id - 1).point(1)
                    Else
                        NodeID = cSapDataStructures.LineElement(OneLineObject.elm1 + id - 2).point(2)
                    End If

                    ' obtain the global coordinates of the element point
                    gxx(id) = cSapDataStructures.PointElement(NodeID).gx
                    gyy(id) = cSapDataStructures.PointElement(NodeID).gy
                    gzz(id) = cSapDataStructures.PointElement(NodeID).gz

                    ' obtain the transformed coordinates of the point for the present coord system
                    Dim x2 As Double
                    Dim y2 As Double
                    Dim z2 As Double
                    cDraw.CoordinatesGet2(gxx(id), gyy(id), gzz(id), cSapDataStructures.PresentCoordSystem, 0, 0, x2, y2, z2)
                    ' apply vector offset to the transformed point
                    x2 = x2 + cSapDataStructures.Vect(NodeID).x
                    y2 = y2 + cSapDataStructures.Vect(NodeID).y
                    z2 = z2 + cSapDataStructures.Vect(NodeID).z

                    ' project the point to the screen
                    c2D.SetProjectedCoor(ipw, x2, y2, z2, xx(id), yy(id), zmouse, ymouse, ws)

                Next id

            Else

                ' manually added line has no elements
                num = 0

            End If

        Else

            ' line is evaluated by its multiple points

            Dim x2 As Double
            Dim y2 As Double
            Dim z2 As Double

            ' use multi-segment line points
            num = OneLineObject.cpoints

            ReDim xx(OneLineObject.cpoints)   'graphics coordinates
            ReDim yy(OneLineObject.cpoints)
            ReDim gxx(OneLineObject.cpoints)   'global coordinates
            ReDim gyy(OneLineObject.cpoints)
            ReDim gzz(OneLineObject.cpoints)

            For id = 1 To OneLineObject.cpoints

                gxx(id) = OneLineObject.cpoint(id).x
                gyy(id) = OneLineObject.cpoint(id).y
                gzz(id) = OneLineObject.cpoint(id).z

                ' obtain the transformed coordinates of the point for the present coord system
                GridCoordinates(cSapDataStructures.PresentCoordSystem, gxx(id), gyy(id), gzz(id), x2, y2, z2)

                ' project the point to the screen
                c2D.SetProjectedCoor(ipw, x2, y2, z2, xx(id), yy(id), zmouse, ymouse, ws)

            Next id

        End If

    End Sub

    ''' <summary>
    ''' System 1 is returned unchanged. Any other system subtracts its origin, then takes the dot
    ''' product with each column of T. With an identity T and an origin of (10,0,0), the global
    ''' point (12,3,0) becomes (2,3,0).
    ''' </summary>
    Public Shared Sub GridCoordinates(ByVal n As Long, ByVal gx As Double, ByVal gy As Double, ByVal gz As Double, ByRef x As Double, ByRef y As Double, ByRef z As Double)
        Dim tx As Double
        Dim ty As Double
        Dim tz As Double

        If (n = 1) Then
            x = gx
            y = gy
            z = gz
        Else
            Dim csysArray As SAP2000Form.COORDSYSTEMARRAY = cSapDataStructures.CoordSystem(n)
            tx = gx - csysArray.Ux
            ty = gy - csysArray.Uy
            tz = gz - csysArray.UZ
            x = csysArray.T(1, 1) * tx + csysArray.T(2, 1) * ty + csysArray.T(3, 1) * tz
            y = csysArray.T(1, 2) * tx + csysArray.T(2, 2) * ty + csysArray.T(3, 2) * tz
            z = csysArray.T(1, 3) * tx + csysArray.T(2, 3) * ty + csysArray.T(3, 3) * tz
        End If

    End Sub


    ''' <summary>
    ''' An edge hit is checked first and returns the edge number. Only then is the interior tested
    ''' through triangles. An interior hit leaves the edge at 0.
    ''' </summary>
    Public Shared Function FindPolyClick(ByRef x As Double, ByRef y As Double, ByRef pw As Integer, ByRef r As Integer, ByRef DB As Double, _
                                            ByVal areaObject As SAP2000Form.S_AREAOBJECTS, ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY, ByVal ModelUnitsPerPixelPW As Double) As Boolean
        Dim ipolys As DorveVo.SAP2000Form.TYAREAELEMENT
        Dim i As Integer
        Dim k As Integer
        Dim kk As Integer
        Dim xn() As Double
        Dim yn() As Double
        Dim zn() As Double
        Dim id() As Double
        Dim x1 As Double, y1 As Double, y2 As Double, x2 As Double, x3 As Double, y3 As Double
        Dim Distance As Double
        Dim shrinkOffset As Double

        '   FindPolyClick() is True if the click point is in a polygon object

        '   To find if this point is inside a quadrilateral:
        ' First, form the four triangles which the areaObject is broken up into
        ' Second, loop over these four triangles and find if this click point
        '     x,y is inside
        ' Third, when a triangular area is found to be inside, find the
        '     centroid of the triangle and return that as the centroid of the
        '     areaObject

        FindPolyClick = False
        cSapDataStructures.HighlitedAreaObjectEdge = 0

        '   First check to see if x,y is within the near distance of the
        '   boundary lines of the areaObject

        cPoly.GetPolyShrinkOffset(r, 2.0# * ModelUnitsPerPixelPW, shrinkOffset, areaObject)
        ' The inward offset applies only while shrinking is shown, so that the test matches the
        ' drawn outline.
        If Not ws.ItemShow.shrink Then shrinkOffset = 0.0#

        cPoly.ShrinkPolyArea(pw, r, shrinkOffset, 0, False, areaObject, ipolys, ws, xn, yn, zn, id, False)
        For k = 1 To areaObject.numpnts
            i = k
            kk = 1
            ' Edge k joins point k to point k+1, and the last edge closes back to point 1. For
            ' example, with 4 points, edge 4 joins points 4 and 1.
            If (k < areaObject.numpnts) Then kk = k + 1
            x1 = xn(i)
            y1 = yn(i)
            x2 = xn(kk)
            y2 = yn(kk)
            If (cSnap.FindLineSnapxy(pw, x, y, x1, y1, x2, y2, DB)) Then
                FindPolyClick = True
                cSapDataStructures.HighlitedAreaObjectEdge = k
                Exit Function
            End If

        Next k


        '   Second, set up the triangles which form the areaObject

        cPoly.PolyTrianglesxy(xn, yn, areaObject.numpnts)

        '   Second loop over these triangles until you find one that has
        '   the click point inside it.
        '   Then go to Step Three with that triangle number

        For k = 1 To cPoly.NumberPolyTriangles
            x1 = xn(cPoly.PolyTriangle(k).j1)
            y1 = yn(cPoly.PolyTriangle(k).j1)
            x2 = xn(cPoly.PolyTriangle(k).j2)
            y2 = yn(cPoly.PolyTriangle(k).j2)
            x3 = xn(cPoly.PolyTriangle(k).j3)
            y3 = yn(cPoly.PolyTriangle(k).j3)

            ' Find whether x,y falls inside this triangle or within DB of
            ' the triangle side lines
            If (xMath.FindAreaClick(x, y, x1, y1, x2, y2, x3, y3, x3, y3, Distance, DB) <> 0) Then
                FindPolyClick = True
                Exit Function
            End If

        Next k

    End Function
    ''' <summary>
    ''' Every element is scanned, and a hit returns -1. The tolerance is the pixel click size at the
    ''' present window's scale.
    ''' </summary>
    Public Shared Function FindTinyElemClick(ByVal x As Double, ByVal y As Double, ByVal Ne As Long, ByRef Distance As Double, ByVal ModelPixelsPerUnitPw As Double) As Long
        '   This function find if (x,y) is in the quadrilateral of any tiny element
        Dim Distance1 As Double
        Dim DB As Double
        Dim Ie As Long
        Dim X1 As Double, X2 As Double, X3 As Double, X4 As Double
        Dim Y1 As Double, Y2 As Double, Y3 As Double, Y4 As Double


        DB = cSapDataStructures.Dimensions.PixelClickSize / ModelPixelsPerUnitPw

        FindTinyElemClick = 0
        Distance = 1.0E+30

        For Ie = 1 To Ne
            X1 = cTinySect.TinyNo(cTinySect.TinyEl(Ie).IC).X3D
            Y1 = cTinySect.TinyNo(cTinySect.TinyEl(Ie).IC).Y3D

            X2 = cTinySect.TinyNo(cTinySect.TinyEl(Ie).JC).X3D
            Y2 = cTinySect.TinyNo(cTinySect.TinyEl(Ie).JC).Y3D

            X3 = cTinySect.TinyNo(cTinySect.TinyEl(Ie).lc).X3D
            Y3 = cTinySect.TinyNo(cTinySect.TinyEl(Ie).lc).Y3D

            X4 = cTinySect.TinyNo(cTinySect.TinyEl(Ie).KC).X3D
            Y4 = cTinySect.TinyNo(cTinySect.TinyEl(Ie).KC).Y3D

            If (xMath.FindAreaClick(x, y, X1, Y1, X2, Y2, X3, Y3, X4, Y4, Distance1, DB) <> 0) Then
                FindTinyElemClick = -1
                If (Distance > Distance1) Then Distance = Distance1
            End If

        Next Ie

    End Function

#End Region
End Class
