' Stands in for Managed DirectX (Microsoft.DirectX.Direct3D): Font measures text with System.Drawing; Font.DrawText,
' Sprite and Line keep what they are given (texts in Device.DrawnTexts, lines as LineStrip draw calls).

Namespace Microsoft.DirectX.Direct3D

    ''' <summary>One text the device was asked to draw.</summary>
    Public Class DrawnText
        Public Text As String
        Public Rectangle As Rectangle
        Public Format As DrawTextFormat
        Public Color As Color
        Public Transform As Matrix
    End Class

    Public Class Font
        Implements IDisposable

        Private ReadOnly m_Device As Device
        Public ReadOnly Property Description As System.Drawing.Font

        Public Sub New(ByVal device As Device, ByVal font As System.Drawing.Font)
            m_Device = device
            _Description = CType(font.Clone(), System.Drawing.Font)
        End Sub

        ''' <summary>The text's extent in pixels, at (0, 0).</summary>
        Public Function MeasureString(ByVal sprite As Sprite, ByVal text As String, ByVal format As DrawTextFormat, ByVal color As Color) As Rectangle
            ' Measures with GDI+ and the cloned System.Drawing font, ignoring sprite and format;
            ' Managed DirectX measures with the Direct3D font and honours the format flags.
            If String.IsNullOrEmpty(text) Then Return Rectangle.Empty
            Using b As New Bitmap(1, 1)
                Using g As Graphics = Graphics.FromImage(b)
                    Dim s As SizeF = g.MeasureString(text, _Description, PointF.Empty, StringFormat.GenericTypographic)
                    Return New Rectangle(0, 0, CInt(Math.Ceiling(s.Width)), CInt(Math.Ceiling(s.Height)))
                End Using
            End Using
        End Function

        Public Function MeasureString(ByVal sprite As Sprite, ByVal text As String, ByVal format As DrawTextFormat, ByVal color As Integer) As Rectangle
            Return MeasureString(sprite, text, format, System.Drawing.Color.FromArgb(color))
        End Function

        Public Function DrawText(ByVal sprite As Sprite, ByVal text As String, ByVal rect As Rectangle, ByVal format As DrawTextFormat, ByVal color As Color) As Integer
            If m_Device IsNot Nothing Then
                m_Device.DrawnTexts.Add(New DrawnText With {.Text = text, .Rectangle = rect, .Format = format, .Color = color, _
                                                            .Transform = If(sprite Is Nothing, Matrix.Identity, sprite.Transform)})
            End If
            ' Nothing is rendered, and the GDI+ height is returned whatever rect and format are;
            ' Managed DirectX draws the text and returns the height it laid out.
            Return MeasureString(sprite, text, format, color).Height
        End Function

        Public Function DrawText(ByVal sprite As Sprite, ByVal text As String, ByVal rect As Rectangle, ByVal format As DrawTextFormat, ByVal color As Integer) As Integer
            Return DrawText(sprite, text, rect, format, System.Drawing.Color.FromArgb(color))
        End Function

        Public Function DrawText(ByVal sprite As Sprite, ByVal text As String, ByVal x As Integer, ByVal y As Integer, ByVal color As Color) As Integer
            Return DrawText(sprite, text, New Rectangle(x, y, 0, 0), DrawTextFormat.NoClip, color)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class Sprite
        Implements IDisposable

        Private ReadOnly m_Device As Device
        Public Property Transform As Matrix = Matrix.Identity
        Public ReadOnly Property Flags As SpriteFlags
        Public ReadOnly Property InBegin As Boolean

        Public Sub New(ByVal device As Device)
            m_Device = device
        End Sub

        Public Sub Begin(ByVal flags As SpriteFlags)
            ' Only stores the flags; Managed DirectX also prepares the device for sprite drawing
            ' here.
            _Flags = flags
            _InBegin = True
        End Sub

        Public Sub [End]()
            _InBegin = False
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class Line
        Implements IDisposable

        Private ReadOnly m_Device As Device
        Public Property Width As Single = 1
        Public Property Antialias As Boolean
        Public Property Pattern As Integer = -1
        Public Property PatternScale As Single = 1
        Public Property GlLines As Boolean

        Public Sub New(ByVal device As Device)
            m_Device = device
        End Sub

        Public Sub Begin()
        End Sub

        ''' <summary>Records the screen-space polyline as a LineStrip draw call of Vector2 points.</summary>
        Public Sub Draw(ByVal vertexList As Vector2(), ByVal color As Color)
            ' Width, Antialias, Pattern and PatternScale are ignored, unlike Managed DirectX,
            ' where they shape the line.
            If m_Device Is Nothing OrElse vertexList Is Nothing Then Return
            m_Device.DrawCalls.Add(New DrawCall With {.PrimitiveType = PrimitiveType.LineStrip, .PrimitiveCount = Math.Max(0, vertexList.Length - 1), _
                                                      .Vertices = CType(vertexList.Clone(), Vector2()), .World = Matrix.Identity, .Color = color})
        End Sub

        Public Sub Draw(ByVal vertexList As Vector2(), ByVal color As Integer)
            Draw(vertexList, System.Drawing.Color.FromArgb(color))
        End Sub

        Public Sub [End]()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
