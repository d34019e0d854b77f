Option Strict Off
Option Explicit On
Public Class c2D
    ''' <summary>
    ''' Shared by every window, so read it straight after SetProjectedCoor, before another
    ''' projection resets it.
    ''' </summary>
    Public Shared SetProjectedIsTrue As Boolean 'sets to true if point is plotted

    ''' <summary>
    ''' Results come back through xp, yp, Zp and H. An Orthoview value not listed leaves them
    ''' untouched but still sets the flag True.
    ''' </summary>
    Public Shared Sub SetProjectedCoor(ByRef i As Integer, ByRef x As Double, ByRef y As Double, ByRef z As Double, ByRef xp As Double, ByRef yp As Double, ByRef Zp As Double, ByRef H As Double, ByVal ws As SAP2000Form.WINDOWSTATEARRAY)

        SetProjectedIsTrue = False
        Select Case ws.Display.Orthoview
            Case cDisplay.ORTHO_PERSPECTIVE
                c2D.SetPerspectiveCoor(i, x, y, z, xp, yp, Zp, H, ws)
                ' The focus offset is taken after H has scaled xp and yp, so it is in projected
                ' units.
                If cSapDataStructures.FocusPointPw(i).Active Then
                    xp = xp - cSapDataStructures.FocusPointPw(i).XW
                    yp = yp - cSapDataStructures.FocusPointPw(i).YW
                End If
            Case cDisplay.ORTHO_NONPERSPECTIVE
                c2D.SetNonPerspectiveCoor(i, x, y, z, xp, yp, Zp, H, ws)
            Case cDisplay.ORTHO_DEVELOPEDELEV
                ' Leaving here keeps SetProjectedIsTrue False, marking a point the developed view
                ' cannot place.
                If Not c2D.SetDevelopedCoor2(i, x, y, z, xp, yp, Zp, H, ws) Then
                    Exit Sub
                End If
        End Select
        SetProjectedIsTrue = True
    End Sub

    ''' <summary>
    ''' Turns an ordinate along the chain of developed lines back into plan x and y. Needs at least
    ''' two developed points, with ordinates rising from first to last. Returns False and leaves x
    ''' and y unchanged when no segment brackets the ordinate.
    ''' </summary>
    Public Shared Function GetXYFromDevOrd(ByRef i As Integer, ByRef Ordinate As Double, ByRef x As Double, ByRef y As Double, ByVal ws As SAP2000Form.WINDOWSTATEARRAY) As Boolean

        Dim OrdinateSave, Ordinatex As Double
        Dim ii As Integer
        Dim d As Double
        Dim FoundIt As Boolean

        FoundIt = False
        OrdinateSave = Ordinate

        ' Reverse views carry negated ordinates, since SetDevelopedCoor2 negates xp, so the sign
        ' is flipped back before searching.
        If ws.Display.IsViewReverse Then
            OrdinateSave = Ordinate
            Ordinate = -Ordinate
        End If

        ii = 1

        If Ordinate < ws.DevelopedLines(ii).Ordinate Then
            Ordinatex = ws.DevelopedLines(ii + 1).x - ws.DevelopedLines(ii).x
            ' Before the first point d is negative and extrapolates along the first segment. With
            ' ordinates 0 and 10, an ordinate of -2 gives d = -0.2.
            d = (Ordinate - ws.DevelopedLines(ii).Ordinate) / (ws.DevelopedLines(ii + 1).Ordinate - ws.DevelopedLines(ii).Ordinate)
            x = ws.DevelopedLines(ii).x + d * (ws.DevelopedLines(ii + 1).x - ws.DevelopedLines(ii).x)
            y = ws.DevelopedLines(ii).y + d * (ws.DevelopedLines(ii + 1).y - ws.DevelopedLines(ii).y)
            FoundIt = True
            Ordinate = OrdinateSave
        Else

            ii = ws.NumberDevelopedLines - 1
            If Ordinate > ws.DevelopedLines(ii + 1).Ordinate Then
                ' Past the last point d exceeds 1 and extends the last segment the same way.
                d = (Ordinate - ws.DevelopedLines(ii).Ordinate) / (ws.DevelopedLines(ii + 1).Ordinate - ws.DevelopedLines(ii).Ordinate)
                x = ws.DevelopedLines(ii).x + d * (ws.DevelopedLines(ii + 1).x - ws.DevelopedLines(ii).x)
                y = ws.DevelopedLines(ii).y + d * (ws.DevelopedLines(ii + 1).y - ws.DevelopedLines(ii).y)
                FoundIt = True
                Ordinate = OrdinateSave
            Else

                For ii = 1 To ws.NumberDevelopedLines - 1
                    ' An ordinate on a shared point matches the earlier segment first.
                    If (Ordinate >= ws.DevelopedLines(ii).Ordinate) And (Ordinate <= ws.DevelopedLines(ii + 1).Ordinate) Then
                        d = (Ordinate - ws.DevelopedLines(ii).Ordinate) / (ws.DevelopedLines(ii + 1).Ordinate - ws.DevelopedLines(ii).Ordinate)
                        x = ws.DevelopedLines(ii).x + d * (ws.DevelopedLines(ii + 1).x - ws.DevelopedLines(ii).x)
                        y = ws.DevelopedLines(ii).y + d * (ws.DevelopedLines(ii + 1).y - ws.DevelopedLines(ii).y)
                        FoundIt = True
                        Ordinate = OrdinateSave
                        Exit For
                    End If
                Next ii

            End If

        End If

        GetXYFromDevOrd = FoundIt

    End Function

    ''' <summary>
    ''' Shifts to the focus point, then rotates by the CT, st and ht rows, so Zp is the depth toward
    ''' the camera.
    ''' </summary>
    Public Shared Sub SetPerspectiveCoor(ByRef i As Integer, ByRef x As Double, ByRef y As Double, ByRef z As Double, ByRef xp As Double, ByRef yp As Double, ByRef Zp As Double, ByRef H As Double, ByVal ws As SAP2000Form.WINDOWSTATEARRAY)

        Dim dx, dy, DZ As Double
        'COORDINATE SHIFT, BY FOCUS POINT
        dx = x - ws.Display.FocusPoint(1)
        dy = y - ws.Display.FocusPoint(2)
        DZ = z - ws.Display.FocusPoint(3)

        'MULTIPLY BY THE VIEW MATRIX CT, ST, HT

        xp = (dx * ws.Display.CT(1) + dy * ws.Display.CT(2) + DZ * ws.Display.CT(3))

        yp = (dx * ws.Display.st(1) + dy * ws.Display.st(2) + DZ * ws.Display.st(3))

        Zp = dx * ws.Display.ht(1) + dy * ws.Display.ht(2) + DZ * ws.Display.ht(3)

        'IF CAMERADISTANCE IS GREATER THAN ZERO
        'CALCULATE VALUE OF PLACING FACTOR, H
        If ws.Display.CameraDistance > 0 Then
            If (ws.Display.CameraDistance - Zp) > 0.00001 Then
                ' With CameraDistance 100 and Zp 20, H = 100 / 80 = 1.25, so nearer points draw
                ' larger.
                H = ws.Display.CameraDistance / (ws.Display.CameraDistance - Zp)
            Else
                ' A point at or behind the camera would divide by zero or flip sign, so H is
                ' capped instead.
                H = 99999.99999999999
            End If
            xp = xp * H
            yp = yp * H
        Else
            ' Zero or negative CameraDistance means no perspective.
            H = 1
        End If

    End Sub

    Public Shared Sub SetNonPerspectiveCoor(ByRef i As Integer, ByRef xx As Double, ByRef yy As Double, ByRef zz As Double, ByRef xp As Double, ByRef yp As Double, ByRef Zp As Double, ByRef H As Double, ByVal ws As SAP2000Form.WINDOWSTATEARRAY)

        'SET PROJECTED COORDINATES - NO FOCUS POINT - NO PERSPECTIVE

        xp = xx * ws.Display.CT(1) + yy * ws.Display.CT(2) + zz * ws.Display.CT(3)

        yp = xx * ws.Display.st(1) + yy * ws.Display.st(2) + zz * ws.Display.st(3)

        ' Zp here is the model z, not the rotated depth that SetPerspectiveCoor gives.
        Zp = zz

        If ws.Display.IsViewReverse Then
            Zp = zz
        Else
            Zp = zz
        End If

        H = 1

    End Sub

    ''' <summary>
    ''' Places a point on the unfolded elevation: xp is the length along the developed lines, yp is
    ''' the model z. The first pass accepts a point within LengthTol of a segment; otherwise the
    ''' second pass uses the nearest segment. Returns False when there are fewer than two developed
    ''' points.
    ''' </summary>
    Public Shared Function SetDevelopedCoor2(ByRef i As Integer, ByRef xx As Double, ByRef yy As Double, ByRef zz As Double, ByRef xp As Double, ByRef yp As Double, ByRef Zp As Double, ByRef H As Double, ByVal ws As SAP2000Form.WINDOWSTATEARRAY) As Boolean

        'THIS ROUTINE SETS POINTS ON A DEVELOPED ELEVATION VIEW
        'SETDEVELOPEDCOOR2 RETURNS TRUE - PLOT THE POINT, FALSE - DONT
        'XP AND YP ARE THE VIEW PLANE COORDINATES
        'L2 IS THE LENGTH ALONG THE DEVELOPED LINES

        Dim L3, L2, dx, dy, LRR, rd1, rdn, ro1, r As Double
        Dim x1, y1, x2, y2, ax, ay, rdStart, LMin As Double

        'FIRST CHECK IF THE PROPOSED POINT XX, YY IS ON ANY OF THE DEVELOPED LINES

        Dim ii As Integer
        xp = 0
        yp = zz
        Zp = 0
        H = 1
        L2 = 0

        SetDevelopedCoor2 = False
        For ii = 1 To ws.NumberDevelopedLines - 1

            x1 = ws.DevelopedLines(ii).x
            y1 = ws.DevelopedLines(ii).y
            x2 = ws.DevelopedLines(ii + 1).x
            y2 = ws.DevelopedLines(ii + 1).y
            ax = x2 - x1
            ay = y2 - y1

            'GET THE LENGTH OF THE LINE CHORD IN THE VIEW PLANE
            r = Math.Sqrt(ax * ax + ay * ay)

            dx = xx - x1
            dy = yy - y1

            'get the length of the projection along the line and the distance
            'of the point from the line

            rd1 = 0
            ro1 = Math.Sqrt(dx * dx + dy * dy)

            ' A zero-length segment keeps rd1 = 0, and ro1 stays the straight distance to its
            ' start.
            If r > 0 Then
                ' rd1 is the projection as a fraction of the segment, and ro1 is the perpendicular
                ' distance. Segment (0,0)-(10,0) and point (4, 0.001) give rd1 = 0.4, ro1 = 0.001
                ' and xp = L2 + 4.
                rd1 = (ax * dx + ay * dy) / (r * r)
                ro1 = Math.Abs((ax * dy - dx * ay) / r)
            End If

            ' A point on a shared vertex matches the earlier segment.
            If (ro1 <= cSapDataStructures.Dimensions.LengthTol) And (rd1 >= 0) And (rd1 <= 1) Then

                xp = L2 + rd1 * r
                SetDevelopedCoor2 = True

                If ws.Display.IsViewReverse Then
                    xp = -xp
                End If

                Exit Function
            End If

            ' Summing chord lengths makes xp cumulative along the whole chain.
            L2 = L2 + r

        Next ii

        'ELSE GET THE BOUNDING EXTENSION

        If ws.NumberDevelopedLines < 2 Then Exit Function
        c2D.GetDevelElevExtension(i, rdStart, rdn)

        'The point is now outside all the chord lines.
        'Find the chord line the point is closest to and plot the point on it.

        L2 = 0
        ' LMin stays at this sentinel only when the loop never runs.
        LMin = 1.0E+30
        For ii = 1 To ws.NumberDevelopedLines - 1

            x1 = ws.DevelopedLines(ii).x
            y1 = ws.DevelopedLines(ii).y
            x2 = ws.DevelopedLines(ii + 1).x
            y2 = ws.DevelopedLines(ii + 1).y
            ax = x2 - x1
            ay = y2 - y1

            'GET THE LENGTH OF THE LINE CHORD IN THE VIEW PLANE
            r = Math.Sqrt(ax * ax + ay * ay)

            dx = xx - x1
            dy = yy - y1

            rd1 = 0
            ro1 = Math.Sqrt(dx * dx + dy * dy)

            ' Start from the distance to the nearer end of the segment.
            LRR = ro1
            L3 = Math.Sqrt((x2 - xx) ^ 2 + (y2 - yy) ^ 2)

            If LRR > L3 Then
                LRR = L3
            End If

            If r > 0 Then
                rd1 = (ax * dx + ay * dy) / (r * r)
                ro1 = Math.Abs((ax * dy - dx * ay) / r)
            End If

            ' And binds tighter than Or, so there are three cases: inside any segment, on the
            ' first segment back to rdStart, or on the last segment out to rdn. Only then does the
            ' perpendicular distance count.
            If ii = 1 And rd1 > rdStart And rd1 <= 1.0 Or rd1 >= 0.0 And rd1 <= 1.0 Or ii = ws.NumberDevelopedLines - 1 And rd1 < rdn And rd1 >= 0 Then
                If LRR > ro1 Then LRR = ro1
            End If

            If LRR < LMin Then
                LMin = LRR
                ' rd1 is not clamped here, so xp follows the projection even outside 0 to 1.
                xp = L2 + rd1 * r

            End If
            L2 = L2 + r

        Next ii

        ' True whenever at least one segment was measured.
        If LMin < 1.0E+29 Then
            SetDevelopedCoor2 = True
            If ws.Display.IsViewReverse Then
                L2 = -L2
                xp = -xp
            End If
        Else
            If ws.Display.IsViewReverse Then
                L2 = -L2
                xp = -xp
            End If
        End If

    End Function
    ''' <summary>
    ''' Finds how far the first and last developed lines may extend, as fractions of their own
    ''' length: rd1 below 0 reaches before the first start, rdn above 1 past the last end. Plus or
    ''' minus 1.0E+30 means no limit was found. Reads window i from cSapDataStructures.ws.
    ''' </summary>
    Public Shared Sub GetDevelElevExtension(ByRef i As Integer, ByRef rd1 As Double, ByRef rdn As Double)

        Dim ii, n As Integer
        Dim xr, ro, xi As Double
        Dim R2, R1, xr2, xr1 As Double
        Dim r3, r4, xx3, xx4 As Double
        Dim x1, y1, x2, y2 As Double

        'GET THE MINIMUM AND MAXIMUM NONDIMENSIONAL DISTANCE ALONG THE FIRST
        'AND LAST DEVELOPED LINES TO WHICH THESE LINES MAY BE EXTENDED

        rd1 = -1.0E+30
        rdn = 1.0E+30

        'first line
        R2 = cSapDataStructures.ws(i).DevelopedLines(1).x
        R1 = cSapDataStructures.ws(i).DevelopedLines(1).y
        xr2 = cSapDataStructures.ws(i).DevelopedLines(2).x
        xr1 = cSapDataStructures.ws(i).DevelopedLines(2).y
        'last line
        n = cSapDataStructures.ws(i).NumberDevelopedLines - 1
        r3 = cSapDataStructures.ws(i).DevelopedLines(n).x
        xx3 = cSapDataStructures.ws(i).DevelopedLines(n).y
        r4 = cSapDataStructures.ws(i).DevelopedLines(n + 1).x
        xx4 = cSapDataStructures.ws(i).DevelopedLines(n + 1).y

        'CHECK IF THE END OF THE LAST LINE IS ON THE FIRST LINE AND
        'IF THE START OF THE FIRST LINE IS ON THE LAST LINE

        With cSapDataStructures.Dimensions
            ' On a closed chain the last end lies on the first line, and a position before its
            ' start limits the backward extension.
            If xMath.PointonLinexy(r4, xx4, R2, R1, xr2, xr1, .LengthTol, xr) Then
                If xr < 0 Then rd1 = xr
            End If
        End With

        With cSapDataStructures.Dimensions
            ' Likewise, the first start lying past the last line's end limits the forward
            ' extension.
            If xMath.PointonLinexy(R2, R1, r3, xx3, r4, xx4, .LengthTol, xr) Then
                If xr > 1 Then rdn = xr
            End If
        End With

        'CHECK THE INTERSECTIONS OF THE FIRST AND LAST LINES WITH THE OTHER LINES

        For ii = 1 To cSapDataStructures.ws(i).NumberDevelopedLines - 1
            x1 = cSapDataStructures.ws(i).DevelopedLines(ii).x
            y1 = cSapDataStructures.ws(i).DevelopedLines(ii).y
            x2 = cSapDataStructures.ws(i).DevelopedLines(ii + 1).x
            y2 = cSapDataStructures.ws(i).DevelopedLines(ii + 1).y
            ' The first line is not tested against itself, and the last line is skipped the same
            ' way below.
            If ii > 1 Then
                If xMath.FindInterSection(R2, R1, xr2, xr1, x1, y1, x2, y2, xi, ro) Then
                    ' Keeps the nearest crossing behind the first line's start that lies within
                    ' the other segment.
                    If xi < 0 And ro >= 0 And ro <= 1 And xi > rd1 Then rd1 = xi
                End If
            End If

            If ii < (cSapDataStructures.ws(i).NumberDevelopedLines - 1) Then
                If xMath.FindInterSection(r3, xx3, r4, xx4, x1, y1, x2, y2, xi, ro) Then
                    If xi > 1 And ro >= 0 And ro <= 1 And xi < rdn Then rdn = xi
                End If
            End If
        Next ii

        'REDUCE THE EXTENSION JUST A BIT

        If rd1 > -1.0E+29 Then rd1 = rd1 / 2

        If rdn < 1.0E+29 Then rdn = 1.0 + (rdn - 1.0) / 2

    End Sub
End Class
