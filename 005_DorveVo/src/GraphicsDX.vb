' Draws temporary drafting feedback for a segment from point a to point b while it is being
' placed: ortho markers, an extended guide line, an angle arc with its label, and dimension lines
' with length text, all as temporary lines and text. DraftingEntitiesDisplay is the entry point.
' It fixes the four colours and calls the helpers in a set order, because
' DraftingEntitiesOrthogonalLines writes the ortho flag that the later helpers read. m_OrthoView
' decides whether geometry keeps each point's own Z or is drawn flat at ModelDatum, and
' m_DraftingPlane picks between the 2D and 3D dimension routines. DXGetRealLengthFromScreenLength
' converts a screen-space distance into a model-space one.
Imports System.Math
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D
Imports ZenleLixBCFormFactory
Imports ZenleLixBCInterfaces

Partial Public Class GraphicsDX
    Implements IDisposable

#Region " Class Variables "
    Private Const DASH_LINE_LENGTH As Integer = 10


    'Class to perform graphics display.

    Dim FontSizeForSnapAndDrafting As Single
    ''' <summary>
    ''' Zero selects drawing with each point's own Z and an ortho test on both XY and XZ. Any other
    ''' value draws flat at ModelDatum, tests only XY, and is the only case in which the angle arc
    ''' is shown.
    ''' </summary>
    Dim m_OrthoView As Integer
    ''' <summary>
    ''' Z height given to most flat-drawn geometry: the non-zero m_OrthoView branches and every line
    ''' and label from ShowOneDraftingLine.
    ''' </summary>
    Dim ModelDatum As Double
    ''' <summary>
    ''' Only ever tested against Nothing. With m_OrthoView zero, a non-Nothing plane switches
    ''' dimensions to ShowOneDraftingLine3D, and a Nothing plane is required for the extended guide
    ''' line in DraftingEntitiesHorizontalLine.
    ''' </summary>
    Dim m_DraftingPlane As ZENLELIXGraphicsWorkingPlane

#End Region

