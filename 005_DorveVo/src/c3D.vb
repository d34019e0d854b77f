Option Strict Off
Option Explicit On
Public Class c3D
    ''' <summary>
    ''' Projects point object i in window i and returns xp. A developed view that cannot place the
    ''' point leaves 0.
    ''' </summary>
    Public Shared Function X3d(ByVal i As Integer, ByVal ObjectPoint As Integer) As Double

        'returns the X coordinate of the point in the window i

        Dim S_PNT As SAP2000Form.S_POINTOBJECTS
        Dim ws As SAP2000Form.WINDOWSTATEARRAY
        Dim h, x, y, z As Double

        S_PNT = cSapDataStructures.PointObjects(i)
        ws = cSapDataStructures.OneWs(i)

        c2D.SetProjectedCoor(i, S_PNT.gx, S_PNT.gy, S_PNT.gz, x, y, z, h, ws)

        X3d = x

    End Function
    Public Shared Function Y3d(ByVal i As Integer, ByVal ObjectPoint As Integer) As Double

        ' returns the Y coordinate of the point

        Dim S_PNT As SAP2000Form.S_POINTOBJECTS
        Dim ws As SAP2000Form.WINDOWSTATEARRAY
        Dim h, x, y, z As Double

        S_PNT = cSapDataStructures.PointObjects(i)
        ws = cSapDataStructures.OneWs(i)

        c2D.SetProjectedCoor(i, S_PNT.gx, S_PNT.gy, S_PNT.gz, x, y, z, h, ws)

        Y3d = y

    End Function
    ''' <summary>
    ''' Gives the rotated depth in perspective, the model z in a flat view and 0 in a developed
    ''' view.
    ''' </summary>
    Public Shared Function Z3d(ByVal i As Integer, ByVal ObjectPoint As Integer) As Double
        'returns the Z coordinate of the point

        Dim d As Double
        Dim S_PNT As SAP2000Form.S_POINTOBJECTS
        Dim ws As SAP2000Form.WINDOWSTATEARRAY
        Dim h, y, z As Double

        S_PNT = cSapDataStructures.PointObjects(i)
        ws = cSapDataStructures.OneWs(i)

        c2D.SetProjectedCoor(i, S_PNT.gx, S_PNT.gy, S_PNT.gz, d, y, z, h, ws)

        Z3d = z

    End Function
    ''' <summary>
    ''' H is 1 outside perspective or when CameraDistance is not positive.
    ''' </summary>
    Public Shared Function H3d(ByVal i As Integer, ByVal ObjectPoint As Integer) As Double
        'returns the projected height (H) coordinate of point

        Dim d As Double
        Dim S_PNT As SAP2000Form.S_POINTOBJECTS
        Dim ws As SAP2000Form.WINDOWSTATEARRAY
        Dim x, y, z As Double

        S_PNT = cSapDataStructures.PointObjects(i)
        ws = cSapDataStructures.OneWs(i)

        c2D.SetProjectedCoor(i, S_PNT.gx, S_PNT.gy, S_PNT.gz, x, y, z, d, ws)

        H3d = d

    End Function
    ''' <summary>
    ''' Colours pack as r * 65536 + g * 256 + b, so r = 200, g = 100, b = 50 is 13132850.
    ''' </summary>
    Public Shared Sub ChangeColorForLight(ByRef pw As Integer, ByRef color As Integer, ByRef PositiveShowing As Boolean, Optional ByRef ChangeBlack As Boolean = False)
        'parameters
        'pw = window
        'color = color
        'PositiveShowing = true, if positive side is showing for object

        Dim r, g, b As Integer
        Dim DotProduct As Double
        Dim ninetoamax, ten4 As Integer

        ninetoamax = 65536
        ten4 = 256

        'find red green and blue from object color

        'get the dot product between the light direction and the normal to
        'the object plane (PlaneNormal)
        'Dot Product is a maximum when LightDir and PlaneNormal are in the
        'same direction

        If (ChangeBlack And (color = 0)) Then
            ' Black would stay black at any factor, so it starts from mid grey.
            r = 128
            g = 128 'leave black objects "light grays"
            b = 128
        Else
            r = CInt(Int(color / ninetoamax))
            g = CInt(Int((color - r * ninetoamax) / ten4))
            b = color - r * ninetoamax - g * ten4
        End If

        ' Uses the shared cDraw.PlaneNormal, which must hold the current object's normal before
        ' this call.
        DotProduct = cSapDataStructures.ws(pw).Display.LightDir(1) * cDraw.PlaneNormal(1) + cSapDataStructures.ws(pw).Display.LightDir(2) * cDraw.PlaneNormal(2) + cSapDataStructures.ws(pw).Display.LightDir(3) * cDraw.PlaneNormal(3)
        ' The back face is lit from the opposite side.
        If (Not PositiveShowing) Then DotProduct = -DotProduct
        ' Faces turned away from the light get the darkest factor, 1 - ColorDarkness.
        If (DotProduct < 0) Then DotProduct = 0

        'APPLY THE DARKNESS FACTOR
        DotProduct = 1 - cSapDataStructures.ac.ColorDarkness * (1 - DotProduct)

        ' With DotProduct 0.5 and ColorDarkness 0.6 the factor is 0.7, so r = 200 becomes 140.
        r = CInt(Int(r * DotProduct))
        g = CInt(Int(g * DotProduct))
        b = CInt(Int(b * DotProduct))

        color = (r * ninetoamax) + (g * ten4) + b

    End Sub
End Class
