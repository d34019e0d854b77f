Namespace ScreenShot
    ''' <summary>
    ''' Takes pictures of the screen, of a window and of a part of the screen, so the plan drawn on
    ''' frmMain can be kept as an image.
    ''' </summary>
    Public Class ScreenCapture
        ''' <summary>The window whose handle is given, as it is shown on the screen.</summary>
        Public Function CaptureWindow(ByVal handle As IntPtr) As Image
            Dim ctl As Control = Control.FromHandle(handle)
            Dim r As Rectangle = If(ctl.Parent Is Nothing, ctl.Bounds, ctl.RectangleToScreen(ctl.ClientRectangle))
            Return CaptureDeskTopRectangle(r, r.Width, r.Height)
        End Function

        ''' <summary>The whole primary screen.</summary>
        Public Function CaptureScreen() As Image
            Dim r As Rectangle = Screen.PrimaryScreen.Bounds
            Return CaptureDeskTopRectangle(r, r.Width, r.Height)
        End Function

        ''' <summary>The screen rectangle r, scaled to a bitmap of width by height.</summary>
        Public Function CaptureDeskTopRectangle(ByVal r As Rectangle, ByVal width As Integer, ByVal height As Integer) As Bitmap
            Dim shot As New Bitmap(Math.Max(r.Width, 1), Math.Max(r.Height, 1))
            Using g As Graphics = Graphics.FromImage(shot)
                g.CopyFromScreen(r.Location, Point.Empty, r.Size)
            End Using
            If width = shot.Width AndAlso height = shot.Height Then Return shot
            Dim scaled As New Bitmap(shot, width, height)
            shot.Dispose()
            Return scaled
        End Function
    End Class
End Namespace
