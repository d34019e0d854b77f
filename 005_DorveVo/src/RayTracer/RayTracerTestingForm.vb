Option Explicit On

Imports System.Drawing
Imports System.Windows.Forms

Namespace RayTracer

''' <summary>
''' Window that follows a RayTracerThread render: code 3 gives the pixel total, code 4 the pixels
''' done, code 2 the end (the picture, oneshot.bmp in the start-up folder, is then shown).
''' </summary>
Public Class RayTracerTestingForm
    Inherits Form

    Public ReadOnly Progress As New ProgressBar()
    Public ReadOnly Picture As New PictureBox()

    Public Sub New()
        Text = "Ray tracer"
        Progress.Dock = DockStyle.Bottom
        Picture.Dock = DockStyle.Fill
        Picture.SizeMode = PictureBoxSizeMode.Zoom
        Controls.Add(Picture)
        Controls.Add(Progress)
    End Sub

    Public Sub CallBack(ByVal code As Integer, ByVal value As Integer)
        If InvokeRequired Then
            BeginInvoke(New Action(Of Integer, Integer)(AddressOf CallBack), code, value)
            Exit Sub
        End If
        Select Case code
            Case 3
                Progress.Maximum = Math.Max(1, value)
                Progress.Value = 0
            Case 4
                Progress.Value = Math.Min(value, Progress.Maximum)
            Case 2
                Progress.Value = Progress.Maximum
                Using img As Image = Image.FromFile(Application.StartupPath & "\oneshot.bmp")
                    Picture.Image = New Bitmap(img)
                End Using
        End Select
    End Sub
End Class

End Namespace
