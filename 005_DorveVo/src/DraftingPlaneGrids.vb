' Builds the vertices of a reference grid at a fixed elevation and, when made with the third
' constructor, a second grid lying in a drafting plane, then hands them all to Direct3D as one
' line vertex buffer. CreateXYPlaneLines drives the work: it clears the point and index arrays,
' picks a spacing with GetSpacingSizeForHorizon, widens it from its projected pixel size in
' AdjustHorizonSpacingForMinimumSize, takes centred bounds and even line counts from
' GetMaxMinforHorizon, and emits each line through DXDrawOneUtilityLineForHorizon. Every
' number_small_boxes-th line is passed alpha 100 and the rest 50. Lines and NumberLines hold
' results only after CreateXYPlaneLines has run.
Partial Public Class DraftingPlaneGrids
    Private m_Color As Integer
    Private m_Color2 As Integer
    Private m_NumberSmallBoxes As Integer
    ''' <summary>
    ''' Window extents given at construction; GetMaxMinforHorizon grows them by half their size on
    ''' each side to set how far the ground grid reaches.
    ''' </summary>
    Private m_xMin As Double
    Private m_xMax As Double
    Private m_yMin As Double
    Private m_yMax As Double
    Private m_UseDrawingScale As Boolean
    Private m_SelectedScale As Double
    Private m_WorldSpacing As Double
    ''' <summary>
    ''' Set True only by the third constructor, which also supplies m_DraftingPlane, m_Color2 and
    ''' the limits; it turns on the extra grid drawn in the drafting plane.
    ''' </summary>
    Private m_IsUserPlane As Boolean
    Private m_DraftingPlane As ZENLELIXGraphicsWorkingPlane
    ''' <summary>
    ''' Half-extents of the drafting-plane grid, counted in spacings on each side of the plane's
    ''' Point1X and Point1Y.
    ''' </summary>
    Private m_XLimit As Double
    Private m_YLimit As Double
    ''' <summary>
    ''' False skips the ground grid and leaves only the drafting-plane grid; only the third
    ''' constructor can set it False.
    ''' </summary>
    Private m_IncludeHorizonLines As Boolean

    '' DIRECTX IDS
    Private NumberDxHorizonPoints As Integer
    Private DXHorizonPoints() As Microsoft.DirectX.Direct3D.CustomVertex.PositionColored
    ''' <summary>
    ''' Starting capacity of the point array; DXClearHorizon allocates indices 0 to this value.
    ''' </summary>
    Private MaxDxHorizonPoints As Integer = 1000

    Private NumberDxHorizonLinePoints As Integer
    ''' <summary>
    ''' Both the starting upper bound of the index array and the step by which
    ''' DXDrawOneUtilityLineForHorizon grows it.
    ''' </summary>
    Private MaxDxHorizonLinePoints As Integer = 1000
    ''' <summary>
    ''' Vertex ids in line order, two per segment, filled from index 1 upward; index 0 stays unused.
    ''' </summary>
    Private DxHorizonLinePoints() As Integer
    Private m_vbLine As Microsoft.DirectX.Direct3D.VertexBuffer
    Private m_NumberLines As Integer

    ''' <summary>
    ''' Plain ground grid: no drawing scale (scale 1), no drafting plane, ground lines included.
    ''' </summary>
    Public Sub New(ByVal Color As Integer, ByVal NumberSmallBoxes As Integer, ByVal xmin As Double, ByVal xmax As Double, ByVal ymin As Double, ByVal ymax As Double, ByVal WorldSpacing As Double)
        m_Color = Color
        m_NumberSmallBoxes = NumberSmallBoxes
        m_xMin = xmin
        m_xMax = xmax
        m_yMin = ymin
        m_yMax = ymax
        m_WorldSpacing = WorldSpacing
        m_UseDrawingScale = False
        m_SelectedScale = 1
        m_IsUserPlane = False
        m_DraftingPlane = Nothing
        m_XLimit = 0
        m_YLimit = 0
        m_IncludeHorizonLines = True
        DXClearHorizon()
    End Sub

    '' This constructor initializes the member variables
    '' used for generating XY plane lines 
    Public Sub New(ByVal Color As Integer, ByVal NumberSmallBoxes As Integer, ByVal xmin As Double, ByVal xmax As Double, ByVal ymin As Double, ByVal ymax As Double, ByVal WorldSpacing As Double, ByVal UseDrawingScale As Boolean, ByVal SelectedScale As Double)
        m_Color = Color
        m_NumberSmallBoxes = NumberSmallBoxes
        m_xMin = xmin
        m_xMax = xmax
        m_yMin = ymin
        m_yMax = ymax
        m_WorldSpacing = WorldSpacing
        m_UseDrawingScale = UseDrawingScale
        m_SelectedScale = SelectedScale
        m_IsUserPlane = False
        m_DraftingPlane = Nothing
        m_XLimit = 0
        m_YLimit = 0
        m_IncludeHorizonLines = True
        DXClearHorizon()
    End Sub

    ''' <summary>
    ''' Adds a drafting-plane grid in Color2 on top of the ground grid; DraftingPlane must not be
    ''' Nothing, because CreateXYPlaneLines then reads its Point1X and Point1Y.
    ''' </summary>
    Public Sub New(ByVal Color As Integer, ByVal NumberSmallBoxes As Integer, ByVal xmin As Double, ByVal xmax As Double, ByVal ymin As Double, ByVal ymax As Double, ByVal WorldSpacing As Double, ByVal UseDrawingScale As Boolean, ByVal SelectedScale As Double, ByVal Color2 As Integer, ByVal DraftingPlane As ZENLELIXGraphicsWorkingPlane, ByVal XLimit As Double, ByVal YLimit As Double, ByVal IncludeHorizonLines As Boolean)
        m_Color = Color
        m_NumberSmallBoxes = NumberSmallBoxes
        m_xMin = xmin
        m_xMax = xmax
        m_yMin = ymin
        m_yMax = ymax
        m_WorldSpacing = WorldSpacing
        m_UseDrawingScale = UseDrawingScale
        m_SelectedScale = SelectedScale
        m_IsUserPlane = True
        m_Color2 = Color2
        m_DraftingPlane = DraftingPlane
        m_XLimit = XLimit
        m_YLimit = YLimit
        m_IncludeHorizonLines = IncludeHorizonLines
        DXClearHorizon()
    End Sub

    ''' <summary>
    ''' Nothing until CreateXYPlaneLines has built it; each call assigns a new buffer.
    ''' </summary>
    Public ReadOnly Property Lines() As Microsoft.DirectX.Direct3D.VertexBuffer
        Get
            Return m_vbLine
        End Get
    End Property
    Public ReadOnly Property NumberLines() As Integer
        Get
            Return m_NumberLines
        End Get
    End Property

    ''' <summary>
    ''' Resets both counts and reallocates both arrays at starting size, discarding earlier
    ''' geometry; without this at the top of CreateXYPlaneLines a second call would append a second
    ''' copy of every line.
    ''' </summary>
    Public Sub DXClearHorizon()
        NumberDxHorizonPoints = 0
        NumberDxHorizonLinePoints = 0
        ReDim DXHorizonPoints(MaxDxHorizonPoints)
        ReDim DxHorizonLinePoints(MaxDxHorizonLinePoints)
    End Sub

    Public Sub CreateXYPlaneLines(ByVal ModelDatum As Double, ByVal mDx As GraphicsDX)
        Dim color As Integer
        Dim WorldSpacing As Double
        Dim Xmin As Double
        Dim Xmax As Double
        Dim Ymin As Double
        Dim Ymax As Double
        Dim number_small_boxes As Integer
        Dim k As Integer
        Dim xi As Double
        Dim j As Integer
        Dim Xlimit As Integer
        Dim Ylimit As Integer
        Dim xscreen(4) As Double
        Dim yscreen(4) As Double
        Dim x2 As Double
        Dim b As Double
        Dim etewp As Double
        Dim x1 As Double
        Dim x3 As Double
        Dim y3 As Double
        Dim y1 As Double
        Dim z1 As Double
        Dim z3 As Double

        color = m_Color
        WorldSpacing = m_WorldSpacing
        number_small_boxes = 8

        DXClearHorizon()
        number_small_boxes = m_NumberSmallBoxes
        ' Without a drawing scale the input equals m_WorldSpacing, so the spacing comes back
        ' unchanged; with one, e.g. scale 100 and 8 boxes, it becomes 12.5.
        WorldSpacing = GetSpacingSizeForHorizon(number_small_boxes, WorldSpacing)
        ' Passed ByRef: the spacing may be multiplied by a whole factor so the lines don't crowd
        ' on screen.
        AdjustHorizonSpacingForMinimumSize(WorldSpacing, mDx)
        ' Fills the bounds and the even line counts Xlimit and Ylimit; if the stored window has no
        ' positive width or height the counts stay zero, so each loop below emits just one line.
        GetMaxMinforHorizon(Xmin, Xmax, Ymin, Ymax, WorldSpacing, xscreen, yscreen, Xlimit, Ylimit)
        If m_IncludeHorizonLines Then
            ' Int floors, so the snapped value is never above Xmin and the clamp moves it back to
            ' Xmin; Xmin itself already sits a whole number of spacings from the window centre.
            xi = Int(Xmin / WorldSpacing) * WorldSpacing
            If xi < Xmin Then xi = Xmin
            ' k sets the phase so major lines fall on world multiples of spacing times
            ' number_small_boxes: with spacing 10, 8 boxes and xi = -120, k starts at 4 and
            ' reaches 9, a major line, at x = -80.
            k = number_small_boxes - number_small_boxes * (-xi / WorldSpacing / number_small_boxes - Int(-xi / WorldSpacing / number_small_boxes))
            '   draw a line of constant global X
            For j = 1 To Xlimit + 1
                k = k + 1
                x2 = xi
                x1 = xi
                y1 = Ymin
                z1 = ModelDatum
                x3 = xi
                y3 = Ymax
                z3 = ModelDatum
                ' k counts 1 to number_small_boxes; one past that marks a major line and restarts
                ' the count.
                If k = number_small_boxes + 1 Then
                    k = 1
                    DXDrawOneUtilityLineForHorizon(x1, y1, z1, x3, y3, z3, color, 100)
                Else
                    DXDrawOneUtilityLineForHorizon(x1, y1, z1, x3, y3, z3, color, 50)
                End If
                xi = x2
                xi = xi + WorldSpacing
            Next
            '   do for global Y lines
            etewp = Int(Ymin / WorldSpacing) * WorldSpacing
            If etewp < Ymin Then etewp = Ymin
            ' Same phase rule as for X, so major lines fall on multiples of spacing times the box
            ' count in both directions.
            k = number_small_boxes - number_small_boxes * (-etewp / WorldSpacing / number_small_boxes - Int(-etewp / WorldSpacing / number_small_boxes))

            For j = 1 To Ylimit + 1
                k = k + 1
                b = etewp
                x1 = Xmin
                y1 = etewp
                z1 = ModelDatum
                x3 = Xmax
                y3 = etewp
                z3 = ModelDatum
                If k = number_small_boxes + 1 Then
                    k = 1
                    DXDrawOneUtilityLineForHorizon(x1, y1, z1, x3, y3, z3, color, 100)
                Else
                    DXDrawOneUtilityLineForHorizon(x1, y1, z1, x3, y3, z3, color, 50)
                End If
                etewp = b
                etewp = etewp + WorldSpacing
            Next
        End If


        If m_IsUserPlane Then
            ' Uses the stored m_WorldSpacing, not the spacing computed above, so the plane grid
            ' follows neither the drawing scale nor the pixel-based widening.
            DXDrawHorizonForDraftingPlane(m_WorldSpacing, number_small_boxes)
        End If
        ' Built after both passes so one buffer holds ground and plane lines together.
        m_vbLine = CreateVertexBufferForHorizonLines(mDx.m_D3DDev)

        ' Each segment adds two points, so the segment count is half the point count.
        m_NumberLines = NumberDxHorizonPoints / 2
    End Sub
    ''' <summary>
    ''' Emits a grid in the plane's local X-Y coordinates at local z 0, passing each endpoint
    ''' through the plane's local-to-global transform before storing it, with the same major/minor
    ''' phase rule as the ground grid.
    ''' </summary>
    Private Function DXDrawHorizonForDraftingPlane(ByVal SpacingSize As Double, ByVal numberSmallboxes As Integer) As Boolean
        Dim k As Integer
        Dim color As Integer
        Dim Xmin As Double
        Dim Xmax As Double
        Dim Ymin As Double
        Dim Ymax As Double
        Dim jlimit As Integer
        Dim glimit As Integer
        Dim xi As Double
        Dim j As Integer
        Dim xscreen(4) As Double
        Dim yscreen(4) As Double
        Dim etewp As Double
        Dim xp As Double
        Dim yp As Double
        Dim zp As Double
        Dim xp2 As Double
        Dim yp2 As Double
        Dim zp2 As Double
        Dim xp3 As Double
        Dim yp3 As Double
        Dim zp3 As Double
        Dim xp4 As Double
        Dim yp4 As Double
        Dim zp4 As Double

        color = m_Color2
        ' Local bounds centred on Point1X and Point1Y: with XLimit 5, spacing 10 and Point1X 100
        ' they run from 50 to 150, so jlimit is 10.
        Xmin = -m_XLimit * SpacingSize + m_DraftingPlane.Point1X
        Xmax = m_XLimit * SpacingSize + m_DraftingPlane.Point1X
        Ymin = -m_YLimit * SpacingSize + m_DraftingPlane.Point1Y
        Ymax = m_YLimit * SpacingSize + m_DraftingPlane.Point1Y

        jlimit = ((Xmax - Xmin) / SpacingSize)
        glimit = ((Ymax - Ymin) / SpacingSize)
        ' Odd counts grow by one to be even, e.g. 11 becomes 12, the same rule GetMaxMinforHorizon
        ' applies.
        If CInt(jlimit / 2) <> jlimit / 2.0# Then jlimit = jlimit + 1
        If CInt(glimit / 2) <> glimit / 2.0# Then glimit = glimit + 1
        ' Snapped down to a multiple of the spacing and not clamped afterwards: Xmin 55 with
        ' spacing 10 starts the lines at 50.
        xi = Int(Xmin / SpacingSize) * SpacingSize
        k = numberSmallboxes - numberSmallboxes * (-xi / SpacingSize / numberSmallboxes - Int(-xi / SpacingSize / numberSmallboxes))
        For j = 1 To jlimit + 1
            k = k + 1
            m_DraftingPlane.TransformLocalToGlobalCoordinates(xi, Ymin, 0, xp, yp, zp)
            m_DraftingPlane.TransformLocalToGlobalCoordinates(xi, Ymax, 0, xp2, yp2, zp2)
            If k = numberSmallboxes + 1 Then
                k = 1
                DXDrawOneUtilityLineForHorizon(xp, yp, zp, xp2, yp2, zp2, color, 100)
            Else
                DXDrawOneUtilityLineForHorizon(xp, yp, zp, xp2, yp2, zp2, color, 50)
            End If
            xi = xi + SpacingSize
        Next j
        etewp = Int(Ymin / SpacingSize) * SpacingSize
        k = numberSmallboxes - numberSmallboxes * (-etewp / SpacingSize / numberSmallboxes - Int(-etewp / SpacingSize / numberSmallboxes))
        For j = 1 To glimit + 1
            k = k + 1
            m_DraftingPlane.TransformLocalToGlobalCoordinates(Xmin, etewp, 0, xp3, yp3, zp3)
            m_DraftingPlane.TransformLocalToGlobalCoordinates(Xmax, etewp, 0, xp4, yp4, zp4)
            If k = numberSmallboxes + 1 Then
                k = 1
                DXDrawOneUtilityLineForHorizon(xp3, yp3, zp3, xp4, yp4, zp4, color, 100)
            Else
                DXDrawOneUtilityLineForHorizon(xp3, yp3, zp3, xp4, yp4, zp4, color, 50)
            End If
            etewp = etewp + SpacingSize
        Next

    End Function

    ''' <summary>
    ''' With a drawing scale the spacing is scale over box count (100 and 8 give 12.5). Otherwise a
    ''' larger m_WorldSpacing is split into the most whole parts that stay no smaller than InSize
    ''' (50 against 12 gives 4 parts of 12.5), and a smaller one is rounded up to the first whole
    ''' multiple covering InSize (10 against 25 gives 30).
    ''' </summary>
    Private Function GetSpacingSizeForHorizon(ByVal NumberSmallboxes As Integer, ByVal InSize As Double) As Double
        Dim TFactor As Integer
        If m_UseDrawingScale Then
            GetSpacingSizeForHorizon = m_SelectedScale / NumberSmallboxes
        ElseIf m_WorldSpacing > InSize Then
            TFactor = Int(m_WorldSpacing / InSize)
            GetSpacingSizeForHorizon = m_WorldSpacing / TFactor
        Else
            TFactor = Int(InSize / m_WorldSpacing)
            If TFactor <> InSize / m_WorldSpacing Then
                TFactor = TFactor + 1
            End If
            GetSpacingSizeForHorizon = TFactor * m_WorldSpacing
        End If
    End Function
    ''' <summary>
    ''' Widens the spacing so that one step along world X spans about as many pixels as the old
    ''' spacing's value. For example, spacing 20 spanning 6 pixels gives 20/6, rounded
    ''' up to 4, so the spacing becomes 80. An exact ratio such as 20/5 is not rounded up.
    ''' </summary>
    Public Function AdjustHorizonSpacingForMinimumSize(ByRef SpacingSize As Double, ByVal mDx As GraphicsDX) As Boolean
        Dim NumberPixelsActual As Integer
        Dim PixelConvH As Double
        ' This keeps the original spacing, fractional part included, for restoring below.
        Dim OldSpacingSize As Double = SpacingSize
        Dim xprev As Double
        Dim xnew As Double
        Dim yprev As Double
        Dim ynew As Double
        Dim zprev As Double
        Dim zsnew As Double
        Dim iprev As Integer
        Dim inew As Integer
        Dim jprev As Integer
        Dim jnew As Integer

        ' Projects the world origin and a point one spacing along world X; the pixel distance
        ' between them measures how large one spacing looks on screen.
        SetProjectedCoor(mDx, 0, 0, 0, xprev, yprev, zprev, PixelConvH)
        SetProjectedCoor(mDx, SpacingSize, 0, 0, xnew, ynew, zsnew, PixelConvH)
        ' Assigning to Integer rounds each screen coordinate to a whole pixel, and the distance
        ' below is rounded the same way.
        iprev = xprev
        jprev = yprev
        inew = xnew
        jnew = ynew
        NumberPixelsActual = Math.Sqrt((inew - iprev) ^ 2 + (jnew - jprev) ^ 2)
        ' When both points land on the same pixel the spacing is kept, which also avoids dividing
        ' by zero below.
        If NumberPixelsActual = 0 Then
            SpacingSize = OldSpacingSize
        ElseIf NumberPixelsActual < OldSpacingSize Then
            ' Example for the floor: spacing 5 spanning 2 pixels gives 5/2, rounded up to 3, so
            ' 15, which is below 20 and is dropped in favour of 5.
            Dim NumberGapllels As Double = Int(OldSpacingSize / NumberPixelsActual)
            If Math.Abs(NumberGapllels - OldSpacingSize / NumberPixelsActual) < 0.000001 Then
                '' could have been an integer calculation for an even number
            Else
                NumberGapllels += 1
            End If
            SpacingSize = SpacingSize * NumberGapllels

        End If
        ' A result below 20 falls back to the original.
        If SpacingSize < 20 Then SpacingSize = OldSpacingSize
    End Function
    ''' <summary>
    ''' Delegates to the graphics object's real-to-screen transform; h is always set to 1.0 whatever
    ''' the inputs.
    ''' </summary>
    Public Sub SetProjectedCoor(ByVal mDx As GraphicsDX, ByRef X As Double, ByRef Y As Double, ByRef z As Double, ByRef xp As Double, ByRef yp As Double, ByRef ZP As Double, ByRef h As Double)
        mDx.TransformRealToScreen(X, Y, z, xp, yp, ZP)
        h = 1.0
    End Sub

    Public Function GetMaxMinforHorizon(ByRef Xmin As Double, ByRef Xmax As Double, ByRef Ymin As Double, ByRef Ymax As Double, ByRef spacingsize As Double, ByRef xscreen() As Double, ByRef yscreen() As Double, ByRef nx As Integer, ByRef ny As Integer) As Boolean
        ''  window max and min when thew window was first defined, before any zooming, in world coordinates.
        If m_xMax - m_xMin > 0.0# Then
            ' Returns True only when the stored window has positive width and height; otherwise it
            ' returns False and leaves every ByRef output as the caller passed it. Half the width
            ' is added on each side, so 0 to 100 becomes -50 to 150.
            Xmin = m_xMin - (m_xMax - m_xMin) * 0.5
            Xmax = m_xMax + (m_xMax - m_xMin) * 0.5
            If m_yMax - m_yMin > 0.0# Then
                Ymin = m_yMin - (m_yMax - m_yMin) * 0.5
                Ymax = m_yMax + (m_yMax - m_yMin) * 0.5
                ' Corners of the unexpanded window, in order around the rectangle, in slots 1 to
                ' 4.
                xscreen(1) = m_xMin
                yscreen(1) = m_yMin
                xscreen(2) = m_xMax
                yscreen(2) = m_yMin
                xscreen(3) = m_xMax
                yscreen(3) = m_yMax
                xscreen(4) = m_xMin
                yscreen(4) = m_yMax
                ' Assigning to Integer rounds the count, and odd counts are then raised to even:
                ' width 200 at spacing 30 gives 6.67, rounded to 7, then 8.
                nx = (Xmax - Xmin) / spacingsize
                ny = (Ymax - Ymin) / spacingsize
                If CInt(nx / 2) <> nx / 2.0# Then nx = nx + 1
                If CInt(ny / 2) <> ny / 2.0# Then ny = ny + 1
                ' Bounds are rebuilt about the centre so exactly nx spacings span them: centre 50
                ' with 8 spacings of 30 gives -70 to 170.
                Dim XCenter As Double = (Xmin + Xmax) / 2.0#
                Dim YCenter As Double = (Ymin + Ymax) / 2.0#
                Xmin = XCenter - nx / 2 * spacingsize
                Xmax = XCenter + nx / 2.0# * spacingsize
                Ymin = YCenter - ny / 2 * spacingsize
                Ymax = YCenter + ny / 2.0# * spacingsize
                Return True
            End If
        End If
    End Function
    ''' <summary>
    ''' Stores both endpoints through DXAddOnePointForHorizon, then appends the two returned ids to
    ''' DxHorizonLinePoints.
    ''' </summary>
    Private Sub DXDrawOneUtilityLineForHorizon(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal clr As Integer, Optional ByVal Alpha As Integer = 255)
        Dim j As Integer
        Dim jj As Integer
        Dim id(2) As Integer

        j = 0
        j = j + 1
        id(j) = DXAddOnePointForHorizon(x1, y1, z1, clr, Alpha)
        j = j + 1
        id(j) = DXAddOnePointForHorizon(x2, y2, z2, clr, Alpha)
        ' Grows the index array by MaxDxHorizonLinePoints when fewer than two slots remain: with
        ' upper bound 1000 and 999 used, the new upper bound is 1999.
        If UBound(DxHorizonLinePoints) < NumberDxHorizonLinePoints + j Then
            ReDim Preserve DxHorizonLinePoints(NumberDxHorizonLinePoints + MaxDxHorizonLinePoints)
        End If
        For jj = 1 To j
            NumberDxHorizonLinePoints = NumberDxHorizonLinePoints + 1
            DxHorizonLinePoints(NumberDxHorizonLinePoints) = id(jj)
            id(jj) = NumberDxHorizonLinePoints
        Next jj
    End Sub
    ''' <summary>
    ''' Splits the value into three base-256 digits and passes them to FromArgb in reverse order, so
    ''' the lowest byte becomes red and the highest blue: 255 gives pure red. Tfactor is the alpha.
    ''' </summary>
    Private Function ConvertIntegerToColor(ByVal InColor As Integer, Optional ByVal Tfactor As Integer = 255) As System.Drawing.Color
        ConvertIntegerToColor = New System.Drawing.Color
        Try
            Dim Red As Integer
            Dim Green As Integer
            Dim Blue As Integer
            Red = Int(InColor / 256 / 256)
            Dim K1 As Double = InColor - Red * 256 * 256
            Green = Int(K1 / 256)
            Blue = K1 - Green * 256
            ConvertIntegerToColor = System.Drawing.Color.FromArgb(Tfactor, Blue, Green, Red)
        Catch ex As Exception
            Return ConvertIntegerToColor
        End Try
    End Function


    Public Function Dispose() As Boolean
        Finalize()
    End Function
End Class
