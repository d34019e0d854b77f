''' <summary>
''' Turns a 2D pick (a, B) into model coordinates returned through x, y and z, chosen by the view's
''' Orthoview. For 0 it takes the guide-line intersection at the window's pixels per unit. For Pers,
''' a and B become x and y on plane z, reprojected when the view is reversed. For Section, a gives x
''' and y and B gives z. Any other view leaves the outputs unchanged.
''' </summary>
Friend Class cDraft


    Public Shared Sub Get3dFromPlane(ByRef pw As Integer, ByRef a As Double, ByRef B As Double,
                                ByRef x As Double, ByRef y As Double, ByRef z As Double,
                                ByVal ModelPixelsPerUnitPW As Double,
                                ByVal ws As SAP2000Form.WINDOWSTATEARRAY)
        Dim PixPerUnit As Double
        Dim x2d As Double, y2d As Double, zz As Double, xz As Double

        Select Case ws.Display.Orthoview
            Case 0

                PixPerUnit = ModelPixelsPerUnitPW
                If Not cGridLine.FindGuideLineIntersection(pw, a, B, x, y, z, PixPerUnit, ws) Then
                    Exit Sub
                End If
            Case eOrthoView.Pers
                x = a
                y = B
                z = ws.Display.planez

                If ws.Display.IsViewReverse Then
                    c2D.SetProjectedCoor(pw, x, y, z, x2d, y2d, xz, zz, ws)
                    x = x2d
                    y = y2d
                    z = xz
                End If

            Case eOrthoView.Section
                If Not c2D.GetXYFromDevOrd(pw, a, x, y, ws) Then Exit Sub
                z = B
        End Select

    End Sub
End Class