#Region " Public Functions "


    ''' <summary>
    ''' Both model points are projected to screen space. Each projection is then mapped back to
    ''' model space twice: as it is, and shifted by invalue along screen X. The XY distance between
    ''' those two model points is how far invalue screen units reach at that point. The larger of
    ''' the two results is returned, so the answer covers the point where the view scale is coarser.
    ''' </summary>
    Public Function DXGetRealLengthFromScreenLength(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal invalue As Double) As Double
        Dim d1 As Double
        Dim d2 As Double
        Dim x1n As Double, y1n As Double, z1n As Double, x2n As Double, y2n As Double, z2n As Double
        Dim x3n As Double, y3n As Double, z3n As Double
        TransformRealToScreen(x1, y1, z1, x1n, y1n, z1n)
        TransformRealToScreen(x2, y2, z2, x2n, y2n, z2n)
        ' x1..y2 are reused as scratch outputs from here on. This is harmless only because both
        ' screen projections were already taken from the original values. z3n only receives the
        ' unused Z output.
        TransferFromScreenToReal(x1n, y1n, z1n, x1, y1, z3n)
        TransferFromScreenToReal(x1n + invalue, y1n, z1n, x2, y2, z3n)
        ' Only X and Y enter the distance. For example, if the shifted point maps back 5 units
        ' away in X and 0 in Y, d1 is 5.
        d1 = Math.Sqrt((x1 - x2) ^ 2 + (y1 - y2) ^ 2)

        TransferFromScreenToReal(x2n, y2n, z2n, x1, y1, z3n)
        TransferFromScreenToReal(x2n + invalue, y2n, z2n, x2, y2, z3n)
        d2 = Math.Sqrt((x1 - x2) ^ 2 + (y1 - y2) ^ 2)

        ' Taking the maximum means a distance that depends on the view scale is sized for the
        ' coarser of the two ends.
        Return Math.Max(d1, d2)

    End Function

    ''' <summary>
    ''' Overwrites all four colour arguments with fixed values, so the caller's clr1..clr4 have no
    ''' effect. It then calls ortho markers, guide line, angle arc and dimension lines in that
    ''' order. OrthoCheck is passed by reference to the first helper, so the flag it computes is
    ''' what the guide-line, angle and dimension helpers receive.
    ''' </summary>
    Private Function DraftingEntitiesDisplay(ByVal currentMode As Integer, ByVal daxyxa As Double, ByVal daxyya As Double, ByVal daxyza As Double, ByVal daxyxb As Double, ByVal daxyyb As Double, ByVal daxyzb As Double, ByVal daxyxbp As Double, ByVal daxyybp As Double, ByVal Width As Double, ByVal Length As Double, ByVal OrthoCheck As Boolean, ByVal fontSize As Double, ByVal clr1 As Integer, ByVal clr2 As Integer, ByVal clr3 As Integer, ByVal clr4 As Integer, ByRef IsDisplayingOrthoDimesnion As Boolean, ByVal IsLineObject As Boolean, ByVal IsAreaObject As Boolean) As Boolean
        ' Magenta for ortho markers, green for the guide line, grey for arcs and dimension lines,
        ' blue for text.
        clr1 = RGB(255, 0, 255)
        ' Must run first: it replaces OrthoCheck and sets IsDisplayingOrthoDimesnion when the
        ' segment is ortho.
        DraftingEntitiesOrthogonalLines(clr1, daxyxa, daxyya, daxyza, daxyxb, daxyyb, daxyzb, daxyxbp, daxyybp, Width, Length, IsDisplayingOrthoDimesnion, OrthoCheck)
        clr2 = RGB(0, 255, 0)
        DraftingEntitiesHorizontalLine(clr2, daxyxa, daxyya, daxyza, daxyxb, daxyyb, daxyzb, daxyxbp, daxyybp, Width, Length, OrthoCheck)
        clr3 = RGB(128, 128, 128)
        clr4 = RGB(0, 0, 255)
        DraftingEntitiesToShowAngle(clr3, clr4, currentMode, daxyxa, daxyya, daxyza, daxyxb, daxyyb, daxyzb, daxyxbp, daxyybp, Width, Length, OrthoCheck, fontSize)
        DraftingEntitiesToShowDimensionLine(clr3, clr4, currentMode, daxyxa, daxyya, daxyza, daxyxb, daxyyb, daxyzb, daxyxbp, daxyybp, Width, Length, OrthoCheck, fontSize)

    End Function

    ''' <summary>
    ''' For a non-zero-length segment from a to b, draws one of two marks around b. If the segment
    ''' passes the ortho test, it draws two rails parallel to the segment with chevron ticks at both
    ''' ends. Otherwise it draws a diagonal X. It returns True only when the segment has length. For
    ''' zero length nothing is drawn, orthoCheck is left unchanged, and the default False is
    ''' returned.
    ''' </summary>
    Private Function DraftingEntitiesOrthogonalLines(ByVal clr As Integer, ByVal daxyxa As Double, ByVal daxyya As Double, ByVal daxyza As Double, ByVal daxyxb As Double, ByVal daxyyb As Double, ByVal daxyzb As Double, ByVal daxyxbp As Double, ByVal daxyybp As Double, ByVal Width As Double, ByVal Length As Double, ByRef IsDisplayingOrthoDimesnion As Boolean, ByRef orthoCheck As Boolean) As Boolean
        Const NUMPTS As Integer = 10
        Dim clr1 As Integer
        Dim dx As Double, dy As Double, dz As Double
        Dim len As Double
        Dim xoff(NUMPTS), yoff(NUMPTS), zoff(NUMPTS) As Double
        Dim axbx(NUMPTS), ayby(NUMPTS), azbz(NUMPTS), tx(NUMPTS) As Double
        Dim Length2 As Double, Zoro1 As Double, Zoro2 As Double
        Dim Multi As Double

        ' Draw ortho lines.
        dx = -(daxyxa - daxyxb)
        dy = -(daxyya - daxyyb)
        dz = -(daxyza - daxyzb)
        ' 3D length of b - a. It is the divisor for every unit-direction term below, so the whole
        ' body is guarded against zero.
        Length2 = Math.Sqrt((dx ^ 2) + (dy ^ 2) + (dz ^ 2))
        If Length2 > 0.0 Then
            ' With m_OrthoView zero, markers keep the Z of point b and the ortho test may also
            ' pass in the XZ plane.
            If m_OrthoView = 0 Then
                clr1 = clr
                ' The XY plane is tried first. The XZ pair is consulted only when XY fails, so
                ' either plane can make the segment ortho.
                orthoCheck = PerformOrthoCheckWhileDrafting(dx, dy)
                If orthoCheck = False Then
                    orthoCheck = PerformOrthoCheckWhileDrafting(dx, dz)
                End If
                If orthoCheck = True Then  ' looks better with Width = 8
                    ' The two rails are offset by Width along the XY normal (-dy, dx) and centred
                    ' on b over a span of Length. Example with a=(0,0), b=(10,0), Width=8,
                    ' Length=20: the rails run from (0,8) to (20,8) and from (0,-8) to (20,-8).
                    xoff(1) = daxyxb - Width * dy / Length2
                    yoff(1) = daxyyb + Width * dx / Length2
                    ' The normal has no Z component, so the rail ends differ in Z only by the
                    ' half-length step along dz.
                    zoff(1) = daxyzb - Length * dz / Length2 / 2.0

                    xoff(1) = xoff(1) - Length * dx / Length2 / 2.0
                    yoff(1) = yoff(1) - Length * dy / Length2 / 2.0
                    xoff(2) = xoff(1) + Length * dx / Length2
                    yoff(2) = yoff(1) + Length * dy / Length2
                    zoff(2) = zoff(1) + Length * dz / Length2


                    xoff(3) = daxyxb + Width * dy / Length2
                    yoff(3) = daxyyb - Width * dx / Length2
                    xoff(3) = xoff(3) - Length * dx / Length2 / 2.0
                    yoff(3) = yoff(3) - Length * dy / Length2 / 2.0
                    xoff(4) = xoff(3) + Length * dx / Length2
                    yoff(4) = yoff(3) + Length * dy / Length2
                    zoff(3) = daxyzb - Length * dz / Length2 / 2.0
                    zoff(4) = zoff(3) + Length * dz / Length2

                    ' Points 5 and 6 lie on the segment's axis, Length/2 + Width before and after
                    ' b. In the example above they are (-8,0) and (28,0).
                    xoff(5) = daxyxb - ((Length / 2.0) + Width) * dx / Length2
                    yoff(5) = daxyyb - ((Length / 2.0) + Width) * dy / Length2
                    zoff(5) = daxyzb - ((Length / 2.0) + Width) * dz / Length2

                    xoff(6) = daxyxb + ((Length / 2.0) + Width) * dx / Length2
                    yoff(6) = daxyyb + ((Length / 2.0) + Width) * dy / Length2
                    zoff(6) = daxyzb + ((Length / 2.0) + Width) * dz / Length2
                    ' Length2 is reused as the distance from axis point 5 to rail end 1 (XY only).
                    ' By symmetry this equals the distance from point 6 to rail end 2, so it
                    ' normalises all four ticks. In the example it is sqrt(64+64) ≈ 11.31.
                    Length2 = Math.Sqrt(((xoff(5) - (xoff(1))) ^ 2) + ((yoff(5) - (yoff(1))) ^ 2))
                    ' Ticks 7–10 run 4*Width from each axis point toward the matching rail ends,
                    ' forming a chevron at each end. In the example, tick 7 ends near (14.63,
                    ' 22.63).
                    xoff(7) = xoff(5) + ((xoff(1) - (xoff(5))) / Length2 * 4.0 * Width)
                    yoff(7) = yoff(5) + ((yoff(1) - (yoff(5))) / Length2 * 4.0 * Width)
                    zoff(7) = zoff(5)

                    xoff(8) = xoff(5) + ((xoff(3) - (xoff(5))) / Length2 * 4.0 * Width)
                    yoff(8) = yoff(5) + ((yoff(3) - (yoff(5))) / Length2 * 4.0 * Width)
                    zoff(8) = zoff(5)

                    xoff(9) = xoff(6) + ((xoff(2) - (xoff(6))) / Length2 * 4.0 * Width)
                    yoff(9) = yoff(6) + ((yoff(2) - (yoff(6))) / Length2 * 4.0 * Width)
                    zoff(9) = zoff(6)
                    xoff(10) = xoff(6) + ((xoff(4) - (xoff(6))) / Length2 * 4.0 * Width)
                    yoff(10) = yoff(6) + ((yoff(4) - (yoff(6))) / Length2 * 4.0 * Width)
                    zoff(10) = zoff(6)

                    ' Two rails, four ticks, and a line from the back axis point to b.
                    DXAddOneTempLine(xoff(1), yoff(1), zoff(1), xoff(2), yoff(2), zoff(2), clr1, False, False)
                    DXAddOneTempLine(xoff(3), yoff(3), zoff(3), xoff(4), yoff(4), zoff(4), clr1, False, False)

                    DXAddOneTempLine(xoff(5), yoff(5), zoff(5), xoff(7), yoff(7), zoff(7), clr1, False, False)
                    DXAddOneTempLine(xoff(5), yoff(5), zoff(5), xoff(8), yoff(8), zoff(8), clr1, False, False)
                    DXAddOneTempLine(xoff(6), yoff(6), zoff(6), xoff(9), yoff(9), zoff(9), clr1, False, False)
                    DXAddOneTempLine(xoff(6), yoff(6), zoff(6), xoff(10), yoff(10), zoff(10), clr1, False, False)
                    DXAddOneTempLine(xoff(5), yoff(5), zoff(5), daxyxb, daxyyb, daxyzb, clr1, False, False)
                    IsDisplayingOrthoDimesnion = True
                Else
                    ' Not ortho: an X through b made of two diagonals at 45° and 135°, each
                    ' 10*Width long, drawn at b's Z.
                    xoff(1) = daxyxb + (5 * Width * Cos(PI / 4))
                    yoff(1) = daxyyb + (5 * Width * Sin(PI / 4))
                    xoff(2) = daxyxb + (5 * Width * Cos(PI + (PI / 4)))
                    yoff(2) = daxyyb + (5 * Width * Sin(PI + (PI / 4)))
                    xoff(3) = daxyxb + (5 * Width * Cos(PI / 2 + (PI * 2 / 8)))
                    yoff(3) = daxyyb + (5 * Width * Sin(PI / 2 + (PI * 2 / 8)))
                    xoff(4) = daxyxb + (5 * Width * Cos(PI * 2 - (PI * 2 / 8)))
                    yoff(4) = daxyyb + (5 * Width * Sin(PI * 2 - (PI * 2 / 8)))
                    DXAddOneTempLine(xoff(1), yoff(1), daxyzb, xoff(2), yoff(2), daxyzb, clr1, False, False)
                    DXAddOneTempLine(xoff(3), yoff(3), daxyzb, xoff(4), yoff(4), daxyzb, clr1, False, False)

                End If
            Else

                clr1 = clr
                orthoCheck = PerformOrthoCheckWhileDrafting(dx, dy)
                ' Only the XY plane is tested in this flat view. Length2 here is still the 3D
                ' length from above, so any dz shortens the XY offsets.
                If orthoCheck = True Then  ' looks better with Width = 8
                    xoff(1) = daxyxb - Width * dy / Length2
                    yoff(1) = daxyyb + Width * dx / Length2


                    xoff(1) = xoff(1) - Length * dx / Length2 / 2.0
                    yoff(1) = yoff(1) - Length * dy / Length2 / 2.0
                    xoff(2) = xoff(1) + Length * dx / Length2
                    yoff(2) = yoff(1) + Length * dy / Length2


                    xoff(3) = daxyxb + Width * dy / Length2
                    yoff(3) = daxyyb - Width * dx / Length2
                    xoff(3) = xoff(3) - Length * dx / Length2 / 2.0
                    yoff(3) = yoff(3) - Length * dy / Length2 / 2.0
                    xoff(4) = xoff(3) + Length * dx / Length2
                    yoff(4) = yoff(3) + Length * dy / Length2


                    xoff(5) = daxyxb - ((Length / 2.0) + Width) * dx / Length2
                    yoff(5) = daxyyb - ((Length / 2.0) + Width) * dy / Length2


                    xoff(6) = daxyxb + ((Length / 2.0) + Width) * dx / Length2
                    yoff(6) = daxyyb + ((Length / 2.0) + Width) * dy / Length2
                    Length2 = Math.Sqrt(((xoff(5) - (xoff(1))) ^ 2) + ((yoff(5) - (yoff(1))) ^ 2))
                    xoff(7) = xoff(5) + ((xoff(1) - (xoff(5))) / Length2 * 4.0 * Width)
                    yoff(7) = yoff(5) + ((yoff(1) - (yoff(5))) / Length2 * 4.0 * Width)

                    xoff(8) = xoff(5) + ((xoff(3) - (xoff(5))) / Length2 * 4.0 * Width)
                    yoff(8) = yoff(5) + ((yoff(3) - (yoff(5))) / Length2 * 4.0 * Width)

                    xoff(9) = xoff(6) + ((xoff(2) - (xoff(6))) / Length2 * 4.0 * Width)
                    yoff(9) = yoff(6) + ((yoff(2) - (yoff(6))) / Length2 * 4.0 * Width)

                    xoff(10) = xoff(6) + ((xoff(4) - (xoff(6))) / Length2 * 4.0 * Width)
                    yoff(10) = yoff(6) + ((yoff(4) - (yoff(6))) / Length2 * 4.0 * Width)

                    ' Everything in this branch is flattened to ModelDatum, unlike the Z-aware
                    ' branch above.
                    DXAddOneTempLine(xoff(1), yoff(1), ModelDatum, xoff(2), yoff(2), ModelDatum, clr1, False, False)

                    DXAddOneTempLine(xoff(3), yoff(3), ModelDatum, xoff(4), yoff(4), ModelDatum, clr1, False, False)

                    DXAddOneTempLine(xoff(5), yoff(5), ModelDatum, xoff(7), yoff(7), ModelDatum, clr1, False, False)
                    DXAddOneTempLine(xoff(5), yoff(5), ModelDatum, xoff(8), yoff(8), ModelDatum, clr1, False, False)
                    DXAddOneTempLine(xoff(6), yoff(6), ModelDatum, xoff(9), yoff(9), ModelDatum, clr1, False, False)
                    DXAddOneTempLine(xoff(6), yoff(6), ModelDatum, xoff(10), yoff(10), ModelDatum, clr1, False, False)
                    DXAddOneTempLine(xoff(5), yoff(5), ModelDatum, daxyxb, daxyyb, ModelDatum, clr1, False, False)
                    IsDisplayingOrthoDimesnion = True
                Else
                    xoff(1) = daxyxb + (5 * Width * Cos(PI / 4))
                    yoff(1) = daxyyb + (5 * Width * Sin(PI / 4))
                    xoff(2) = daxyxb + (5 * Width * Cos(PI + (PI / 4)))
                    yoff(2) = daxyyb + (5 * Width * Sin(PI + (PI / 4)))
                    xoff(3) = daxyxb + (5 * Width * Cos(PI / 2 + (PI * 2 / 8)))
                    yoff(3) = daxyyb + (5 * Width * Sin(PI / 2 + (PI * 2 / 8)))
                    xoff(4) = daxyxb + (5 * Width * Cos(PI * 2 - (PI * 2 / 8)))
                    yoff(4) = daxyyb + (5 * Width * Sin(PI * 2 - (PI * 2 / 8)))
                    ' The non-ortho X in the flat view is still placed at b's Z, not at
                    ' ModelDatum.
                    DXAddOneTempLine(xoff(1), yoff(1), daxyzb, xoff(2), yoff(2), daxyzb, clr1, False, False)
                    DXAddOneTempLine(xoff(3), yoff(3), daxyzb, xoff(4), yoff(4), daxyzb, clr1, False, False)
                End If
            End If
            ' Reached only for non-zero length, whichever marker was drawn.
            Return True
        End If
    End Function

    ''' <summary>
    ''' When the segment is ortho, draws a guide line along a→b extended 5*Length past each end.
    ''' Example: a=(0,0), b=(10,0), Length=2 gives a line from (-10,0) to (20,0). Nothing is drawn
    ''' when OrthoCheck is False. Nothing is returned explicitly.
    ''' </summary>
    Private Function DraftingEntitiesHorizontalLine(ByVal clr As Integer, ByVal daxyxa As Double, ByVal daxyya As Double, ByVal daxyza As Double, ByVal daxyxb As Double, ByVal daxyyb As Double, ByVal daxyzb As Double, ByVal daxyxbp As Double, ByVal daxyybp As Double, ByVal Width As Double, ByVal Length As Double, ByVal OrthoCheck As Boolean) As Boolean
        Dim clr1 As Integer
        Dim Zoro1 As Double, Zoro2 As Double, Length2 As Double, Zoro3 As Double, Length3 As Double, Zoro4 As Double
        Dim dx As Double, dy As Double, dz As Double
        ' Horizontal line
        clr1 = clr
        dx = -(daxyxa - daxyxb)
        dy = -(daxyya - daxyyb)
        dz = -(daxyza - daxyzb)
        Length2 = Math.Sqrt((dx ^ 2) + (dy ^ 2) + (dz ^ 2))
        ' OrthoCheck is the value computed by DraftingEntitiesOrthogonalLines earlier in the same
        ' DraftingEntitiesDisplay call.
        If OrthoCheck = True Then  ' looks better with Width = 8
            If m_OrthoView = 0 Then
                ' In the Z-aware view the guide line appears only when no drafting plane is set,
                ' and it is extended in Z as well.
                If m_DraftingPlane Is Nothing Then
                    Zoro1 = daxyxa - Length * 5 * dx / Length2
                    Zoro2 = daxyya - Length * 5 * dy / Length2
                    Zoro3 = daxyxb + Length * 5 * dx / Length2
                    Zoro4 = daxyyb + Length * 5 * dy / Length2
                    Dim Zoro5 As Double = daxyza - Length * 5 * dz / Length2
                    Dim Zoro6 As Double = daxyzb + Length * 5 * dz / Length2
                    DXAddOneTempLine(Zoro1, Zoro2, Zoro5, Zoro3, Zoro4, Zoro6, clr1, False, False)
                End If
            Else
                ' Flat view: the same XY extension drawn at ModelDatum, with no drafting-plane
                ' condition.
                Zoro1 = daxyxa - Length * 5 * dx / Length2
                Zoro2 = daxyya - Length * 5 * dy / Length2
                Zoro3 = daxyxb + Length * 5 * dx / Length2
                Zoro4 = daxyyb + Length * 5 * dy / Length2
                DXAddOneTempLine(Zoro1, Zoro2, ModelDatum, Zoro3, Zoro4, ModelDatum, clr1, False, False)
            End If
        End If


    End Function

    ''' <summary>
    ''' In a non-zero m_OrthoView and mode 0 only, shows the angle of a→b measured from the +X
    ''' direction at a. It draws a horizontal reference arm, an arc of radius 4*Length, a numeric
    ''' label on the arc's bisector and, when the segment is short, a second arm along the segment.
    ''' Nothing is returned explicitly.
    ''' </summary>
    Private Function DraftingEntitiesToShowAngle(ByVal clr3 As Integer, ByVal clr4 As Integer, ByVal currentMode As Integer, ByVal daxyxa As Double, ByVal daxyya As Double, ByVal daxyza As Double, ByVal daxyxb As Double, ByVal daxyyb As Double, ByVal daxyzb As Double, ByVal daxyxbp As Double, ByVal daxyybp As Double, ByVal Width As Double, ByVal Length As Double, ByVal OrthoCheck As Boolean, ByVal fontSize As Double) As Boolean
        Dim angle As Double, initAngle As Double, finalAngle As Double
        Dim dx As Double, dy As Double, dz As Double
        Dim Length2 As Double
        Dim tempLength As Double, textAngle As Double, radius As Double
        Dim x2 As Double, x3 As Double, y2 As Double, y3 As Double
        Dim x4 As Double, x5 As Double, y4 As Double, y5 As Double, z4 As Double, z5 As Double
        dx = -(daxyxa - daxyxb)
        dy = -(daxyya - daxyyb)
        dz = -(daxyza - daxyzb)
        Length2 = Math.Sqrt((dx ^ 2) + (dy ^ 2) + (dz ^ 2))
        ' The Integer is used as a condition, so any non-zero m_OrthoView enables this, which is
        ' the opposite of the Z-aware paths elsewhere.
        If m_OrthoView Then

            'SHOW angle
            If currentMode = 0 Then


                ' Degrees from CalCulateAngle. Angles within 5° of the reference direction (≤5 or
                ' ≥355) are not annotated.
                angle = CalCulateAngle(dx, dy) * 180.0 / PI
                If (angle > 5.0) And (angle < 355.0) Then

                    x2 = daxyxa
                    y2 = daxyya
                    ' Reference arm: 8*Length along +X from a, at ModelDatum.
                    x3 = x2 + Length * 8
                    y3 = y2
                    DXAddOneTempLine(x2, y2, ModelDatum, x3, y3, ModelDatum, clr3, False, False)

                    ' Maps the angle into a signed range, so 270 becomes -90 and the label and
                    ' bisector go clockwise.
                    If angle <= 180.0 Then
                        initAngle = angle
                    Else
                        initAngle = angle - 360
                    End If
                    finalAngle = CalCulateAngle(daxyxb - daxyxa, daxyyb - daxyya) * 180.0 / PI
                    If finalAngle <= 180.0 Then
                        finalAngle = finalAngle
                    Else
                        finalAngle = finalAngle - 360.0
                    End If
                    If angle <= 180.0 Then
                        ' The label sits on the half-angle direction, one font size outside the
                        ' arc for angles up to 180. Example: angle 60 puts the label at 30° with
                        ' radius 4*Length + FontSizeForSnapAndDrafting.
                        tempLength = Length * 4 + FontSizeForSnapAndDrafting
                        x3 = x2 + tempLength * Cos(initAngle / 2.0 / 180.0 * PI)
                        y3 = y2 + tempLength * Sin(initAngle / 2.0 / 180.0 * PI)
                        TransformRealToScreen(x3, y3, ModelDatum, x4, y4, z4)
                        TransformRealToScreen(x2, y2, ModelDatum, x5, y5, z5)
                        ' The rotation of the text is taken from the projected screen direction,
                        ' so it follows the bisector as seen on screen rather than in model space.
                        textAngle = CalCulateAngle(x4 - x5, y4 - y5) * 180.0 / PI
                        DXAddOneTempText(ConvertAngle(initAngle), x3, y3, ModelDatum, textAngle, clr4, "C")

                        ' For angles up to 180 the arc call starts at 0 and passes the angle
                        ' itself.
                        DXDrawCircleTempX(x2, y2, CSng(Length * 4), 0.0F, CSng(angle), clr3, 128, 0, 0.0F, False, 0)

                    Else
                        ' Clockwise case, e.g. angle 270: initAngle -90, label at -45° one font
                        ' size inside the arc, text "90" because ConvertAngle drops the sign. The
                        ' arc call starts at the angle and passes 360 - angle.
                        tempLength = Length * 4 - FontSizeForSnapAndDrafting
                        x3 = x2 + tempLength * Cos(initAngle / 2.0 / 180.0 * PI)
                        y3 = y2 + tempLength * Sin(initAngle / 2.0 / 180.0 * PI)
                        TransformRealToScreen(x3, y3, ModelDatum, x4, y4, z4)
                        TransformRealToScreen(x2, y2, ModelDatum, x5, y5, z5)
                        textAngle = CalCulateAngle(x4 - x5, y4 - y5) * 180.0 / PI
                        DXAddOneTempText(ConvertAngle(initAngle), x3, y3, ModelDatum, textAngle, clr4, "C")
                        DXDrawCircleTempX(x2, y2, CSng(Length * 4), CSng(angle), CSng(360 - angle), clr3, 128, 0, 0.0F, False, 0)
                    End If
                    ' A segment shorter than 10*Length gets a second arm of length 10*Length along
                    ' its direction, so the angle has two visible sides. Length2 is non-zero here
                    ' because the angle test already passed.
                    If Length2 < Length * 10 Then
                        x2 = daxyxa
                        y2 = daxyya
                        x3 = x2 + Length * 10 * dx / Length2
                        y3 = y2 + Length * 10 * dy / Length2
                        DXAddOneTempLine(x2, y2, ModelDatum, x3, y3, ModelDatum, clr3, False, False)
                    End If

                End If

            End If

        End If
    End Function

    ''' <summary>
    ''' Rounds to three decimals and drops the sign, then returns the number as a String through
    ''' implicit conversion. Example: -90.12345 gives "90.123". The ByRef argument is not modified.
    ''' </summary>
    Public Function ConvertAngle(ByRef inValue As Double) As String
        Return Math.Abs(Math.Round(inValue, 3))
    End Function

    ''' <summary>
    ''' Draws the dimensions for the current segment. Mode 0 dimensions a→b directly. Modes 1 and 2
    ''' dimension the two right-angle legs through the corner (xb, ya) and mark that corner with a
    ''' cross. The 3D routine is used when m_OrthoView is zero and a drafting plane is set, and the
    ''' flat 2D routine is used otherwise. Other modes draw nothing.
    ''' </summary>
    Private Function DraftingEntitiesToShowDimensionLine(ByVal clr3 As Integer, ByVal clr4 As Integer, ByVal currentMode As Integer, ByVal daxyxa As Double, ByVal daxyya As Double, ByVal daxyza As Double, ByVal daxyxb As Double, ByVal daxyyb As Double, ByVal daxyzb As Double, ByVal daxyxbp As Double, ByVal daxyybp As Double, ByVal Width As Double, ByVal Length As Double, ByVal OrthoCheck As Boolean, ByVal fontSize As Double) As Boolean

        Dim Zoro1 As Double, Zoro2 As Double, Length2 As Double
        Dim x2 As Double, x3 As Double, y2 As Double, y3 As Double
        Dim dx As Double, dy As Double, dz As Double
        dx = -(daxyxa - daxyxb)
        dy = -(daxyya - daxyyb)
        dz = -(daxyza - daxyzb)
        Length2 = Math.Sqrt((dx ^ 2) + (dy ^ 2) + (dz ^ 2))
        ' Is and = share precedence and bind before And, so this reads as (m_OrthoView = 0) And
        ' ((m_DraftingPlane Is Nothing) = False).
        If m_OrthoView = 0 And m_DraftingPlane Is Nothing = False Then
            Select Case currentMode
                Case 0
                    ShowOneDraftingLine3D(daxyxa, daxyya, daxyza, daxyxb, daxyyb, daxyzb, Length, clr3, clr4, fontSize)
                Case 1, 2
                    ' Vertical leg from (xb, yb) to (xb, ya), skipped when dy is exactly zero. The
                    ' endpoint order is chosen from the signs of dx and dy so that the left-normal
                    ' offset in the dimension routine always points away from a. Example: dx<0 and
                    ' dy<0 draws upward, which offsets toward -X.
                    If Abs(dy) > 0.0 Then
                        If dx < 0.0 Then
                            ' 3
                            If dy < 0 Then
                                ' works
                                'show dimension line
                                ShowOneDraftingLine3D(daxyxb, daxyyb, daxyzb, daxyxb, daxyya, daxyzb, Length, clr3, clr4, fontSize)
                            Else
                                ' works
                                'show dimension line
                                ShowOneDraftingLine3D(daxyxb, daxyya, daxyzb, daxyxb, daxyyb, daxyzb, Length, clr3, clr4, fontSize)
                            End If
                        Else
                            ' 4
                            If dy < 0 Then
                                ' works
                                'show dimension line
                                ShowOneDraftingLine3D(daxyxb, daxyya, daxyzb, daxyxb, daxyyb, daxyzb, Length, clr3, clr4, fontSize)
                            Else
                                'works
                                'show dimension line
                                ShowOneDraftingLine3D(daxyxb, daxyyb, daxyzb, daxyxb, daxyya, daxyzb, Length, clr3, clr4, fontSize)
                            End If
                        End If
                    End If
                    ' Horizontal leg at a's Y and Z from xa to xb, skipped when dx is exactly
                    ' zero. The order is chosen so that the extension lines land on the side away
                    ' from b. Example: dy<0 with dx≥0 runs toward +X, which offsets toward +Y.
                    If Abs(dx) > 0.0 Then
                        If dy < 0.0 Then
                            ' 3
                            If dx < 0 Then
                                'works
                                'show horizontal dimension line
                                ShowOneDraftingLine3D(daxyxb, daxyya, daxyza, daxyxa, daxyya, daxyza, Length, clr3, clr4, fontSize)
                            Else
                                'works
                                'show horizontal dimension line
                                ShowOneDraftingLine3D(daxyxa, daxyya, daxyza, daxyxb, daxyya, daxyza, Length, clr3, clr4, fontSize)
                            End If

                        Else
                            ' 4
                            If dx < 0 Then
                                'show horizontal dimension line
                                ShowOneDraftingLine3D(daxyxa, daxyya, daxyza, daxyxb, daxyya, daxyza, Length, clr3, clr4, fontSize)

                            Else
                                'show horizontal dimension line
                                ShowOneDraftingLine3D(daxyxb, daxyya, daxyza, daxyxa, daxyya, daxyza, Length, clr3, clr4, fontSize)

                            End If
                        End If
                    End If
                    'show cross
                    x2 = daxyxb + Length * 0.5
                    y2 = daxyya
                    x3 = daxyxb - Length * 0.5
                    y3 = daxyya
                    ' Together with the next segment, draws a cross of total size Length centred
                    ' on the corner (daxyxb, daxyya) at b's Z.
                    DXAddOneTempLine(x2, y2, daxyzb, x3, y3, daxyzb, clr3, False, False)
                    x2 = daxyxb
                    y2 = daxyya + Length * 0.5
                    x3 = daxyxb
                    y3 = daxyya - Length * 0.5
                    DXAddOneTempLine(x2, y2, daxyzb, x3, y3, daxyzb, clr3, False, False)

            End Select

        Else
            ' Same leg selection as above, but flat: ShowOneDraftingLine ignores Z and draws at
            ' ModelDatum.
            Select Case currentMode
                Case 0
                    ' Mode 0 dimensions the full a→b segment in XY.
                    ShowOneDraftingLine(daxyxa, daxyya, daxyxb, daxyyb, Length, clr3, clr4, fontSize)
                Case 1, 2

                    If Abs(dy) > 0.0 Then
                        If dx < 0.0 Then
                            ' 3
                            If dy < 0 Then
                                ' works
                                'show dimension line
                                ShowOneDraftingLine(daxyxb, daxyyb, daxyxb, daxyya, Length, clr3, clr4, fontSize)
                            Else
                                ' works
                                'show dimension line
                                ShowOneDraftingLine(daxyxb, daxyya, daxyxb, daxyyb, Length, clr3, clr4, fontSize)
                            End If
                        Else
                            ' 4
                            If dy < 0 Then
                                ' works
                                'show dimension line
                                ShowOneDraftingLine(daxyxb, daxyya, daxyxb, daxyyb, Length, clr3, clr4, fontSize)
                            Else
                                'works
                                'show dimension line
                                ShowOneDraftingLine(daxyxb, daxyyb, daxyxb, daxyya, Length, clr3, clr4, fontSize)
                            End If
                        End If
                    End If
                    If Abs(dx) > 0.0 Then
                        If dy < 0.0 Then
                            ' 3
                            If dx < 0 Then
                                'works
                                'show horizontal dimension line
                                ShowOneDraftingLine(daxyxb, daxyya, daxyxa, daxyya, Length, clr3, clr4, fontSize)
                            Else
                                'works
                                'show horizontal dimension line
                                ShowOneDraftingLine(daxyxa, daxyya, daxyxb, daxyya, Length, clr3, clr4, fontSize)
                            End If

                        Else
                            ' 4
                            If dx < 0 Then
                                'show horizontal dimension line
                                ShowOneDraftingLine(daxyxa, daxyya, daxyxb, daxyya, Length, clr3, clr4, fontSize)

                            Else
                                'show horizontal dimension line
                                ShowOneDraftingLine(daxyxb, daxyya, daxyxa, daxyya, Length, clr3, clr4, fontSize)

                            End If
                        End If
                    End If
                    'show cross
                    x2 = daxyxb + Length * 0.5
                    y2 = daxyya
                    x3 = daxyxb - Length * 0.5
                    y3 = daxyya
                    ' Corner cross of size Length, again at b's Z even in the flat branch.
                    DXAddOneTempLine(x2, y2, daxyzb, x3, y3, daxyzb, clr3, False, False)
                    x2 = daxyxb
                    y2 = daxyya + Length * 0.5
                    x3 = daxyxb
                    y3 = daxyya - Length * 0.5
                    DXAddOneTempLine(x2, y2, daxyzb, x3, y3, daxyzb, clr3, False, False)
            End Select
        End If

    End Function

    ''' <summary>
    ''' Draws a flat dimension for (x1,y1)-(x2,y2) at ModelDatum. Extension lines stand at each end,
    ''' offset from 1*length to 2*length along the left normal. A dimension line joins their
    ''' midpoints, and the XY length rounded to two decimals is laid along it. Example: (0,0)-(10,0)
    ''' with length 2 gives extension lines (0,2)-(0,4) and (10,2)-(10,4), a dimension line at y=3
    ''' and the text "10".
    ''' </summary>
    Public Function ShowOneDraftingLine(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal length As Double, ByVal clr3 As Integer, ByVal clr4 As Integer, ByVal FontSize As Double) As Boolean

        Dim dx As Double, dy As Double
        Dim mazimumInteriorLen As Double
        Dim displayedLength As String
        Dim t1 As Double, t2 As Double, t3 As Double, t4 As Double
        Dim displayedAngle As Double
        Dim x11 As Double, x12 As Double, x13 As Double, x14 As Double
        Dim y11 As Double, y12 As Double, y13 As Double, y14 As Double

        mazimumInteriorLen = Math.Sqrt((x2 - x1) ^ 2 + (y2 - y1) ^ 2)
        ' Coincident points would divide by zero in the normal below, so nothing is drawn.
        If mazimumInteriorLen = 0.0 Then
            Exit Function
        End If
        dx = x2 - x1
        dy = y2 - y1

        ' (-dy, dx)/L is the unit left normal of the direction from point 1 to point 2. The
        ' caller's endpoint order therefore decides which side the dimension appears on.
        t1 = x1 - length * dy / mazimumInteriorLen
        t2 = y1 + length * dx / mazimumInteriorLen
        t3 = x1 - 2 * length * dy / mazimumInteriorLen
        t4 = y1 + 2 * length * dx / mazimumInteriorLen
        Dim x21 As Double, y21 As Double, x22 As Double, y22 As Double
        Dim x23 As Double, y23 As Double, x24 As Double, y24 As Double
        Dim z1 As Double
        Dim z2 As Double
        Dim z3 As Double
        Dim z4 As Double

        Dim z21 As Double
        Dim z22 As Double
        Dim z23 As Double
        Dim z24 As Double

        x21 = t1
        y21 = t2
        x22 = t3
        y22 = t4

        t1 = x2 - length * dy / mazimumInteriorLen
        t2 = y2 + length * dx / mazimumInteriorLen
        t3 = x2 - 2 * length * dy / mazimumInteriorLen
        t4 = y2 + 2 * length * dx / mazimumInteriorLen
        x23 = t1
        y23 = t2
        x24 = t3
        y24 = t4

        x11 = x1
        y11 = y1
        x12 = x2
        y12 = y2

        DXAddOneTempLine(x21, y21, ModelDatum, x22, y22, ModelDatum, clr3, False, False)
        DXAddOneTempLine(x23, y23, ModelDatum, x24, y24, ModelDatum, clr3, False, False)
        ' Midpoints of the extension lines sit 1.5*length from the measured segment.
        DXAddOneTempLine((x21 + x22) / 2, (y21 + y22) / 2, ModelDatum, (x23 + x24) / 2, (y23 + y24) / 2, ModelDatum, clr3, False, False)

        displayedAngle = CalCulateAngle(x12 - x11, y12 - y11) * 180.0 / PI
        ' The String holds the length rounded to two decimals, e.g. 7.0711 gives "7.07".
        displayedLength = Math.Round(mazimumInteriorLen, 2)
        'showing text
        DXAddOneTempText(displayedLength, (x21 + x22) / 2, (y21 + y22) / 2, ModelDatum, (x23 + x24) / 2, (y23 + y24) / 2, ModelDatum, clr4, False, "C", False)

    End Function

    ''' <summary>
    ''' 3D version of ShowOneDraftingLine. The extension lines keep each endpoint's Z, and stick
    ''' symbols oriented by a transform built from the two points mark both ends of the dimension
    ''' line. The label shows the true 3D length.
    ''' </summary>
    Public Function ShowOneDraftingLine3D(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal length As Double, ByVal clr3 As Integer, ByVal clr4 As Integer, ByVal FontSize As Double) As Boolean
        Dim mazimumLen As Double, mazimumInteriorLen As Double
        Dim displayedLength As String
        Dim t1 As Double, t2 As Double, t3 As Double, t4 As Double
        Dim displayedAngle As Double
        Dim x11 As Double, x12 As Double, x13 As Double, x14 As Double
        Dim y11 As Double, y12 As Double, y13 As Double, y14 As Double
        ' mazimumLen is the 3D length that is displayed. mazimumInteriorLen is the XY length used
        ' for the normal. Example: (0,0,0)-(3,4,12) gives XY 5 but a label of 13.
        mazimumLen = Math.Sqrt((x2 - x1) ^ 2 + (y2 - y1) ^ 2 + (z2 - z1) ^ 2)
        mazimumInteriorLen = Math.Sqrt((x2 - x1) ^ 2 + (y2 - y1) ^ 2)
        ' The guard uses the XY length, so a purely vertical segment (same X and Y) draws nothing
        ' even though its 3D length is non-zero.
        If mazimumInteriorLen = 0.0 Then
            Exit Function
        End If
        Dim dx As Double = x2 - x1
        Dim dy As Double = y2 - y1
        Dim dz As Double = z2 - z1
        ' The offset normal lies in the XY plane only, so each extension line stays at its
        ' endpoint's Z.
        t1 = x1 - length * dy / mazimumInteriorLen
        t2 = y1 + length * dx / mazimumInteriorLen
        t3 = z1
        t4 = x1 - 2 * length * dy / mazimumInteriorLen
        Dim t5 As Double = y1 + 2 * length * dx / mazimumInteriorLen
        Dim t6 As Double = z1
        Dim x21 As Double, y21 As Double, x22 As Double, y22 As Double
        Dim x23 As Double, y23 As Double, x24 As Double, y24 As Double
        Dim z21 As Double
        Dim z22 As Double
        Dim z23 As Double
        Dim z24 As Double

        x21 = t1
        y21 = t2
        z21 = t3
        x22 = t4
        y22 = t5
        z22 = t6

        t1 = x2 - length * dy / mazimumInteriorLen
        t2 = y2 + length * dx / mazimumInteriorLen
        t3 = z2
        t4 = x2 - 2 * length * dy / mazimumInteriorLen
        t5 = y2 + 2 * length * dx / mazimumInteriorLen
        t6 = z2

        x23 = t1
        y23 = t2
        z23 = t3
        x24 = t4
        y24 = t5
        z24 = t6

        Dim monitor(,) As Double = New Double(3, 3) {}
        ' Builds an orientation matrix from the segment with tolerance 1e-6. Only indices 1..3 are
        ' read afterwards.
        Dim FTransformMonitor As Boolean = xTransform.FindTMatrix2(x1, y1, z1, x2, y2, z2, 0.0, monitor, 0.000001)
        If FTransformMonitor = False Then
            ' If no matrix can be found, the identity columns are used, so the symbols take the
            ' default orientation.
            monitor(1, 1) = 1.0 : monitor(2, 1) = 0.0 : monitor(3, 1) = 0.0
            monitor(1, 2) = 0.0 : monitor(2, 2) = 1.0 : monitor(3, 2) = 0.0
            monitor(1, 3) = 0.0 : monitor(2, 3) = 0.0 : monitor(3, 3) = 1.0
        End If

        x11 = x1
        y11 = y1
        x12 = x2
        y12 = y2

        DXAddOneTempLine(x21, y21, z21, x22, y22, z22, clr3, False, False)
        DXAddOneTempLine(x23, y23, z23, x24, y24, z24, clr3, False, False)
        DXAddOneTempLine((x21 + x22) / 2, (y21 + y22) / 2, z21, (x23 + x24) / 2, (y23 + y24) / 2, z23, clr3, False, False)

        ' The first two matrix columns are written into the shared xFonts.FontDC, which the
        ' stick-symbol drawing reads for its orientation.
        xFonts.FontDC(1, 1) = monitor(1, 1) : xFonts.FontDC(2, 1) = monitor(2, 1) : xFonts.FontDC(3, 1) = monitor(3, 1)
        xFonts.FontDC(1, 2) = monitor(1, 2) : xFonts.FontDC(2, 2) = monitor(2, 2) : xFonts.FontDC(3, 2) = monitor(3, 2)
        ' The symbols are drawn at one third of this, i.e. 5/3 of FontSizeForSnapAndDrafting.
        Dim fontSizeScreen As Double = 5 * FontSizeForSnapAndDrafting
        Dim operation As Integer
        Dim x31 As Double = (x23 + x24) / 2
        Dim y31 As Double = (y23 + y24) / 2
        Dim z31 As Double = z2
        Dim yAlign As Double
        Dim xAlign As Double
        Dim textForSticker As String
        ' DXDrawingIn3D picks between the two symbol-drawing routines; both receive the same
        ' position, orientation and size.
        If DXDrawingIn3D Then
            Me.DXDrawPersStickSymbol(1, x31, y31, z31, xFonts.FontDC, fontSizeScreen / 3.0, 0.0, clr3, False, False)
        Else
            Me.DXDrawPersStickSymbolTempLines(1, x31, y31, z31, xFonts.FontDC, fontSizeScreen / 3.0, 0.0, clr3, False)
        End If


        ' Negated columns make the symbol at the start of the dimension line face the opposite
        ' way. xFonts.FontDC is left holding these negated values when the method returns.
        xFonts.FontDC(1, 1) = -monitor(1, 1) : xFonts.FontDC(2, 1) = -monitor(2, 1) : xFonts.FontDC(3, 1) = -monitor(3, 1)
        xFonts.FontDC(1, 2) = -monitor(1, 2) : xFonts.FontDC(2, 2) = -monitor(2, 2) : xFonts.FontDC(3, 2) = -monitor(3, 2)

        x31 = (x21 + x22) / 2
        y31 = (y21 + y22) / 2
        z31 = z1
        If DXDrawingIn3D Then
            Me.DXDrawPersStickSymbol(1, x31, y31, z31, xFonts.FontDC, fontSizeScreen / 3.0, 0.0, clr3, False, False)
        Else
            Me.DXDrawPersStickSymbolTempLines(1, x31, y31, z31, xFonts.FontDC, fontSizeScreen / 3.0, 0.0, clr3, False)
        End If

        displayedAngle = CalCulateAngle(x12 - x11, y12 - y11) * 180.0 / PI
        ' Unlike the 2D version, the label is the 3D length rounded to two decimals, placed along
        ' the dimension line between the two extension-line midpoints.
        displayedLength = Math.Round(mazimumLen, 2)
        'showing text

        DXAddOneTempText(displayedLength, (x21 + x22) / 2, (y21 + y22) / 2, z21, (x23 + x24) / 2, (y23 + y24) / 2, z23, clr4, False, "C", False)
    End Function
#End Region

End Class
