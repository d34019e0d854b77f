' Handles interactive drafting of a closed area outline made of edges, each edge held as an
' xCurveData in m_Curves.Curves. DAAreaObjectPolyForOneAreaObject runs on each click: it stores
' the point being placed (slot 0) into the current edge, starts new edges, and detects when the
' outline returns to its first point. DashAreaForOneAreaObject redraws the rubber-band preview on
' "Down" and "Move" from that same state. For single-segment previews it calls
' DraftingEntitiesForOneAreaObject, which adds snap and ortho drafting aids. All three depend on
' m_ClickCount (index of the current edge) and m_ClickCountForOneEdge (points placed on it)
' agreeing with the curve list.
#Region "Option Statements"
Option Strict Off
Option Explicit On
#End Region

#Region "Imports Statments"
Imports System
Imports System.Drawing
Imports System.Windows.Forms

Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D
Imports Microsoft.DirectX.Direct3DX

Imports DorveVo.Defaults
Imports CSIMDMath
Imports DorveVo.GlobalHandles

Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
#End Region

Partial Public Class GraphicsDX : Implements IDisposable

    ''' <summary>
    ''' Passed as the length factor to xMathCurve.ModifyCircleRadius2 while previewing a MULTILINEAR
    ''' edge.
    ''' </summary>
    Private m_LengthFactor As Double
    ''' <summary>
    ''' Number of points placed on the edge at m_Curves.Curves(m_ClickCount). It is 1 just after an
    ''' edge starts, grows by one per click on curved edges, and is set back to 0 when the area
    ''' closes.
    ''' </summary>
    Private m_ClickCountForOneEdge As Integer

#Region "Drafting Functions For Slab/Wall/RoofSlab"
    ''' <summary>
    ''' Rebuilds the temporary preview from scratch on each call and ends with one frame render. OP
    ''' selects the phase: "Down" shows the committed segment, "Move" shows the edge being dragged,
    ''' and "End" draws only the finished edges. LeastCount is the rounding step passed to the
    ''' circle-radius helpers.
    ''' </summary>
    Public Sub DashAreaForOneAreaObject(ByRef OP As String, ByVal LeastCount As Double)
        Dim i As Integer, AddedLines As Boolean = False
        Dim CurveOP As xCurveData

        ' Temp lines and blinker lines are cleared first, so every call draws only the current
        ' state and earlier previews never pile up.
        DXInitializeTempLinesAndTexts()
        DXInitializeBlinkerLines()

        Dim xc As Double, yc As Double, zc As Double
        Dim x1 As Double, y1 As Double, z1 As Double
        Dim x2 As Double, y2 As Double, z2 As Double
        Dim x4 As Double, y4 As Double
        Dim xs1 As Double, ys1 As Double, zs1 As Double, ws1 As Double
        Dim xs2 As Double, ys2 As Double, zs2 As Double, ws2 As Double
        Dim xs3 As Double, ys3 As Double, zs3 As Double, ws3 As Double
        Dim newcurve As xCurveData

        ' Finished edges 1 to m_ClickCount-1 are redrawn in XOR grey (&H808080 Xor &HFF gives
        ' &H80807F). If m_ClickCount is 1 or less, this loop does nothing.
        For i = 1 To m_ClickCount - 1
            DrawOneCurve(m_Curves.Curves(i), RGB(128, 128, 128) Xor &HFF, 0, False, 128, False, 0)
        Next i
        ' The current edge. Its slot 0 is the point being placed, slot 1 is the edge start, and
        ' slot 2 is the second stored point.
        CurveOP = m_Curves.Curves(m_ClickCount)
        Select Case OP
            ' On button press, the segment from slot 1 to slot 2 is drawn in world coordinates
            ' (last flags False). Once there is more than one edge, a closing line is also
            ' requested.
            Case "Down"
                DXAddOneTempLine(CurveOP.X(1), CurveOP.Y(1), CurveOP.Z(1), _
                                 CurveOP.X(2), CurveOP.Y(2), CurveOP.Z(2), _
                                 RGB(128, 128, 128) Xor &HFF, False, False)
                If m_ClickCount > 1 Then
                    DrawAreapathCloseLine(1)
                End If
            Case "Move"
                Select Case m_CurveType
                    ' A straight edge previews as a world-space line from its start to the point
                    ' being placed, followed by the snap and ortho aids.
                    Case CurveType.STRAIGHT
                        x1 = CurveOP.X(1)
                        y1 = CurveOP.Y(1)
                        z1 = CurveOP.Z(1)
                        x2 = CurveOP.X(0)
                        y2 = CurveOP.Y(0)
                        z2 = CurveOP.Z(0)
                        DXAddOneTempLine(CurveOP.X(1), CurveOP.Y(1), CurveOP.Z(1), _
                                        CurveOP.X(0), CurveOP.Y(0), CurveOP.Z(0), _
                                        RGB(128, 128, 128) Xor &HFF, False, False)
                        DraftingEntitiesForOneAreaObject(0, AddedLines)
                    ' With two or more points on a circular edge, the arc preview uses start (slot
                    ' 1), second point (slot 2) and the placed point (slot 0) as a centre-like
                    ' third point.
                    Case CurveType.CIRCULAR
                        If m_ClickCountForOneEdge > 1 Then
                            x1 = CurveOP.X(1)
                            y1 = CurveOP.Y(1)
                            z1 = CurveOP.Z(1)
                            x2 = CurveOP.X(2)
                            y2 = CurveOP.Y(2)
                            z2 = CurveOP.Z(2)
                            xc = CurveOP.X(0)
                            yc = CurveOP.Y(0)
                            zc = CurveOP.Z(0)
                            ' ModifyCircleRadius may adjust the plan coordinates using LeastCount.
                            ' When it returns True, the adjusted values are written back into the
                            ' current edge, so the stored curve follows the snapped arc. The Z
                            ' values are written back unchanged.
                            If (xMathCurve.ModifyCircleRadius _
                                        (x1, y1, x2, y2, xc, yc, LeastCount)) = True Then
                                CurveOP.X(1) = x1
                                CurveOP.Y(1) = y1
                                CurveOP.Z(1) = z1
                                CurveOP.X(2) = x2
                                CurveOP.Y(2) = y2
                                CurveOP.Z(2) = z2
                                CurveOP.X(0) = xc
                                CurveOP.Y(0) = yc
                                CurveOP.Z(0) = zc
                            End If
                            ' The three points are projected to screen space, because
                            ' DrawCircleWithThreePoints is given screen x and y only.
                            SetProjectedCoor(x1, y1, z1, xs1, ys1, zs1, ws1)
                            SetProjectedCoor(x2, y2, z2, xs2, ys2, zs2, ws2)
                            SetProjectedCoor(xc, yc, zc, xs3, ys3, zs3, ws3)
                            DrawCircleWithThreePoints(RGB(128, 128, 128) Xor &HFF, _
                                                  128, _
                                                  xs1, ys1, _
                                                  xs2, ys2, _
                                                  xs3, ys3, _
                                                  0, _
                                                  1, _
                                                  True, _
                                                  False, _
                                                  False)
                        Else
                            ' With only the start placed, a screen-space line runs from the start
                            ' to the placed point. The flag True marks the coordinates as already
                            ' projected, and the two depth values differ slightly (0.1 and 0.2).
                            x1 = CurveOP.X(1)
                            y1 = CurveOP.Y(1)
                            z1 = CurveOP.Z(1)
                            x2 = CurveOP.X(0)
                            y2 = CurveOP.Y(0)
                            z2 = CurveOP.Z(0)
                            SetProjectedCoor(x1, y1, z1, xs1, ys1, zs1, ws1)
                            SetProjectedCoor(x2, y2, z2, xs2, ys2, zs2, ws2)
                            DXAddOneTempLine(xs1, ys1, 0.1, xs2, ys2, 0.2, RGB(128, 128, 128) Xor &HFF, True, False)
                            DraftingEntitiesForOneAreaObject(0, AddedLines)
                        End If
                    ' A MULTILINEAR edge uses the same three slots as a circular one. However, the
                    ' helpers take the second point first and the start second.
                    Case CurveType.MULTILINEAR
                        If m_ClickCountForOneEdge > 1 Then
                            x1 = CurveOP.X(1)
                            y1 = CurveOP.Y(1)
                            z1 = CurveOP.Z(1)
                            x2 = CurveOP.X(2)
                            y2 = CurveOP.Y(2)
                            z2 = CurveOP.Z(2)
                            xc = CurveOP.X(0)
                            yc = CurveOP.Y(0)
                            zc = CurveOP.Z(0)
                            ' The swapped order (slot 2, then slot 1) and the extra m_LengthFactor
                            ' argument set this apart from the circular case. Adjusted values are
                            ' stored back only when the helper reports True.
                            If (xMathCurve.ModifyCircleRadius2 _
                                                      (x2, y2, x1, y1, xc, yc, m_LengthFactor, LeastCount)) = True Then
                                CurveOP.X(1) = x1
                                CurveOP.Y(1) = y1
                                CurveOP.Z(1) = z1
                                CurveOP.X(2) = x2
                                CurveOP.Y(2) = y2
                                CurveOP.Z(2) = z2
                                CurveOP.X(0) = xc
                                CurveOP.Y(0) = yc
                                CurveOP.Z(0) = zc
                            End If
                            ' A fourth point is derived from the centre and the two points. The
                            ' arc is then drawn through start, slot-0 point and that fourth point,
                            ' using the slot-0 Z for the fourth point.
                            Call _
                                xMathCurve.Get4thPointFromCircleCenterAndTwoPoints _
                                                      (x2, y2, x1, y1, xc, yc, x4, y4)
                            SetProjectedCoor(x1, y1, z1, xs1, ys1, zs1, ws1)
                            SetProjectedCoor(xc, yc, zc, xs2, ys2, zs2, ws2)
                            SetProjectedCoor(x4, y4, zc, xs3, ys3, zs3, ws3)
                            DrawCircleWithThreePoints(RGB(128, 128, 128) Xor &HFF, _
                                                  128, _
                                                  xs1, ys1, _
                                                  xs2, ys2, _
                                                  xs3, ys3, _
                                                  0, _
                                                  1, _
                                                  True, _
                                                  False, _
                                                  False)
                        Else
                            ' Before a second point exists, this matches the circular case, except
                            ' that both depth values are 0.1.
                            x1 = CurveOP.X(1)
                            y1 = CurveOP.Y(1)
                            z1 = CurveOP.Z(1)
                            x2 = CurveOP.X(0)
                            y2 = CurveOP.Y(0)
                            z2 = CurveOP.Z(0)
                            SetProjectedCoor(x1, y1, z1, xs1, ys1, zs1, ws1)
                            SetProjectedCoor(x2, y2, z2, xs2, ys2, zs2, ws2)
                            DXAddOneTempLine(xs1, ys1, 0.1, xs2, ys2, 0.1, RGB(128, 128, 128) Xor &HFF, True, False)
                            DraftingEntitiesForOneAreaObject(0, AddedLines)
                        End If
                    ' Free-form edges (BEZIER, SPLINE and type 5) share one preview. It draws the
                    ' control polygon as screen-space lines and, from three points on, the curve
                    ' itself.
                    Case CurveType.BEZIER, CurveType.SPLINE, 5
                        ' The first guide line goes from the start to slot 2 once a second point
                        ' exists, and otherwise from the start to the point being placed.
                        If m_ClickCountForOneEdge >= 2 Then
                            x1 = CurveOP.X(1)
                            y1 = CurveOP.Y(1)
                            z1 = CurveOP.Z(1)
                            x2 = CurveOP.X(2)
                            y2 = CurveOP.Y(2)
                            z2 = CurveOP.Z(2)
                        Else
                            x1 = CurveOP.X(1)
                            y1 = CurveOP.Y(1)
                            z1 = CurveOP.Z(1)
                            x2 = CurveOP.X(0)
                            y2 = CurveOP.Y(0)
                            z2 = CurveOP.Z(0)
                        End If
                        SetProjectedCoor(x1, y1, z1, xs1, ys1, zs1, ws1)
                        SetProjectedCoor(x2, y2, z2, xs2, ys2, zs2, ws2)
                        DXAddOneTempLine(xs1, ys1, 0.1, xs2, ys2, 0.1, RGB(128, 128, 128) Xor &HFF, True, False)
                        ' With a single point, only the drafting aids are added. With exactly two,
                        ' two lines run from slot 1 and slot 2 to the placed point, forming an
                        ' open triangle.
                        If m_ClickCountForOneEdge <= 1 Then
                            DraftingEntitiesForOneAreaObject(0, AddedLines)
                        ElseIf m_ClickCountForOneEdge = 2 Then
                            x1 = CurveOP.X(1)
                            y1 = CurveOP.Y(1)
                            z1 = CurveOP.Z(1)
                            x2 = CurveOP.X(0)
                            y2 = CurveOP.Y(0)
                            z2 = CurveOP.Z(0)
                            SetProjectedCoor(x1, y1, z1, xs1, ys1, zs1, ws1)
                            SetProjectedCoor(x2, y2, z2, xs2, ys2, zs2, ws2)
                            DXAddOneTempLine(xs1, ys1, 0.1, xs2, ys2, 0.1, RGB(128, 128, 128) Xor &HFF, True, False)
                            x1 = CurveOP.X(2)
                            y1 = CurveOP.Y(2)
                            z1 = CurveOP.Z(2)
                            x2 = CurveOP.X(0)
                            y2 = CurveOP.Y(0)
                            z2 = CurveOP.Z(0)
                            SetProjectedCoor(x1, y1, z1, xs1, ys1, zs1, ws1)
                            SetProjectedCoor(x2, y2, z2, xs2, ys2, zs2, ws2)
                            DXAddOneTempLine(xs1, ys1, 0.1, xs2, ys2, 0.1, RGB(128, 128, 128) Xor &HFF, True, False)
                        Else
                            ' From three points on, a temporary curve is built in drawing order.
                            ' The stored edge keeps its second click in slot 2 as a provisional
                            ' end, so slot 2 is moved to the end. For three points the order
                            ' becomes slot 1, slot 3, slot 0, slot 2.
                            newcurve = New xCurveData
                            newcurve.Curvetype = CurveOP.Curvetype
                            ' The temporary curve has one more point than the edge, because the
                            ' point being placed is included. The ReDim sizes the arrays to
                            ' indices 0 to n+1, and index 0 is left unused.
                            newcurve.Numpnts = m_ClickCountForOneEdge + 1
                            ReDim newcurve.X(m_ClickCountForOneEdge + 1)
                            ReDim newcurve.Y(m_ClickCountForOneEdge + 1)
                            ReDim newcurve.Z(m_ClickCountForOneEdge + 1)
                            ' Index 1 takes slot 1, the last index takes slot 2, the one before it
                            ' takes the placed point, and each middle index i takes slot i+1.
                            For i = 1 To m_ClickCountForOneEdge + 1
                                If i = 1 Then
                                    newcurve.X(i) = CurveOP.X(1)
                                    newcurve.Y(i) = CurveOP.Y(1)
                                    newcurve.Z(i) = CurveOP.Z(1)
                                ElseIf i = m_ClickCountForOneEdge + 1 Then
                                    newcurve.X(i) = CurveOP.X(2)
                                    newcurve.Y(i) = CurveOP.Y(2)
                                    newcurve.Z(i) = CurveOP.Z(2)
                                ElseIf i = m_ClickCountForOneEdge Then
                                    newcurve.X(i) = CurveOP.X(0)
                                    newcurve.Y(i) = CurveOP.Y(0)
                                    newcurve.Z(i) = CurveOP.Z(0)
                                Else
                                    newcurve.X(i) = CurveOP.X(i + 1)
                                    newcurve.Y(i) = CurveOP.Y(i + 1)
                                    newcurve.Z(i) = CurveOP.Z(i + 1)
                                End If
                            Next i
                            ' The rebuilt curve is drawn with the screen flag True, like the other
                            ' previews in this branch.
                            DrawOneCurve(newcurve, RGB(128, 128, 128) Xor &HFF, 0, True, 128, False, 0)
                            ' Control polygon lines for three points: slot 1 to slot 3, slot 2 to
                            ' the placed point, and slot 3 to the placed point. For larger counts,
                            ' each middle slot i links to slot i+1, and the last slot links to the
                            ' placed point.
                            For i = 1 To m_ClickCountForOneEdge
                                If i = 1 Then
                                    x1 = CurveOP.X(1)
                                    y1 = CurveOP.Y(1)
                                    z1 = CurveOP.Z(1)
                                    x2 = CurveOP.X(3)
                                    y2 = CurveOP.Y(3)
                                    z2 = CurveOP.Z(3)
                                    SetProjectedCoor(x1, y1, z1, xs1, ys1, zs1, ws1)
                                    SetProjectedCoor(x2, y2, z2, xs2, ys2, zs2, ws2)
                                    DXAddOneTempLine(xs1, ys1, 0.1, xs2, ys2, 0.1, RGB(128, 128, 128) Xor &HFF, True, False)
                                ElseIf i = 2 Then
                                    x1 = CurveOP.X(2)
                                    y1 = CurveOP.Y(2)
                                    z1 = CurveOP.Z(2)
                                    x2 = CurveOP.X(0)
                                    y2 = CurveOP.Y(0)
                                    z2 = CurveOP.Z(0)
                                    SetProjectedCoor(x1, y1, z1, xs1, ys1, zs1, ws1)
                                    SetProjectedCoor(x2, y2, z2, xs2, ys2, zs2, ws2)
                                    DXAddOneTempLine(xs1, ys1, 0.1, xs2, ys2, 0.1, RGB(128, 128, 128) Xor &HFF, True, False)
                                Else
                                    x1 = CurveOP.X(i)
                                    y1 = CurveOP.Y(i)
                                    z1 = CurveOP.Z(i)
                                    If i = m_ClickCountForOneEdge Then
                                        x2 = CurveOP.X(0)
                                        y2 = CurveOP.Y(0)
                                        z2 = CurveOP.Z(0)
                                    Else
                                        x2 = CurveOP.X(i + 1)
                                        y2 = CurveOP.Y(i + 1)
                                        z2 = CurveOP.Z(i + 1)
                                    End If
                                    SetProjectedCoor(x1, y1, z1, xs1, ys1, zs1, ws1)
                                    SetProjectedCoor(x2, y2, z2, xs2, ys2, zs2, ws2)
                                    DXAddOneTempLine(xs1, ys1, 0.1, xs2, ys2, 0.1, RGB(128, 128, 128) Xor &HFF, True, False)
                                End If
                            Next i
                        End If
                End Select
            ' "End" adds nothing beyond the finished edges drawn above, so the preview stops
            ' showing the edge in progress.
            Case "End"
        End Select
        ' The local reference is released, then one frame is rendered so the temp lines appear at
        ' once.
        CurveOP = Nothing
        oneFrameRender()
    End Sub
    ''' <summary>
    ''' Adds snap and ortho drafting aids for the segment from the current edge's start (slot 1) to
    ''' the point being placed (slot 0). IsDisplayingOrthoDimesnion is passed through by reference
    ''' to DraftingEntitiesDisplay.
    ''' </summary>
    Private Function DraftingEntitiesForOneAreaObject(ByVal CurrentMode As Integer, _
                                                    ByRef IsDisplayingOrthoDimesnion As Boolean) As Boolean
        Dim txMid As Double, tyMid As Double, tzMid As Double
        Dim xReal As Double, yReal As Double, zReal As Double
        Dim xRealEnd As Double, yRealEnd As Double, zRealEnd As Double
        Dim xScreen As Double, yScreen As Double
        Dim snapLength As Double
        Dim ix As Integer, jx As Integer, kx As Integer, factor As Integer
        Dim IsOrtho As Boolean = False
        Dim OrthoRealLength As Double, FontSize As Double

        Dim CurveObject As xCurveData = m_Curves.Curves(m_ClickCount)

        ' OrthoRealLength is the real length that DXGetRealLengthFromScreenLength returns for this
        ' segment with the argument 10. It scales the snap distance, so the snap follows the zoom
        ' level.
        OrthoRealLength = _
                                DXGetRealLengthFromScreenLength(CurveObject.X(1), CurveObject.Y(1), CurveObject.Z(1), _
                                CurveObject.X(0), CurveObject.Y(0), CurveObject.Z(0), 10)
        CurveObject = Nothing
        ' The snap distance is one sixteenth of that length. For example, 8.0 gives a snap length
        ' of 0.5.
        snapLength = OrthoRealLength / 16.0#

        FontSize = FontSizeForSnapAndDrafting
        Dim CurveObj As xCurveData = m_Curves.Curves(m_ClickCount)
        xReal = CurveObj.X(1)
        xRealEnd = CurveObj.X(0)
        yReal = CurveObj.Y(1)
        yRealEnd = CurveObj.Y(0)
        zReal = CurveObj.Z(1)
        zRealEnd = CurveObj.Z(0)
        ' Only the second projection is used later: txMid and tyMid give the screen position of
        ' the placed point for the drafting display. The first projection's depth is overwritten
        ' by the second.
        TransformRealToScreen(CurveObj.X(1), CurveObj.Y(1), CurveObj.Z(1), xScreen, yScreen, tzMid)
        TransformRealToScreen(CurveObj.X(0), CurveObj.Y(0), CurveObj.Z(0), txMid, tyMid, tzMid)
        CurveObj = Nothing
        Dim dx As Double, dy As Double, DLength As Double
        ' The direction runs from start to placed point in plan (X, Y only). Z is ignored, so a
        ' purely vertical move counts as zero length.
        dx = -(xReal - xRealEnd)
        dy = -(yReal - yRealEnd)
        DLength = Math.Sqrt(dx ^ 2 + dy ^ 2)
        ' A zero-length segment gives no direction for the ortho check, so the function leaves
        ' before drawing anything.
        If DLength <= 0 Then Exit Function
        ' The plan direction decides whether the segment counts as orthogonal. That result is
        ' passed into the display call.
        IsOrtho = PerformOrthoCheckWhileDrafting(dx, dy)
        DraftingEntitiesDisplay(CurrentMode, xReal, yReal, zReal, xRealEnd, yRealEnd, zRealEnd, txMid, tyMid, snapLength, OrthoRealLength, IsOrtho, FontSize, ix, jx, kx, factor, IsDisplayingOrthoDimesnion, False, True)
        ' After the aids are drawn, a closing line to the outline start is requested with argument
        ' 0, unlike the 1 used on button press.
        DrawAreapathCloseLine(0)
    End Function
    ''' <summary>
    ''' Records one click into the outline and updates the edge and point counters. Done is both
    ''' input and output: the caller can pass True to force finishing, and the method sets it to
    ''' True when the clicked point lands within LengthTol of the outline's first point. LengthTol
    ''' is compared per axis, not as a distance.
    ''' </summary>
    Public Sub DAAreaObjectPolyForOneAreaObject(ByRef Done As Boolean, ByVal LengthTol As Double)
        Dim i As Integer
        Dim ClosureY As Boolean
        Dim ANewEdge As Boolean = False
        Dim AddLines As Boolean = False
        ' The incoming Done is kept, so the end of the method can tell whether closure was
        ' detected during this call.
        Dim DoneLocal As Boolean = Done
        ClosureY = False
        ' A click adds a point to the current edge only for non-straight types with an edge
        ' already in progress. Otherwise the click starts a new edge.
        If m_CurveType > 0 And m_ClickCountForOneEdge > 0 Then
            AddLines = True
        End If
        If Done = False Then
            ' A new edge starts at slot 2 of the previous edge. Its provisional slot 2 is set to
            ' the outline's first point, which keeps the shape closed while it is being drawn.
            If AddLines = False Then
                m_ClickCount += 1
                m_ClickCountForOneEdge = 1
                m_Curves.Curves.Add(New xCurveData)
                m_Curves.Curves(m_ClickCount).Initialize()
                With m_Curves.Curves(m_ClickCount)
                    .X(m_ClickCountForOneEdge) = m_Curves.Curves(m_ClickCount - 1).X(2)
                    .Y(m_ClickCountForOneEdge) = m_Curves.Curves(m_ClickCount - 1).Y(2)
                    .Z(m_ClickCountForOneEdge) = m_Curves.Curves(m_ClickCount - 1).Z(2)
                    If m_ClickCount > 0 Then
                        .X(m_ClickCountForOneEdge + 1) = m_Curves.Curves(1).X(1)
                        .Y(m_ClickCountForOneEdge + 1) = m_Curves.Curves(1).Y(1)
                        .Z(m_ClickCountForOneEdge + 1) = m_Curves.Curves(1).Z(1)
                    End If
                End With
            Else
                ' The second point of a curved edge goes into slot 2 as the current placed point.
                ' There is no ReDim here, so slot 2 must already exist on the edge.
                If m_ClickCountForOneEdge = 1 Then
                    m_ClickCountForOneEdge += 1
                    With m_Curves.Curves(m_ClickCount)
                        .Numpnts = 2
                        .X(2) = m_Curves.Curves(m_ClickCount).X(0)
                        .Y(2) = m_Curves.Curves(m_ClickCount).Y(0)
                        .Z(2) = m_Curves.Curves(m_ClickCount).Z(0)
                    End With
                Else
                    ' Each further point increases the count, and ReDim Preserve grows the arrays
                    ' so slot n exists. Earlier points are kept, and the placed point (slot 0) is
                    ' copied into slot n.
                    m_ClickCountForOneEdge += 1
                    With m_Curves.Curves(m_ClickCount)
                        .Numpnts = m_ClickCountForOneEdge
                        ReDim Preserve .X(m_ClickCountForOneEdge)
                        ReDim Preserve .Y(m_ClickCountForOneEdge)
                        ReDim Preserve .Z(m_ClickCountForOneEdge)
                        .X(m_ClickCountForOneEdge) = m_Curves.Curves(m_ClickCount).X(0)
                        .Y(m_ClickCountForOneEdge) = m_Curves.Curves(m_ClickCount).Y(0)
                        .Z(m_ClickCountForOneEdge) = m_Curves.Curves(m_ClickCount).Z(0)
                    End With
                End If
            End If
            ' The stored Curvetype codes are 0 for straight, 1 for circular and MULTILINEAR, 2 for
            ' Bezier, 3 for spline and 4 for type 5. Code further down tests these stored codes.
            Select Case m_CurveType
                Case CurveType.STRAIGHT
                    m_Curves.Curves(m_ClickCount).Curvetype = 0
                ' A circular edge is complete after its third point. A new edge then starts at
                ' slot 2 of the arc, and the per-edge counter goes back to 1.
                Case CurveType.CIRCULAR
                    m_Curves.Curves(m_ClickCount).Curvetype = 1
                    If m_ClickCountForOneEdge = 3 Then
                        m_ClickCount += 1
                        m_Curves.Curves.Add(New xCurveData)
                        m_Curves.Curves(m_ClickCount).Initialize()
                        With m_Curves.Curves(m_ClickCount)
                            .X(1) = m_Curves.Curves(m_ClickCount - 1).X(2)
                            .Y(1) = m_Curves.Curves(m_ClickCount - 1).Y(2)
                            .Z(1) = m_Curves.Curves(m_ClickCount - 1).Z(2)
                        End With
                        m_ClickCountForOneEdge = 1
                    End If
                Case CurveType.MULTILINEAR
                    m_Curves.Curves(m_ClickCount).Curvetype = 1
                    ' At the third MULTILINEAR point, the fourth point is computed from slot 2,
                    ' slot 1 and slot 3 (plan only). Slot 3 becomes that fourth point and slot 2
                    ' takes the plan position of the third click. The next edge therefore starts
                    ' from the third click's X and Y, with slot 2's old Z.
                    If m_ClickCountForOneEdge = 3 Then
                        Dim CurveObj As xCurveData = m_Curves.Curves(m_ClickCount)
                        Dim xo As Double, yo As Double, xe As Double, ye As Double, _
                            xc As Double, yc As Double, _
                            zo As Double, ze As Double, zc As Double, _
                            x4 As Double, y4 As Double
                        xo = CurveObj.X(1)
                        yo = CurveObj.Y(1)
                        zo = CurveObj.Z(1)
                        xe = CurveObj.X(2)
                        ye = CurveObj.Y(2)
                        ze = CurveObj.Z(2)
                        xc = CurveObj.X(3)
                        yc = CurveObj.Y(3)
                        zc = CurveObj.Z(3)
                        Call xMathCurve.Get4thPointFromCircleCenterAndTwoPoints _
                                                       (xe, ye, xo, yo, xc, yc, x4, y4)
                        CurveObj.X(3) = x4
                        CurveObj.Y(3) = y4
                        CurveObj.X(2) = xc
                        CurveObj.Y(2) = yc
                        CurveObj = Nothing
                        m_ClickCount += 1
                        m_Curves.Curves.Add(New xCurveData)
                        m_Curves.Curves(m_ClickCount).Initialize()
                        With m_Curves.Curves(m_ClickCount)
                            .X(1) = m_Curves.Curves(m_ClickCount - 1).X(2)
                            .Y(1) = m_Curves.Curves(m_ClickCount - 1).Y(2)
                            .Z(1) = m_Curves.Curves(m_ClickCount - 1).Z(2)
                        End With
                        m_ClickCountForOneEdge = 1
                    End If
                Case CurveType.BEZIER
                    m_Curves.Curves(m_ClickCount).Curvetype = 2
                Case CurveType.SPLINE
                    m_Curves.Curves(m_ClickCount).Curvetype = 3
                Case 5
                    m_Curves.Curves(m_ClickCount).Curvetype = 4
            End Select
            ' Free-form edges with more than three points end when the newest point is within
            ' LengthTol on all three axes of the previous point (a repeated click), the edge
            ' start, or slot 2. For example, with LengthTol 0.01, clicking (5,5,0) right after
            ' (5.004,5,0) ends the edge.
            If m_CurveType > 2 And m_ClickCountForOneEdge > 3 Then
                With m_Curves.Curves(m_ClickCount)
                    If Math.Abs(.X(m_ClickCountForOneEdge) - .X(m_ClickCountForOneEdge - 1)) _
                                                    < LengthTol AndAlso _
                                                    Math.Abs(.Y(m_ClickCountForOneEdge) - .Y(m_ClickCountForOneEdge - 1)) _
                                                    < LengthTol AndAlso _
                                                    Math.Abs(.Z(m_ClickCountForOneEdge) - .Z(m_ClickCountForOneEdge - 1)) _
                                                    < LengthTol Then
                        ANewEdge = True
                    End If
                    If Math.Abs(.X(m_ClickCountForOneEdge) - .X(1)) _
                                                    < LengthTol AndAlso _
                                                    Math.Abs(.Y(m_ClickCountForOneEdge) - .Y(1)) _
                                                    < LengthTol AndAlso _
                                                    Math.Abs(.Z(m_ClickCountForOneEdge) - .Z(1)) _
                                                    < LengthTol Then
                        ANewEdge = True
                    End If
                    If Math.Abs(.X(m_ClickCountForOneEdge) - .X(2)) _
                                                    < LengthTol AndAlso _
                                                    Math.Abs(.Y(m_ClickCountForOneEdge) - .Y(2)) _
                                                    < LengthTol AndAlso _
                                                    Math.Abs(.Z(m_ClickCountForOneEdge) - .Z(2)) _
                                                    < LengthTol Then
                        ANewEdge = True
                    End If
                End With
            End If
        End If
        ' Ending a free-form edge resets the point counter. Unless the edge is circular (code 1),
        ' the edge also drops its duplicate last point and moves the provisional slot 2 to the
        ' end.
        If ANewEdge = True Then
            m_ClickCountForOneEdge = 1
            ' Worked example: slots P1, P2, P3, P4, P4' with Numpnts 5. Numpnts becomes 4, the
            ' loop sets slot 2 to P3 and slot 3 to P4, and slot 4 to P2, giving P1, P3, P4, P2.
            If (m_Curves.Curves(m_ClickCount).Curvetype <> 1) Then
                With m_Curves.Curves(m_ClickCount)
                    .Numpnts = .Numpnts - 1
                    .X(0) = .X(2)
                    .Y(0) = .Y(2)
                    .Z(0) = .Z(2)
                    For i = 2 To .Numpnts - 1
                        .X(i) = .X(i + 1)
                        .Y(i) = .Y(i + 1)
                        .Z(i) = .Z(i + 1)
                    Next i
                    .X(.Numpnts) = .X(0)
                    .Y(.Numpnts) = .Y(0)
                    .Z(.Numpnts) = .Z(0)
                End With
            End If
            ' The following edge starts at the last point of the one just ended, which is slot
            ' Numpnts after the reordering.
            m_ClickCount += 1
            m_Curves.Curves.Add(New xCurveData)
            m_Curves.Curves(m_ClickCount).Initialize()
            With m_Curves.Curves(m_ClickCount)
                i = m_Curves.Curves(m_ClickCount - 1).Numpnts
                .X(m_ClickCountForOneEdge) = m_Curves.Curves(m_ClickCount - 1).X(i)
                .Y(m_ClickCountForOneEdge) = m_Curves.Curves(m_ClickCount - 1).Y(i)
                .Z(m_ClickCountForOneEdge) = m_Curves.Curves(m_ClickCount - 1).Z(i)
            End With
        End If
        ' Closure test: the newest point of the current edge is compared per axis with the
        ' outline's first point. The test runs only once there is more than one edge.
        If m_ClickCount > 1 Then
            With m_Curves
                If Math.Abs(.Curves(1).X(1) - .Curves(m_ClickCount).X(m_ClickCountForOneEdge)) < LengthTol AndAlso _
                        Math.Abs(.Curves(1).Y(1) - .Curves(m_ClickCount).Y(m_ClickCountForOneEdge)) < LengthTol AndAlso _
                        Math.Abs(.Curves(1).Z(1) - .Curves(m_ClickCount).Z(m_ClickCountForOneEdge)) < LengthTol Then
                    ' If the closing point opened a fresh edge (one point only), that edge is
                    ' dropped by lowering m_ClickCount, and the previous edge becomes the last
                    ' one.
                    If m_ClickCountForOneEdge = 1 Then
                        m_ClickCount -= 1
                    Else
                        ' Otherwise the current edge is replaced by a straight two-point segment
                        ' from the previous edge's end to the outline start. The previous end is
                        ' slot 2 for arcs (code 1) and slot Numpnts for other types.
                        .Curves(m_ClickCount).Curvetype = 0
                        .Curves(m_ClickCount).Numpnts = 2
                        ReDim .Curves(m_ClickCount).X(2)
                        ReDim .Curves(m_ClickCount).Y(2)
                        ReDim .Curves(m_ClickCount).Z(2)
                        If .Curves(m_ClickCount - 1).Curvetype = 1 Then
                            .Curves(m_ClickCount).X(1) = .Curves(m_ClickCount - 1).X(2)
                            .Curves(m_ClickCount).Y(1) = .Curves(m_ClickCount - 1).Y(2)
                            .Curves(m_ClickCount).Z(1) = .Curves(m_ClickCount - 1).Z(2)
                        Else
                            .Curves(m_ClickCount).X(1) = .Curves(m_ClickCount - 1).X(.Curves(m_ClickCount - 1).Numpnts)
                            .Curves(m_ClickCount).Y(1) = .Curves(m_ClickCount - 1).Y(.Curves(m_ClickCount - 1).Numpnts)
                            .Curves(m_ClickCount).Z(1) = .Curves(m_ClickCount - 1).Z(.Curves(m_ClickCount - 1).Numpnts)
                        End If
                        .Curves(m_ClickCount).X(2) = .Curves(1).X(1)
                        .Curves(m_ClickCount).Y(2) = .Curves(1).Y(1)
                        .Curves(m_ClickCount).Z(2) = .Curves(1).Z(1)
                    End If
                    Done = True
                End If
            End With
        End If
        ' If the outline is not closed, the method stops after the first point of an edge, or
        ' after the second point of a curved edge, so those edges keep collecting clicks.
        If Done = False AndAlso Not Done Then
            If m_ClickCountForOneEdge = 1 Then
                Exit Sub
            ElseIf m_ClickCountForOneEdge = 2 And m_CurveType > 0 Then
                Exit Sub
            End If
        End If
        If Done = False Then

            If m_ClickCountForOneEdge = 2 And m_CurveType = CurveType.STRAIGHT Then
                Done = True
            End If
            If m_ClickCountForOneEdge = 3 And (m_CurveType = CurveType.CIRCULAR Or m_CurveType = CurveType.MULTILINEAR) Then
                Done = True
            End If
        End If
        ' Everything below runs only once the outline is finished, either because the caller
        ' passed Done as True or because the closure test above set it.
        If Done = False Then Exit Sub


        With m_Curves.Curves(m_ClickCount)
            Dim X0 As Double, y0 As Double, Z0 As Double, X1 As Double, Y1 As Double, Z1 As Double
            X0 = .X(1)
            y0 = .Y(1)
            Z0 = .Z(1)
            X1 = .X(2)
            Y1 = .Y(2)
            Z1 = .Z(2)
            ' ClosureY records whether the last edge is still curved. Only a curved last edge, not
            ' already ended by a repeated click, is reordered below.
            If .Curvetype = 0 Then
                ClosureY = False
            Else
                ClosureY = True
            End If
            ' Circular and MULTILINEAR edges already hold their points in final order, so only the
            ' three free-form types are reordered. Their three branches are identical.
            If ClosureY = True AndAlso Not ANewEdge AndAlso m_CurveType <> CurveType.CIRCULAR AndAlso m_CurveType <> CurveType.MULTILINEAR Then
                If m_CurveType = CurveType.BEZIER Then
                    ' When closure was detected in this call, the last point duplicates the
                    ' closing click and is dropped. When the caller forced Done, every point is
                    ' kept. In both cases slot 2 is then moved to the end, as when an edge is
                    ' ended.
                    If Not DoneLocal Then .Numpnts = .Numpnts - 1
                    .X(0) = .X(2)
                    .Y(0) = .Y(2)
                    .Z(0) = .Z(2)
                    For i = 2 To .Numpnts - 1
                        .X(i) = .X(i + 1)
                        .Y(i) = .Y(i + 1)
                        .Z(i) = .Z(i + 1)
                    Next i
                    .X(.Numpnts) = .X(0)
                    .Y(.Numpnts) = .Y(0)
                    .Z(.Numpnts) = .Z(0)
                ElseIf m_CurveType = CurveType.SPLINE Then
                    If Not DoneLocal Then .Numpnts = .Numpnts - 1
                    .X(0) = .X(2)
                    .Y(0) = .Y(2)
                    .Z(0) = .Z(2)
                    For i = 2 To .Numpnts - 1
                        .X(i) = .X(i + 1)
                        .Y(i) = .Y(i + 1)
                        .Z(i) = .Z(i + 1)
                    Next i
                    .X(.Numpnts) = .X(0)
                    .Y(.Numpnts) = .Y(0)
                    .Z(.Numpnts) = .Z(0)
                ElseIf m_CurveType = 5 Then
                    If Not DoneLocal Then .Numpnts = .Numpnts - 1
                    .X(0) = .X(2)
                    .Y(0) = .Y(2)
                    .Z(0) = .Z(2)
                    For i = 2 To .Numpnts - 1
                        .X(i) = .X(i + 1)
                        .Y(i) = .Y(i + 1)
                        .Z(i) = .Z(i + 1)
                    Next i
                    .X(.Numpnts) = .X(0)
                    .Y(.Numpnts) = .Y(0)
                    .Z(.Numpnts) = .Z(0)
                End If
            End If
        End With
        ' A curved last edge with only two points gets a new edge appended, starting at its slot
        ' 2, so the outline can still be closed by the segment written below.
        If m_ClickCount > 1 Then
            If m_Curves.Curves(m_ClickCount).Curvetype <> 0 Then
                If m_ClickCountForOneEdge = 2 Then
                    m_ClickCount += 1
                    m_ClickCountForOneEdge = 1
                    m_Curves.Curves.Add(New xCurveData)
                    m_Curves.Curves(m_ClickCount).Initialize()
                    With m_Curves.Curves(m_ClickCount)
                        .X(m_ClickCountForOneEdge) = m_Curves.Curves(m_ClickCount - 1).X(2)
                        .Y(m_ClickCountForOneEdge) = m_Curves.Curves(m_ClickCount - 1).Y(2)
                        .Z(m_ClickCountForOneEdge) = m_Curves.Curves(m_ClickCount - 1).Z(2)
                    End With
                End If
            End If
        End If
        ' Slot 0 of every edge is cleared, so no point being placed remains in the stored data.
        ' Any edge with two points or fewer is reduced to straight (code 0).
        For i = 1 To m_ClickCount
            With m_Curves.Curves(i)
                .X(0) = 0
                .Y(0) = 0
                .Z(0) = 0
                ' For example, a Bezier edge ended after two points is stored as a straight
                ' segment.
                If .Numpnts <= 2 Then .Curvetype = 0
            End With
        Next i
        ' The last edge's slot 2 is forced onto the outline's first point. This closes the outline
        ' exactly, whatever small gap LengthTol allowed.
        If m_ClickCount > 1 Then
            With m_Curves
                .Curves(m_ClickCount).X(2) = .Curves(1).X(1)
                .Curves(m_ClickCount).Y(2) = .Curves(1).Y(1)
                .Curves(m_ClickCount).Z(2) = .Curves(1).Z(1)
            End With
        End If
        ' Done changed only when closure was found during this call. When the caller passed Done
        ' as True, drawing state and counters are left as they are.
        If DoneLocal <> Done Then 'If the end of the current object is the same as the beginning we quit
            ToolIsDrawing = False
            m_ClickCount = 0
            m_ClickCountForOneEdge = 0
        End If


    End Sub
#End Region

End Class
