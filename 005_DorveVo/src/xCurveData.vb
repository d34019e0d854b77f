' Holds one curve as parallel 1-based X, Y and Z arrays plus a type code, and derives geometry
' from it: reversed, sideways-moved and shortened copies, point lists along the curve, length,
' intersections, nearest-point and point-at-fraction lookups. MeshPointOnCurve is the hub. It
' turns each type into a polyline: 0 and 3 give their two end points, 1 a three-point arc, 2 its
' stored points, and 4 a spline meshed by MeshBSplinePoints. CurveLength, the intersection
' finders, PointonCurve and GetCoordatRD then work on such a polyline. Positions along a curve are
' fractions 0 to 1 of the polyline's 3D length, so results depend on the discretization passed in.
' Copies always duplicate the arrays, while the X, Y and Z properties hand out the live arrays.
Option Strict Off
Option Explicit On

Imports DorveVo.modCurveData
Imports DorveVo.xMath
Imports DorveVo.xMathCurve
Imports DorveVo.modSegment
Imports DorveVo.xMerging
<Serializable()> _
Public Class xCurveData

    '// This class contains the Curve Data.

    Private m_Curvetype As Integer
    Private m_Tension As Double
    ''' <summary>
    ''' Count of used points. Coordinates sit at indexes 1 to Numpnts and index 0 is unused, so each
    ''' array needs length Numpnts + 1. Type 1 reads exactly three points; types 0 and 3 read two.
    ''' </summary>
    Private m_Numpnts As Integer
    ''' <summary>
    ''' The three arrays are parallel: point i is (m_X(i), m_Y(i), m_Z(i)).
    ''' </summary>
    Private m_X() As Double
    Private m_Y() As Double
    Private m_Z() As Double
    ''' <summary>
    ''' Target segment length read only by type 4 meshing, in place of the discretization setting.
    ''' It has no property, so it carries over only through the copy paths here: the copy
    ''' constructor, Clone, Reverse and GetOffSet.
    ''' </summary>
    Private m_MaxMeshSize As Double
    ''' <summary>
    ''' Z value given to every interior point of a type 4 mesh; the first and last mesh points keep
    ''' Z(1) and Z(Numpnts).
    ''' </summary>
    Private m_ModelDatum As Double


    '====== Versioning
    Private Const s_ClassVersion As Integer = 1


    '==================================================================
    '  Constructors
    '==================================================================

    Public Sub New()
        Initialize()
    End Sub


    ''' <summary>
    ''' Passing False skips Initialize and leaves the arrays Nothing, so X, Y and Z must be assigned
    ''' before any method or copy reads them.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        If DoInitialize Then
            Initialize()
        End If
    End Sub


    ''' <summary>
    ''' Deep copy: the arrays are cloned, so editing the new curve's points never touches value.
    ''' </summary>
    Public Sub New(ByVal value As xCurveData)

        m_Curvetype = value.m_Curvetype
        m_Tension = value.m_Tension
        m_Numpnts = value.m_Numpnts
        m_X = CType(value.m_X.Clone, Double())
        m_Y = CType(value.m_Y.Clone, Double())
        m_Z = CType(value.m_Z.Clone, Double())
        m_MaxMeshSize = value.m_MaxMeshSize
        m_ModelDatum = value.m_ModelDatum
    End Sub


    ''' <summary>
    ''' Same deep copy as the copy constructor. It is built on New(), whose default arrays are then
    ''' replaced.
    ''' </summary>
    Public Function Clone() As xCurveData

        Dim mynew As New xCurveData()

        mynew.m_Curvetype = m_Curvetype
        mynew.m_Tension = m_Tension
        mynew.m_Numpnts = m_Numpnts
        mynew.m_X = CType(m_X.Clone, Double())
        mynew.m_Y = CType(m_Y.Clone, Double())
        mynew.m_Z = CType(m_Z.Clone, Double())
        mynew.m_MaxMeshSize = m_MaxMeshSize
        mynew.m_ModelDatum = m_ModelDatum
        Return mynew

    End Function

    '==================================================================
    '  Properties
    '==================================================================
    '

    Public Property Curvetype() As Integer
        Get
            Return m_Curvetype
        End Get

        Set(ByVal Value As Integer)
            m_Curvetype = Value
        End Set
    End Property

    Public Property Tension() As Double
        Get
            Return m_Tension
        End Get

        Set(ByVal Value As Double)
            m_Tension = Value
        End Set
    End Property

    Public Property Numpnts() As Integer
        Get
            Return m_Numpnts
        End Get

        Set(ByVal Value As Integer)
            m_Numpnts = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the stored array itself, not a copy, so writes through X(i) change this
    ''' curve. The setter stores the caller's array by reference and does not update Numpnts.
    ''' </summary>
    Public Property X() As Double()
        Get
            Return m_X
        End Get

        Set(ByVal Value As Double())
            m_X = Value
        End Set
    End Property

    Public Property Y() As Double()
        Get
            Return m_Y
        End Get

        Set(ByVal Value As Double())
            m_Y = Value
        End Set
    End Property

    Public Property Z() As Double()
        Get
            Return m_Z
        End Get

        Set(ByVal Value As Double())
            m_Z = Value
        End Set
    End Property


    '"""""""""""""""""""""
    ' Functions
    '"""""""""""""""""""""

    Public Sub Initialize()
        m_Curvetype = 0
        m_Tension = 0
        m_Numpnts = 2

        ' ReDim(2) makes indexes 0 to 2, matching Numpnts = 2 with slot 0 unused.
        ReDim m_X(2)
        ReDim m_Y(2)
        ReDim m_Z(2)

    End Sub

    ''' <summary>
    ''' Sets Z at points 1 to Numpnts to InElev, flattening the curve. An index past the array end
    ''' throws, and the result is True whenever the method returns.
    ''' </summary>
    Public Function ChangeZElevation(ByVal InElev As Double) As Boolean

        For i As Integer = 1 To Numpnts
            Z(i) = InElev
        Next i

        Return True

    End Function

    ''' <summary>
    ''' MaxMeshSize and ModelDatum are copied, so a reversed type 4 curve meshes with the same
    ''' values.
    ''' </summary>
    Public Function Reverse() As xCurveData

        Dim OutValue As New xCurveData

        'Clone the curve
        With OutValue
            .Curvetype = Curvetype
            .Tension = Tension
            .Numpnts = Numpnts
            .X = CType(X.Clone, Double())
            .Y = CType(Y.Clone, Double())
            .Z = CType(Z.Clone, Double())
            .m_MaxMeshSize = m_MaxMeshSize
            .m_ModelDatum = m_ModelDatum
        End With

        Select Case Curvetype

            ' Types 0 and 1 swap only points 1 and 2. For an arc, point 3 is the point between the
            ' ends that picks the side of the circle in MeshPointOnCurve, so leaving it in place
            ' gives the same arc run the other way.
            Case 0, 1

                OutValue.X(1) = X(2)
                OutValue.Y(1) = Y(2)
                OutValue.X(2) = X(1)
                OutValue.Y(2) = Y(1)
                OutValue.Z(1) = Z(2)
                OutValue.Z(2) = Z(1)

            Case Else

                ' X, Y and Z are reordered together.
                Dim n As Integer = 0
                ' Walks the source backwards while n counts up: with Numpnts = 4, source points 4,
                ' 3, 2, 1 land at 1, 2, 3, 4.
                For i As Integer = Numpnts To 1 Step -1
                    n = n + 1
                    OutValue.X(n) = X(i)
                    OutValue.Y(n) = Y(i)
                    OutValue.Z(n) = Z(i)
                Next i

        End Select

        Reverse = OutValue

    End Function

    ''' <summary>
    ''' Returns in OutCurve a clone moved sideways by InOffsetValue. False means a zero radius or a
    ''' zero chord, and OutCurve is then left as the caller passed it.
    ''' </summary>
    Public Function GetOffsetCurve(ByVal InOffsetValue As Double, ByRef OutCurve As xCurveData) As Boolean
        Dim i As Integer
        Dim xc As xCurveData
        Dim t1 As Double, t2 As Double, L As Double
        Dim x1 As Double, y1 As Double
        Dim x2 As Double, y2 As Double
        Dim X3 As Double
        Dim Xc1 As Double, Yc1 As Double, r1 As Double

        ' Works on a clone, so this curve is never changed. Only X and Y are moved; Z stays.
        xc = Clone()

        If Curvetype = 1 Then

            x1 = X(1)
            y1 = Y(1)
            x2 = X(2)
            y2 = Y(2)
            X3 = X(3)
            Dim y3 As Double = Y(3)
            FindCircle(x1, y1, x2, y2, X3, y3, Xc1, Yc1, r1)
            Dim rarea As Double
            Dim xx(4) As Double
            Dim yy(4) As Double
            xx(1) = x1
            yy(1) = y1
            xx(2) = X3
            yy(2) = y3
            xx(3) = x2
            yy(3) = y2
            xx(4) = Xc1
            yy(4) = Yc1

            ' The quadrilateral start, point 3, end, center is passed to CalculateAreaForChecking.
            ' The sign of its result picks whether the offset grows or shrinks the radius, so the
            ' offset side follows the arc's direction.
            rarea = CalculateAreaForChecking(xx, yy)

            If rarea > 0 Then
                InOffsetValue = InOffsetValue
            Else
                InOffsetValue = -InOffsetValue
            End If

            ' A zero radius would divide by zero in the radial scaling below.
            If r1 = 0 Then
                GetOffsetCurve = False
                Exit Function
            End If

            With xc
                ' Each of the three points slides along its ray from the center to distance r1 +
                ' offset. Example: center (0, 0), r1 = 10, point (10, 0) and offset 2 give (12,
                ' 0).
                For i = 1 To 3
                    .X(i) = Xc1 + (.X(i) - Xc1) / r1 * (r1 + InOffsetValue)
                    .Y(i) = Yc1 + (.Y(i) - Yc1) / r1 * (r1 + InOffsetValue)
                Next
            End With
        Else

            ' Non-arc types use the chord from the first to the last point as one direction for
            ' the whole curve.
            x1 = X(1)
            y1 = Y(1)
            x2 = X(Numpnts)
            y2 = Y(Numpnts)

            L = System.Math.Sqrt((System.Math.Pow((x2 - x1), 2) + System.Math.Pow((y2 - y1), 2)))

            ' A closed or degenerate chord has no direction to offset from.
            If L = 0 Then
                GetOffsetCurve = False
                Exit Function
            End If

            t1 = (x2 - x1) / L
            t2 = (y2 - y1) / L

            With xc
                For i = 1 To Numpnts
                    ' Every point shifts by InOffsetValue along (−t2, t1), the chord direction
                    ' turned 90 degrees counterclockwise. Example: a chord from (0, 0) to (10, 0)
                    ' gives t1 = 1 and t2 = 0, so offset 2 adds 2 to each Y.
                    .X(i) = .X(i) - InOffsetValue * t2
                    .Y(i) = .Y(i) + InOffsetValue * t1
                Next
            End With
        End If

        OutCurve = xc

        GetOffsetCurve = True

    End Function

    Public Function NumberMeshPointOnCurve(ByVal discretization As Integer) As Integer

        Dim TotalPoints As Integer = 0
        Dim OutValue As Integer = 0

        ' Uses the default angle and length limits. The arrays are passed as Nothing because
        ' MeshPointOnCurve reallocates them.
        If MeshPointOnCurve(TotalPoints, Nothing, Nothing, Nothing, discretization, 0, 90, 0.1) Then
            OutValue = TotalPoints
        End If

        NumberMeshPointOnCurve = OutValue

    End Function


    ''' <summary>
    ''' Fills Outx, OutY and OutZ at indexes 1 to TotalPoints with a polyline that starts and ends
    ''' on the curve's own end points, and returns True on every path that completes. MinAngleChange
    ''' and MaxAngleChange affect only arcs, and LengthTol only type 4. A Curvetype outside 0 to 4
    ''' leaves TotalPoints at 0.
    ''' </summary>
    Public Function MeshPointOnCurve(ByRef TotalPoints As Integer, ByRef Outx() As Double, ByRef OutY() As Double, ByRef OutZ() As Double, ByVal discretization As EnuCURVEDISCRETIZATION, Optional ByVal MinAngleChange As Double = 0, Optional ByVal MaxAngleChange As Double = 90, Optional ByVal LengthTol As Double = 0.1) As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim numarc As Integer
        Dim dtheta As Double
        Dim L As Double
        Dim theta As Double
        Dim theta1 As Double
        Dim theta2 As Double
        Dim StartTheta As Double
        Dim StepTheta As Double
        Dim CurTheta As Double
        Dim AngleLoop As Double
        Dim n As Integer
        Dim det As Double
        Dim InputCenterX As Double, InputCenterY As Double, InputRadius As Double
        Dim x1 As Double, x2 As Double, x3 As Double
        Dim y1 As Double, y2 As Double, y3 As Double
        Dim Inz1 As Double

        Dim DoSwap As Boolean
        Dim deltheta As Double


        ' Target segment length from the discretization setting. Arcs clamp it below, type 4
        ' replaces it with m_MaxMeshSize, and the other types ignore it.
        Dim MaxMeshSize As Double = CurveDiscretization(discretization)

        TotalPoints = 0

        ' Each output starts as a one-slot array, so unknown types still return allocated arrays.
        ReDim Outx(0)
        ReDim OutY(0)
        ReDim OutZ(0)

        Select Case Curvetype

            Case 0
                TotalPoints = 2

                ReDim Outx(TotalPoints)
                ReDim OutY(TotalPoints)
                ReDim OutZ(TotalPoints)

                Outx(1) = X(1)
                OutY(1) = Y(1)
                OutZ(1) = Z(1)

                Outx(2) = X(2)
                OutY(2) = Y(2)
                OutZ(2) = Z(2)

            Case 1

                'Calculate center and radius

                x1 = X(1)
                y1 = Y(1)
                Inz1 = Z(1)
                x2 = X(2)
                y2 = Y(2)
                Dim z2 As Double = Z(2)
                x3 = X(3)
                y3 = Y(3)
                Dim z3 As Double = Z(3)
                FindCircle(x1, y1, x2, y2, x3, y3, InputCenterX, InputCenterY, InputRadius)

                ' Angles in degrees of the start, end and middle points about the center, taken as
                ' 360 minus the CalCulateAngle2 value converted from radians.
                theta = 360.0# - CalCulateAngle2(x1 - InputCenterX, y1 - InputCenterY) * 180.0# / Math.PI
                theta1 = 360.0# - CalCulateAngle2(x2 - InputCenterX, y2 - InputCenterY) * 180.0# / Math.PI
                theta2 = 360.0# - CalCulateAngle2(x3 - InputCenterX, y3 - InputCenterY) * 180.0# / Math.PI

                ' Orders the two end angles so theta <= theta1; DoSwap records that point 1 now
                ' holds the larger angle.
                If (theta1 < theta) Then
                    det = theta1
                    theta1 = theta
                    theta = det
                    DoSwap = True
                End If

                ' If the middle point's angle lies outside theta to theta1, the arc passes through
                ' angle 0. The sweep then starts at theta1 and spans 360 − theta1 + theta;
                ' otherwise it spans theta1 − theta. Example: ends at 30 and 300 with the middle
                ' at 10 give a 90 degree sweep from 300.
                If ((theta2 > theta) And (theta2 > theta1)) Then
                    StartTheta = theta1
                    dtheta = 360.0# - theta1 + theta
                    DoSwap = Not DoSwap
                ElseIf ((theta2 < theta) And (theta2 < theta1)) Then
                    StartTheta = theta1
                    dtheta = 360.0# - theta1 + theta
                    DoSwap = Not DoSwap
                Else
                    StartTheta = theta
                    dtheta = theta1 - theta
                End If

                ' Converts back from the 360-minus convention and negates the sweep. When DoSwap
                ' is set, the start then moves to the other end of the sweep and its sign flips.
                StartTheta = 360.0# - StartTheta
                dtheta = -dtheta

                If DoSwap Then
                    StartTheta = StartTheta + dtheta
                    dtheta = -dtheta
                End If

                ' Arc length of the sweep: radius times the angle in radians.
                L = InputRadius * Math.Abs(dtheta) * Math.PI / 180.0#

                ' Limits the segment to the arc length of MinAngleChange to MaxAngleChange
                ' degrees. Example: radius 10 and MaxAngleChange 90 cap it at 15.708, a quarter
                ' circle per segment.
                deltheta = InputRadius * Math.Abs(MinAngleChange) * Math.PI / 180.0#

                MaxMeshSize = Math.Max(MaxMeshSize, deltheta)

                deltheta = InputRadius * Math.Abs(MaxAngleChange) * Math.PI / 180.0#

                If MaxMeshSize > deltheta Then
                    MaxMeshSize = deltheta
                End If

                n = 2
                ' Segment count is length over mesh size, rounded by CInt, minus one and at least
                ' 2. One more is added when L differs from 2 × MaxMeshSize by over 0.1. Example: L
                ' = 10 and MaxMeshSize = 3 give CInt(3.33) − 1 = 2, and |10 − 6| = 4 > 0.1 makes 3
                ' segments: 2 interior points and 4 points in all.
                numarc = CInt(L / MaxMeshSize) - 1

                If numarc < n Then
                    numarc = n
                End If

                If Math.Abs(L - n * MaxMeshSize) > 0.1 Then
                    numarc = numarc + 1
                End If

                TotalPoints = numarc

                ' StepTheta splits the sweep into numarc equal steps. TotalPoints then counts only
                ' interior points, one fewer than the steps.
                StepTheta = dtheta / TotalPoints

                TotalPoints = TotalPoints - 1

                ReDim Outx(TotalPoints)
                ReDim OutY(TotalPoints)
                ReDim OutZ(TotalPoints)

                j = 0
                ' Interior angles come from j rather than AngleLoop, so the floating-point loop
                ' counter does not shift the points; the j check stops any extra pass.
                For AngleLoop = StartTheta + StepTheta To StartTheta + dtheta - StepTheta Step StepTheta

                    j = j + 1
                    CurTheta = StartTheta + StepTheta * j
                    If j > TotalPoints Then
                        Exit For
                    End If
                    Outx(j) = InputCenterX + InputRadius * Math.Cos(CurTheta * Math.PI / 180.0#)
                    OutY(j) = InputCenterY + InputRadius * Math.Sin(CurTheta * Math.PI / 180.0#)
                    ' Interior arc points take the Z of the first point; only the ends keep their
                    ' own Z.
                    OutZ(j) = Inz1

                Next

                ' If the loop ends one pass early, the last interior point is added here. Any
                ' other count mismatch trims TotalPoints to the points actually written.
                If j <> TotalPoints Then

                    If j = TotalPoints - 1 Then
                        j = j + 1
                        CurTheta = StartTheta + dtheta - StepTheta
                        Outx(j) = InputCenterX + InputRadius * Math.Cos(CurTheta * Math.PI / 180.0#)
                        OutY(j) = InputCenterY + InputRadius * Math.Sin(CurTheta * Math.PI / 180.0#)
                        OutZ(j) = Inz1
                    End If

                    TotalPoints = j

                Else
                    TotalPoints = TotalPoints
                End If

                ' Two slots are added and the interior points move up one, copied downward so no
                ' point is overwritten before it is read. The stored points 1 and 2 then fill
                ' slots 1 and TotalPoints, so an arc's mesh ends are exactly its end points.
                TotalPoints = TotalPoints + 2

                ReDim Preserve Outx(TotalPoints)
                ReDim Preserve OutY(TotalPoints)
                ReDim Preserve OutZ(TotalPoints)

                For i = TotalPoints - 2 To 1 Step -1
                    Outx(i + 1) = Outx(i)
                    OutY(i + 1) = OutY(i)
                    OutZ(i + 1) = OutZ(i)
                Next
                Outx(1) = X(1)
                OutY(1) = Y(1)
                OutZ(1) = Z(1)
                Outx(TotalPoints) = X(2)
                OutY(TotalPoints) = Y(2)
                OutZ(TotalPoints) = Z(2)

            Case 3

                ' Type 3 meshes like type 0, using only its first two points.
                TotalPoints = 2
                ReDim Outx(TotalPoints)
                ReDim OutY(TotalPoints)
                ReDim OutZ(TotalPoints)
                Outx(1) = X(1)
                OutY(1) = Y(1)
                OutZ(1) = Z(1)
                Outx(2) = X(2)
                OutY(2) = Y(2)
                OutZ(2) = Z(2)

            Case 2

                ' Type 2 uses the stored points as they are, with no resampling.
                TotalPoints = Numpnts
                If TotalPoints < 0 Then
                Else
                    ReDim Outx(TotalPoints)
                    ReDim OutY(TotalPoints)
                    ReDim OutZ(TotalPoints)
                End If

                For i = 1 To Numpnts
                    Outx(i) = X(i)
                    OutY(i) = Y(i)
                    OutZ(i) = Z(i)
                Next

            Case 4

                MaxMeshSize = m_MaxMeshSize

                ' MeshBSplinePoints fills TotalPoints, Outx and OutY from all Numpnts points, with
                ' m_MaxMeshSize as its step and LengthTol passed on. Z is not part of that call.
                MeshBSplinePoints(Numpnts, X, Y, MaxMeshSize, TotalPoints, Outx, OutY, LengthTol)
                ReDim OutZ(TotalPoints)
                For i = 1 To TotalPoints
                    OutZ(i) = m_ModelDatum
                Next

                ' As for arcs, every returned point moves up one slot, and the first and last
                ' stored points are placed at both ends with their own Z.
                TotalPoints = TotalPoints + 2

                ReDim Preserve Outx(TotalPoints)
                ReDim Preserve OutY(TotalPoints)
                ReDim Preserve OutZ(TotalPoints)

                For i = TotalPoints - 2 To 1 Step -1
                    Outx(i + 1) = Outx(i)
                    OutY(i + 1) = OutY(i)
                    OutZ(i + 1) = OutZ(i)
                Next
                Outx(1) = X(1)
                OutY(1) = Y(1)
                OutZ(1) = Z(1)
                Outx(TotalPoints) = X(Numpnts)
                OutY(TotalPoints) = Y(Numpnts)
                OutZ(TotalPoints) = Z(Numpnts)
        End Select

        MeshPointOnCurve = True

    End Function


    ''' <summary>
    ''' Sums the 3D segment lengths of the fine mesh; fewer than two mesh points give 0.
    ''' </summary>
    Public Function CurveLength() As Double
        Dim stadist As Double
        Dim i As Integer
        Dim x() As Double
        Dim y() As Double
        Dim z() As Double
        Dim n As Integer

        Call MeshPointOnCurve(n, x, y, z, EnuCURVEDISCRETIZATION.CURVEDISCRETIZATION_FINE)

        stadist = 0
        For i = 2 To n
            stadist = stadist + System.Math.Sqrt(System.Math.Pow((x(i) - x(i - 1)), 2) + System.Math.Pow((y(i) - y(i - 1)), 2) + System.Math.Pow((z(i) - z(i - 1)), 2))
        Next i

        CurveLength = stadist

    End Function

    Public Function FindLineCurveIntersections(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByRef nn As Integer, ByRef rd1() As Double, ByRef rd2() As Double, ByVal discretization As Integer) As Boolean

        Dim FindLineCurveIntersections22 As Boolean = False
        Dim n As Integer
        Dim x() As Double
        Dim y() As Double
        Dim z() As Double

        ' Meshes at the given setting, then passes LengthTol 1e-6, so the segment test tolerance
        ' inside is 1e-12.
        Call MeshPointOnCurve(n, x, y, z, discretization)

        FindLineCurveIntersections22 = FindLineCurveIntersections2(x1, y1, z1, x2, y2, z2, nn, rd1, rd2, n, x, y, z, 0.000001)
        FindLineCurveIntersections = FindLineCurveIntersections22

    End Function

    ''' <summary>
    ''' Tests the line (x1, y1)–(x2, y2) against each polyline segment using only X and Y. For hit
    ''' k, rd1(k) is the line value from FindIntersectionPointWithTol, and rd2(k) is the hit's
    ''' fraction of the polyline's 3D length. Only indexes 1 to nn are valid.
    ''' </summary>
    Public Function FindLineCurveIntersections2(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByRef nn As Integer, ByRef rd1() As Double, ByRef rd2() As Double, ByVal n As Integer, ByVal xx() As Double, ByVal yy() As Double, ByVal zz() As Double, ByVal LengthTol As Double) As Boolean


        Dim MeshTol As Double = LengthTol * 0.000001

        Dim FindLineCurveIntersections22 As Boolean = False
        Dim i As Integer
        Dim j As Integer
        Dim ll As Integer
        Dim rd As Double
        Dim rdp As Double
        Dim rdcurve As Double
        Dim dist As Double
        Dim Length As Double
        Dim rdarray() As Double

        Length = 0.0#
        ' rdarray(i) is the running 3D length to point i. It is then divided by the total, so it
        ' runs from 0 at point 1 to 1 at point n.
        ReDim rdarray(n)
        rdarray(1) = 0.0#

        For i = 2 To n
            dist = System.Math.Sqrt(System.Math.Pow((xx(i) - xx(i - 1)), 2) + System.Math.Pow((yy(i) - yy(i - 1)), 2) + System.Math.Pow((zz(i) - zz(i - 1)), 2))
            Length = Length + dist
            rdarray(i) = Length
        Next

        For i = 2 To n
            rdarray(i) = rdarray(i) / Length
        Next

        nn = 0
        ReDim rd1(nn)
        ReDim rd2(nn)

        For j = 2 To n
            If (FindIntersectionPointWithTol(x1, y1, x2, y2, xx(j - 1), yy(j - 1), xx(j), yy(j), MeshTol, rd, rdp)) Then
                ' Turns the segment fraction rdp into a curve fraction between the segment ends'
                ' fractions. Example: ends at 0.4 and 0.6 with rdp = 0.5 give 0.5.
                rdcurve = rdarray(j - 1) + rdp * (rdarray(j) - rdarray(j - 1))
                nn = nn + 1
                ReDim Preserve rd1(nn)
                ReDim Preserve rd2(nn)
                rd1(nn) = rd
                rd2(nn) = rdcurve
            End If
        Next

        ' Drops each hit whose rd1 is within 1e-5 of the last kept hit, such as one line crossing
        ' counted on both segments at a shared vertex. Each hit is compared only with the previous
        ' kept one, in segment order. Example: rd1 values 0.3, 0.3, 0.7 leave nn = 2. The arrays
        ' are not shrunk, so slots above nn keep their old values.
        If nn > 1 Then
            n = nn
            nn = 1
            For ll = 2 To n
                If System.Math.Abs(rd1(ll) - rd1(nn)) > 0.00001 Then
                    nn = nn + 1
                    If nn <> ll Then
                        rd1(nn) = rd1(ll)
                        rd2(nn) = rd2(ll)
                    End If
                End If
            Next ll
        End If

        If nn > 0 Then
            FindLineCurveIntersections22 = True
        End If

        FindLineCurveIntersections2 = FindLineCurveIntersections22

    End Function

    ''' <summary>
    ''' Same method as the line version with two meshes at one discretization. For hit k, rd1(k) and
    ''' rd2(k) are the fractions along this curve and CurveData2, and the test uses only X and Y.
    ''' CurveData2 is only read.
    ''' </summary>
    Public Function FindCurveCurveIntersections(ByRef CurveData2 As xCurveData, ByRef nn As Integer, ByRef rd1() As Double, ByRef rd2() As Double, ByVal discretization As Integer) As Boolean

        Dim FindCurveCurveIntersections2 As Boolean = False
        Dim j As Integer
        Dim n1 As Integer
        Dim n2 As Integer
        Dim xx1() As Double
        Dim yy1() As Double
        Dim zz1() As Double
        Dim xx2() As Double
        Dim yy2() As Double
        Dim zz2() As Double
        Dim Length1 As Double
        Dim dist As Double
        Dim rdarray1() As Double
        Dim Length2 As Double
        Dim rdarray2() As Double
        Dim k As Integer
        Dim rd As Double
        Dim rdp As Double
        Dim rdf1 As Double
        Dim rdf2 As Double

        Call MeshPointOnCurve(n1, xx1, yy1, zz1, discretization)

        Length1 = 0.0#
        ReDim rdarray1(n1)
        rdarray1(1) = 0.0#

        For k = 2 To n1
            dist = System.Math.Sqrt(System.Math.Pow((xx1(k) - xx1(k - 1)), 2) + System.Math.Pow((yy1(k) - yy1(k - 1)), 2) + System.Math.Pow((zz1(k) - zz1(k - 1)), 2))
            Length1 = Length1 + dist
            rdarray1(k) = Length1
        Next

        For k = 2 To n1
            rdarray1(k) = rdarray1(k) / Length1
        Next

        Call CurveData2.MeshPointOnCurve(n2, xx2, yy2, zz2, discretization)

        Length2 = 0.0#
        ReDim rdarray2(n2)
        rdarray2(1) = 0.0#

        For k = 2 To n2
            dist = System.Math.Sqrt(System.Math.Pow((xx2(k) - xx2(k - 1)), 2) + System.Math.Pow((yy2(k) - yy2(k - 1)), 2) + System.Math.Pow((zz2(k) - zz2(k - 1)), 2))
            Length2 = Length2 + dist
            rdarray2(k) = Length2
        Next

        For k = 2 To n2
            rdarray2(k) = rdarray2(k) / Length2
        Next

        nn = 0
        ReDim rd1(nn)
        ReDim rd2(nn)
        For j = 2 To n1
            For k = 2 To n2
                ' Every segment pair is tested, so cost grows with n1 × n2.
                If (FindIntersectionPoint(xx1(j - 1), yy1(j - 1), xx1(j), yy1(j), xx2(k - 1), yy2(k - 1), xx2(k), yy2(k), rdf1, rdf2)) Then
                    rd = rdarray1(j - 1) + rdf1 * (rdarray1(j) - rdarray1(j - 1))
                    rdp = rdarray2(k - 1) + rdf2 * (rdarray2(k) - rdarray2(k - 1))
                    nn = nn + 1
                    ReDim Preserve rd1(nn)
                    ReDim Preserve rd2(nn)
                    rd1(nn) = rd
                    rd2(nn) = rdp
                End If
            Next
        Next

        ' Duplicates are removed by rd1 only, as in FindLineCurveIntersections2.
        If nn > 1 Then
            n1 = nn
            nn = 1
            For k = 2 To n1
                If System.Math.Abs(rd1(k) - rd1(nn)) > 0.00001 Then
                    nn = nn + 1
                    If nn <> k Then
                        rd1(nn) = rd1(k)
                        rd2(nn) = rd2(k)
                    End If
                End If
            Next k
        End If

        If nn > 0 Then
            FindCurveCurveIntersections2 = True
        End If

        FindCurveCurveIntersections = FindCurveCurveIntersections2

    End Function

    ''' <summary>
    ''' Meshes the curve and keeps the nearest segment that PointOnLine2 accepts, with a fixed 90 as
    ''' its other tolerance. Returns True only when that distance is within disttol, with rd as the
    ''' clamped curve fraction and dist as the distance. On False, rd and dist get no result here.
    ''' </summary>
    Public Function PointonCurve(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal disttol As Double, ByRef rd As Double, ByRef dist As Double, ByVal discretization As Integer) As Boolean

        Dim PointonCurve2 As Boolean
        Dim j As Integer
        Dim k As Integer
        Dim n As Integer
        Dim xx() As Double
        Dim yy() As Double
        Dim zz() As Double
        Dim rdarray() As Double
        Dim disttolp As Double
        Dim dist2 As Double
        Dim rdtemp As Double
        Dim distp As Double

        PointonCurve2 = False
        disttolp = 90
        Dim totdist As Double
        Call MeshPointOnCurve(n, xx, yy, zz, discretization)

        totdist = 0.0#
        ReDim rdarray(n)
        rdarray(1) = 0.0#
        For j = 2 To n
            distp = System.Math.Sqrt(System.Math.Pow((xx(j) - xx(j - 1)), 2) + System.Math.Pow((yy(j) - yy(j - 1)), 2) + System.Math.Pow((zz(j) - zz(j - 1)), 2))
            totdist = totdist + distp
            rdarray(j) = totdist
        Next

        For j = 2 To n
            rdarray(j) = rdarray(j) / totdist
        Next j

        ' 1e30 means no candidate yet. rd and dist double as per-segment outputs, so the best
        ' result is held in dist2 and rdtemp.
        dist2 = 1.0E+30
        rdtemp = 0.0#

        For k = 2 To n
            If (PointOnLine2(x, y, z, xx(k - 1), yy(k - 1), zz(k - 1), xx(k), yy(k), zz(k), disttolp, disttol, rd, dist, False)) Then
                If dist < dist2 Then
                    dist2 = dist
                    rdtemp = rdarray(k - 1) + rd * (rdarray(k) - rdarray(k - 1))
                End If
            End If
        Next


        If dist2 <= disttol Then
            rd = rdtemp
            ' Clamps rd to the range 0 to 1 before returning it.
            If rd > 1.0# Then
                rd = 1.0#
            ElseIf rd < 0.0# Then
                rd = 0.0#
            End If
            dist = dist2
            PointonCurve2 = True
        End If

        PointonCurve = PointonCurve2

    End Function


    ''' <summary>
    ''' Same search as PointonCurve, but on a polyline the caller supplies at indexes 1 to n.
    ''' Lengths still include Z, and the ByRef arrays are only read.
    ''' </summary>
    Public Function PointonCurveXY(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal n As Integer, ByRef xx() As Double, ByRef yy() As Double, ByRef zz() As Double, ByVal disttol As Double, ByRef rd As Double, ByRef dist As Double) As Boolean

        Dim pointOnCurve2 As Boolean = False
        Dim disttolp As Double = 90.0#

        Dim j As Integer
        Dim k As Integer
        Dim totdist As Double
        Dim distp As Double
        Dim rdarray() As Double
        Dim dist2 As Double
        Dim rdtemp As Double

        totdist = 0.0#
        ReDim rdarray(n)
        rdarray(1) = 0.0#

        For j = 2 To n
            distp = System.Math.Sqrt(System.Math.Pow((xx(j) - xx(j - 1)), 2) + System.Math.Pow((yy(j) - yy(j - 1)), 2) + System.Math.Pow((zz(j) - zz(j - 1)), 2))
            totdist = totdist + distp
            rdarray(j) = totdist
        Next

        For j = 2 To n
            rdarray(j) = rdarray(j) / totdist
        Next

        dist2 = 1.0E+30
        rdtemp = 0.0#

        For k = 2 To n
            If (xMath.PointOnLine2(x, y, z, xx(k - 1), yy(k - 1), zz(k - 1), xx(k), yy(k), zz(k), disttolp, disttol, rd, dist, False)) Then
                If dist < dist2 Then
                    dist2 = dist
                    rdtemp = rdarray(k - 1) + rd * (rdarray(k) - rdarray(k - 1))
                End If
            End If
        Next

        If dist2 <= disttol Then
            rd = rdtemp
            If rd > 1.0# Then
                rd = 1.0#
            ElseIf rd < 0.0# Then
                rd = 0.0#
            End If
            dist = dist2
            pointOnCurve2 = True
        End If

        PointonCurveXY = pointOnCurve2

    End Function


    ''' <summary>
    ''' Returns the point at fraction rd of the mesh's 3D length. rd &lt;= 0 gives the first point,
    ''' rd &gt; 1 the last, and any other value is interpolated linearly inside the segment whose
    ''' fraction range holds rd. Example: mesh (0,0), (3,0), (3,4) has fractions 0, 3/7 and 1, and
    ''' rd = 0.5 lands 0.125 along the second segment at (3, 0.5).
    ''' </summary>
    Public Function GetCoordatRD(ByVal rd As Double, ByRef x As Double, ByRef y As Double, ByRef z As Double, ByVal discretization As Integer) As Boolean

        Dim GetCoordatRD2 As Boolean
        Dim xx() As Double
        Dim yy() As Double
        Dim zz() As Double
        Dim i As Integer
        Dim n As Integer
        Dim totdist As Double
        Dim rdarray() As Double
        Dim dist As Double

        GetCoordatRD2 = False

        Call MeshPointOnCurve(n, xx, yy, zz, discretization)
        totdist = 0.0#
        ReDim rdarray(n)
        rdarray(1) = 0.0#

        For i = 2 To n
            dist = System.Math.Sqrt(System.Math.Pow((xx(i) - xx(i - 1)), 2) + System.Math.Pow((yy(i) - yy(i - 1)), 2) + System.Math.Pow((zz(i) - zz(i - 1)), 2))
            totdist = totdist + dist
            rdarray(i) = totdist
        Next

        For i = 2 To n
            rdarray(i) = rdarray(i) / totdist
        Next

        If rd <= 0.0# Then

            x = xx(1)
            y = yy(1)
            z = zz(1)

        ElseIf rd > 1.0# Then

            x = xx(n)
            y = yy(n)
            z = zz(n)

        Else

            For i = 2 To n
                If rd >= rdarray(i - 1) And rd <= rdarray(i) Then
                    ' rd is ByVal, so reusing it for the segment fraction leaves the caller's
                    ' value unchanged.
                    rd = (rd - rdarray(i - 1)) / (rdarray(i) - rdarray(i - 1))
                    x = (1 - rd) * xx(i - 1) + rd * xx(i)
                    y = (1 - rd) * yy(i - 1) + rd * yy(i)
                    z = (1 - rd) * zz(i - 1) + rd * zz(i)
                    Exit For
                End If
            Next i

        End If

        GetCoordatRD = True

    End Function


    ''' <summary>
    ''' Returns a shortened copy. MaxMeshSize and ModelDatum are copied. A zero chord length
    ''' leaves a line or arc as an exact copy.
    ''' </summary>
    Public Function GetOffSet(ByVal OffsetFactor As Double) As xCurveData

        Dim OutValue As New xCurveData
        Dim tx As Double, ty As Double, tz As Double, Tln As Double
        Dim Xc As Double, Yc As Double, r As Double
        Dim dis1 As Double, dis2 As Double, dis3 As Double
        Dim X1 As Double, Y1 As Double, X2 As Double, Y2 As Double, X3 As Double, Y3 As Double
        Dim MidX As Double, MidY As Double, MidZ As Double
        Dim i As Integer

        'Clone the curve
        With OutValue
            .Curvetype = Curvetype
            .Tension = Tension
            .Numpnts = Numpnts
            .X = CType(X.Clone, Double())
            .Y = CType(Y.Clone, Double())
            .Z = CType(Z.Clone, Double())
            .m_MaxMeshSize = m_MaxMeshSize
            .m_ModelDatum = m_ModelDatum
        End With

        ' OffsetFactor is the share of the chord removed, half of it from each end.
        Select Case Curvetype

            Case 0

                ' Each end moves inward by (OffsetFactor / 2) × length along the unit direction.
                ' Example: (0,0,0) to (10,0,0) with factor 0.2 moves each end by 1, giving (1,0,0)
                ' to (9,0,0), which is 80 percent of the length.
                tx = X(2) - X(1)
                ty = Y(2) - Y(1)
                tz = Z(2) - Z(1)

                Tln = System.Math.Sqrt(System.Math.Pow(tx, 2) + System.Math.Pow(ty, 2) + System.Math.Pow(tz, 2))

                If Tln > 0 Then
                    tx = tx / Tln
                    ty = ty / Tln
                    tz = tz / Tln

                    OffsetFactor = (OffsetFactor / 2) * Tln
                    With OutValue
                        .X(1) = X(1) + OffsetFactor * tx
                        .Y(1) = Y(1) + OffsetFactor * ty
                        .Z(1) = Z(1) + OffsetFactor * tz
                        .X(2) = X(2) - OffsetFactor * tx
                        .Y(2) = Y(2) - OffsetFactor * ty
                        .Z(2) = Z(2) - OffsetFactor * tz
                    End With
                End If

            ' The arc's chord is trimmed the same way, and the trimmed chord's midpoint becomes
            ' the new point 3. All three points are then pushed radially back onto the original
            ' circle, keeping their Z values.
            Case 1

                'Determine the center and radius of curve
                xMathCurve.FindCircle(X(1), Y(1), X(2), Y(2), X(3), Y(3), Xc, Yc, r)
                tx = X(2) - X(1)
                ty = Y(2) - Y(1)
                tz = Z(2) - Z(1)
                Tln = System.Math.Sqrt(System.Math.Pow(tx, 2) + System.Math.Pow(ty, 2) + System.Math.Pow(tz, 2))

                If Tln > 0 Then
                    tx = tx / Tln
                    ty = ty / Tln
                    tz = tz / Tln
                    OffsetFactor = (OffsetFactor / 2) * Tln
                    X1 = X(1) + OffsetFactor * tx
                    Y1 = Y(1) + OffsetFactor * ty
                    X2 = X(2) - OffsetFactor * tx
                    Y2 = Y(2) - OffsetFactor * ty
                    X3 = (X1 + X2) / 2
                    Y3 = (Y1 + Y2) / 2
                    dis1 = System.Math.Sqrt(System.Math.Pow((X1 - Xc), 2) + System.Math.Pow((Y1 - Yc), 2))
                    dis2 = System.Math.Sqrt(System.Math.Pow((X2 - Xc), 2) + System.Math.Pow((Y2 - Yc), 2))
                    dis3 = System.Math.Sqrt(System.Math.Pow((X3 - Xc), 2) + System.Math.Pow((Y3 - Yc), 2))

                    ' A point at the center has no direction to project along, so the arc is then
                    ' left unchanged.
                    If dis1 > 0 And dis2 > 0 And dis3 > 0 Then

                        With OutValue
                            .X(1) = Xc + ((X1 - Xc) / dis1) * r
                            .Y(1) = Yc + ((Y1 - Yc) / dis1) * r
                            .Z(1) = Z(1)
                            .X(2) = Xc + ((X2 - Xc) / dis2) * r
                            .Y(2) = Yc + ((Y2 - Yc) / dis2) * r
                            .Z(2) = Z(2)
                            .X(3) = Xc + ((X3 - Xc) / dis3) * r
                            .Y(3) = Yc + ((Y3 - Yc) / dis3) * r
                            .Z(3) = Z(3)
                        End With
                    End If
                End If

            Case Else

                'Get midpoint
                MidX = (X(Numpnts) + X(1)) / 2
                MidY = (Y(Numpnts) + Y(1)) / 2
                MidZ = (Z(Numpnts) + Z(1)) / 2
                ' Scales all points about the midpoint of the end points by 1 - f, as a line keeps
                ' its length times 1 - f. Factor 0 leaves the curve as it is, and factor 0.2 scales
                ' it by 0.8.
                OffsetFactor = 1 - OffsetFactor
                With OutValue
                    For i = 1 To Numpnts
                        .X(i) = MidX + (X(i) - MidX) * OffsetFactor
                        .Y(i) = MidY + (Y(i) - MidY) * OffsetFactor
                        .Z(i) = MidZ + (Z(i) - MidZ) * OffsetFactor
                    Next i
                End With

        End Select

        Return OutValue

    End Function

End Class
