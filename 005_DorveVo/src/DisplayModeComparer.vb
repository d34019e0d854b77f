' Sorts Direct3D display modes in ascending order by width, then height, then format, then refresh
' rate, and returns 0 only when all four match.
Imports Microsoft.DirectX.Direct3D

Friend Class DisplayModeComparer
    Implements IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        ' Casting an object that is not a DisplayMode throws InvalidCastException.
        Dim dm1 As DisplayMode = CType(x, DisplayMode)
        Dim dm2 As DisplayMode = CType(y, DisplayMode)

        ' Comparing Width/Height/Format/RefreshRate
        If dm1.Width > dm2.Width Then
            Return 1
        End If
        If dm1.Width < dm2.Width Then
            Return -1
        End If

        If dm1.Height > dm2.Height Then
            Return 1
        End If
        If dm1.Height < dm2.Height Then
            Return -1
        End If

        If dm1.Format > dm2.Format Then
            Return 1
        End If
        If dm1.Format < dm2.Format Then
            Return -1
        End If

        If dm1.RefreshRate > dm2.RefreshRate Then
            Return 1
        End If
        If dm1.RefreshRate < dm2.RefreshRate Then
            Return -1
        End If
        Return 0

    End Function
End Class
