''' <summary>
''' Resolves a picked position to a snapped 3D point by trying cSnap's point snap first and then its
''' grid-intersection snap, reading the shared cSnap.SnapFound flag after each. The flag is cleared
''' first so a leftover value cannot report success; results return through gx, gy, gz and dM.
''' </summary>
Friend Class cGridLine
    Public Shared Function FindGuideLineIntersection(ByRef ipw As Integer, ByRef x As Double, ByRef y As Double, ByRef gx As Double, ByRef gy As Double, ByRef gz As Double, ByRef dM As Double, ByVal ws As SAP2000Form.WINDOWSTATEARRAY) As Boolean

        Dim gstory3 As Integer

        FindGuideLineIntersection = False

        cSnap.SnapFound = False
        cSnap.DoSnap3dPoint(ipw, x, y, gx, gy, gz, dM)
        If cSnap.SnapFound Then
            FindGuideLineIntersection = True
            Exit Function
        End If

        'first check if there is a grid intersection close to here
        cSnap.DoSnapToGridIntersection(ipw, x, y, gx, gy, gz, gstory3, dM, ws)
        If cSnap.SnapFound Then
            FindGuideLineIntersection = True
            Exit Function
        End If

        If cSnap.SnapFound Then
            FindGuideLineIntersection = True
            Exit Function
        End If

        If cSnap.SnapFound Then
            FindGuideLineIntersection = True
            Exit Function
        End If

    End Function
  
End Class
