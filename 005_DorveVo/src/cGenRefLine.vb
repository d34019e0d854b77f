' Converts between a point's coordinates and its station on a general reference line, whose plan
' path and elevation profile are each stored as discretized points carrying x, y or z and a
' station s. Both directions pass through the global system: xMath.CoordinatesSet2 goes from a
' source system to global, and CoordinatesGet2 goes from global to a target system, so the
' caller's CSys may differ from the line's. Station lookup matches in plan only, while coordinate
' lookup interpolates plan and elevation separately at one station.
Imports Microsoft.DirectX
Public Class cGenRefLine
    ''' <summary>
    ''' Returns True when the point, with z dropped, lies on a plan segment within LengthTol; the
    ''' first matching segment wins. With fewer than two plan points the loop never runs, so the
    ''' result is False and station is 0.
    ''' </summary>
    Public Shared Function GetGenRefLineStationAtCoords(ByRef OneGenRefLine As SAP2000Form.S_GenRefLine, ByRef CSys As Integer, ByRef x As Double, ByRef y As Double, ByRef z As Double, ByRef station As Double) As Boolean

        Dim TolAngle As Double
        Dim DTolerance As Double
        Dim bRtn As Boolean
        Dim xG As Double
        Dim yG As Double
        Dim zG As Double
        Dim i As Integer
        Dim Station1 As Double
        Dim Station2 As Double
        Dim x1 As Double
        Dim x2 As Double
        Dim y1 As Double
        Dim y2 As Double
        Dim xP As Double
        Dim yP As Double
        Dim zP As Double
        Dim Angle As Double

        With cSapDataStructures.Dimensions
            DTolerance = .LengthTol
        End With

        TolAngle = 90

        bRtn = False
        station = 0

        ' Caller's CSys to global, then global to the line's CSys, so xP and yP are comparable
        ' with the DiscPointPlan points.
        xMath.CoordinatesSet2(x, y, z, CSys, 0, 0, xG, yG, zG)

        xMath.CoordinatesGet2(xG, yG, zG, OneGenRefLine.CSys, 0, 0, xP, yP, zP)

        For i = 2 To OneGenRefLine.NumberDiscPointPlans

            x1 = OneGenRefLine.DiscPointPlan(i - 1).x
            y1 = OneGenRefLine.DiscPointPlan(i - 1).y
            Station1 = OneGenRefLine.DiscPointPlan(i - 1).s
            x2 = OneGenRefLine.DiscPointPlan(i).x
            y2 = OneGenRefLine.DiscPointPlan(i).y
            Station2 = OneGenRefLine.DiscPointPlan(i).s

            If xMath.PointOnLine(xP, yP, 0, x1, y1, 0, x2, y2, 0, TolAngle, DTolerance, Angle, False) Then
                ' The Angle returned by PointOnLine is used as the fraction along the segment:
                ' Station1 = 10, Station2 = 20 and Angle = 0.3 give station 13.
                station = Station1 + Angle * (Station2 - Station1)
                bRtn = True
                Exit For
            End If

        Next

        Return bRtn

    End Function

    ''' <summary>
    ''' Returns False when there are fewer than two plan points, or when the station lies outside 0
    ''' to the last plan station by more than LengthTol.
    ''' </summary>
    Public Shared Function GetGenRefLineCoordsAtStation(ByRef OneGenRefLine As SAP2000Form.S_GenRefLine, ByRef station As Double, ByRef CSys As Integer, ByRef x As Double, ByRef y As Double, ByRef z As Double) As Boolean

        Dim i As Integer
        Dim x1 As Double
        Dim x2 As Double
        Dim y1 As Double
        Dim y2 As Double
        Dim z1 As Double
        Dim z2 As Double
        Dim Station1 As Double
        Dim Station2 As Double
        Dim Sta As Double
        Dim xP As Double
        Dim yP As Double
        Dim zP As Double
        Dim xG As Double
        Dim yG As Double
        Dim zG As Double
        Dim bRtn As Boolean

        bRtn = False

        If OneGenRefLine.NumberDiscPointPlans >= 2 Then

            Sta = station

            With cSapDataStructures.Dimensions
                ' Stations just outside either end but within LengthTol are clamped to that end;
                ' the lower end is 0, not the first point's station.
                If Sta < 0.0# Then
                    If Sta < (-.LengthTol) Then
                        GoTo Done
                    Else
                        Sta = 0
                    End If
                End If
                If Sta > OneGenRefLine.DiscPointPlan(OneGenRefLine.NumberDiscPointPlans).s Then
                    If Sta <= OneGenRefLine.DiscPointPlan(OneGenRefLine.NumberDiscPointPlans).s + .LengthTol Then
                        Sta = OneGenRefLine.DiscPointPlan(OneGenRefLine.NumberDiscPointPlans).s
                    Else
                        GoTo Done
                    End If
                End If
            End With

            ' find plan coordinates at defined station
            For i = 2 To OneGenRefLine.NumberDiscPointPlans
                Station2 = OneGenRefLine.DiscPointPlan(i).s
                ' The tiny allowance lets a station at or just past the final station match the
                ' last segment; Station2 is reread below, so interpolation uses the true value.
                If i = OneGenRefLine.NumberDiscPointPlans Then Station2 = Station2 + 0.000001
                If Sta <= Station2 Then
                    x1 = OneGenRefLine.DiscPointPlan(i - 1).x
                    y1 = OneGenRefLine.DiscPointPlan(i - 1).y
                    Station1 = OneGenRefLine.DiscPointPlan(i - 1).s
                    x2 = OneGenRefLine.DiscPointPlan(i).x
                    y2 = OneGenRefLine.DiscPointPlan(i).y
                    Station2 = OneGenRefLine.DiscPointPlan(i).s
                    ' Plan stations 0, 50 and 100 with Sta = 75 select the second segment at
                    ' fraction (75 - 50) / (100 - 50) = 0.5.
                    xP = x1 + (x2 - x1) * ((Sta - Station1) / (Station2 - Station1))
                    yP = y1 + (y2 - y1) * ((Sta - Station1) / (Station2 - Station1))
                    Exit For
                End If
            Next

            ' find elevation coordinates at defined station
            For i = 2 To OneGenRefLine.NumberDiscPointElevs
                Station2 = OneGenRefLine.DiscPointElev(i).s
                If i = OneGenRefLine.NumberDiscPointElevs Then Station2 = Station2 + 0.000001
                If Sta <= Station2 Then
                    Station1 = OneGenRefLine.DiscPointElev(i - 1).s
                    z1 = OneGenRefLine.DiscPointElev(i - 1).z
                    Station2 = OneGenRefLine.DiscPointElev(i).s
                    z2 = OneGenRefLine.DiscPointElev(i).z
                    zP = z1 + (z2 - z1) * ((Sta - Station1) / (Station2 - Station1))
                    Exit For
                End If
            Next

            ' perform coordinate transformations to user's coordinate system
            xMath.CoordinatesSet2(xP, yP, zP, OneGenRefLine.CSys, 0, 0, xG, yG, zG)
            xMath.CoordinatesGet2(xG, yG, zG, CSys, 0, 0, x, y, z)

            bRtn = True

        End If

        Done:

        Return bRtn


    End Function


End Class
