''' <summary>
''' Replaces the image-drawing step of a professional tool strip renderer. Checked menu items,
''' checked buttons and pressed items get their image painted at a fixed spot with a sunken-looking
''' border. Other items draw their image normally or, when disabled, as a half-transparent grayscale
''' copy. The override never calls the base implementation, so whatever it does not paint stays
''' blank. GetGrayscaleImage builds the disabled copy from a clone, and the renderer disposes that
''' copy right after drawing it.
''' </summary>
Public Class CustomToolStripRenderer
    Inherits ToolStripProfessionalRenderer

#Region "Methods"

    ''' <summary>
    ''' Picks exactly one branch: a checked ToolStripMenuItem, else a checked ToolStripButton, else
    ''' any pressed item, else any item with an image. An item with no image that is neither checked
    ''' nor pressed gets nothing drawn at all.
    ''' </summary>
    Protected Overrides Sub OnRenderItemImage(ByVal e As System.Windows.Forms.ToolStripItemImageRenderEventArgs)

        Dim tsb As ToolStripButton
        Dim tsmi As ToolStripMenuItem
        Dim tsi As ToolStripItem = e.Item
        Dim ptPen As Pen
        Dim rcDest As Rectangle
        Dim grayImage As Image
        Dim Winthick As Integer

        tsmi = TryCast(e.Item, ToolStripMenuItem)

        ' For a checked menu item the image is drawn whether or not the item is enabled, but the
        ' border only when it is enabled.
        If Not tsmi Is Nothing AndAlso tsmi.Checked Then
            ' paint over/around it.
            ptPen = New Pen(Color.LightGray)
            ' The darker pen is twice as wide and draws the top and left edges, while the lighter
            ' one draws bottom and right, which gives the inset look.
            Dim ptBarPen As New Pen(Color.Gray)
            Winthick = 1
            ptPen.Width = 1
            ptBarPen.Width = 2

            Try
    
                'Render the Image manually.
                If Not tsi.Image Is Nothing Then
                    ' The image always goes to (3,3) relative to the item, sized to the strip's
                    ' ImageScalingSize. With a 16 by 16 scaling size it covers 3 to 19 in both
                    ' directions, whatever the image's own size or the item's layout.
                    rcDest.X = 3
                    rcDest.Y = 3

                    rcDest.Height = e.ToolStrip.ImageScalingSize.Height
                    rcDest.Width = e.ToolStrip.ImageScalingSize.Width

                    e.Graphics.DrawImage(tsi.Image, rcDest)
                End If

                ' Each line sits Winthick (1) pixel outside ContentRectangle. For a content
                ' rectangle with Left 4, Top 4, Right 20 and Bottom 20, the top edge runs from
                ' (3,3) to (21,3) and the right edge from (21,3) to (21,21).
                If e.Item.Enabled Then
                    'Draw the pressed border.
                    e.Graphics.DrawLine(ptBarPen, e.Item.ContentRectangle.Left - Winthick, e.Item.ContentRectangle.Top - Winthick, e.Item.ContentRectangle.Right + Winthick, e.Item.ContentRectangle.Top - Winthick)
                    e.Graphics.DrawLine(ptBarPen, e.Item.ContentRectangle.Left - Winthick, e.Item.ContentRectangle.Top - Winthick, e.Item.ContentRectangle.Left - Winthick, e.Item.ContentRectangle.Bottom + Winthick)

                    e.Graphics.DrawLine(ptPen, e.Item.ContentRectangle.Left - Winthick, e.Item.ContentRectangle.Bottom + Winthick, e.Item.ContentRectangle.Right + Winthick, e.Item.ContentRectangle.Bottom + Winthick)
                    e.Graphics.DrawLine(ptPen, e.Item.ContentRectangle.Right + Winthick, e.Item.ContentRectangle.Top - Winthick, e.Item.ContentRectangle.Right + Winthick, e.Item.ContentRectangle.Bottom + Winthick)
                End If


            Finally

                'Clean up.
                ptPen.Dispose()

                ' Both pens are disposed even if a draw call throws, but the exception itself
                ' still leaves this method, unlike in the last branch.
                ptBarPen.Dispose()

            End Try

        Else

            ' Reached only when the item is not a checked menu item; a ToolStripMenuItem fails
            ' this cast and falls through to the Pressed test.
            tsb = TryCast(e.Item, ToolStripButton)

            ' Same placement and border as the checked menu item case, applied to checked toolbar
            ' buttons.
            If Not tsb Is Nothing AndAlso tsb.Checked Then
                ' paint over/around it.
                ptPen = New Pen(Color.LightGray)
                Dim ptBarPen As New Pen(Color.Gray)
                Winthick = 1
                ptPen.Width = 1
                ptBarPen.Width = 2

                Try

                    'Render the Image manually.
                    If Not tsi.Image Is Nothing Then
                        rcDest.X = 3
                        rcDest.Y = 3

                        rcDest.Height = e.ToolStrip.ImageScalingSize.Height
                        rcDest.Width = e.ToolStrip.ImageScalingSize.Width

                        e.Graphics.DrawImage(tsi.Image, rcDest)
                    End If

                    If e.Item.Enabled Then
                        'Draw the pressed border.
                        e.Graphics.DrawLine(ptBarPen, e.Item.ContentRectangle.Left - Winthick, e.Item.ContentRectangle.Top - Winthick, e.Item.ContentRectangle.Right + Winthick, e.Item.ContentRectangle.Top - Winthick)
                        e.Graphics.DrawLine(ptBarPen, e.Item.ContentRectangle.Left - Winthick, e.Item.ContentRectangle.Top - Winthick, e.Item.ContentRectangle.Left - Winthick, e.Item.ContentRectangle.Bottom + Winthick)

                        e.Graphics.DrawLine(ptPen, e.Item.ContentRectangle.Left - Winthick, e.Item.ContentRectangle.Bottom + Winthick, e.Item.ContentRectangle.Right + Winthick, e.Item.ContentRectangle.Bottom + Winthick)
                        e.Graphics.DrawLine(ptPen, e.Item.ContentRectangle.Right + Winthick, e.Item.ContentRectangle.Top - Winthick, e.Item.ContentRectangle.Right + Winthick, e.Item.ContentRectangle.Bottom + Winthick)
                    End If


                Finally

                    'Clean up.
                    ptPen.Dispose()

                    ptBarPen.Dispose()

                End Try

            ElseIf tsi.Pressed Then
                ' paint over/around it.
                ptPen = New Pen(Color.LightGray)
                ' Pressed items of any type, including unchecked buttons and unchecked menu items,
                ' get the same image placement and border.
                Dim ptBarPen As New Pen(Color.Gray)
                Winthick = 1
                ptPen.Width = 1
                ptBarPen.Width = 2

                Try

                    'Render the Image manually.
                    If Not tsi.Image Is Nothing Then
                        rcDest.X = 3
                        rcDest.Y = 3

                        rcDest.Height = e.ToolStrip.ImageScalingSize.Height
                        rcDest.Width = e.ToolStrip.ImageScalingSize.Width

                        e.Graphics.DrawImage(tsi.Image, rcDest)
                    End If

                    If e.Item.Enabled Then
                        'Draw the pressed border.
                        e.Graphics.DrawLine(ptBarPen, e.Item.ContentRectangle.Left - Winthick, e.Item.ContentRectangle.Top - Winthick, e.Item.ContentRectangle.Right + Winthick, e.Item.ContentRectangle.Top - Winthick)
                        e.Graphics.DrawLine(ptBarPen, e.Item.ContentRectangle.Left - Winthick, e.Item.ContentRectangle.Top - Winthick, e.Item.ContentRectangle.Left - Winthick, e.Item.ContentRectangle.Bottom + Winthick)

                        e.Graphics.DrawLine(ptPen, e.Item.ContentRectangle.Left - Winthick, e.Item.ContentRectangle.Bottom + Winthick, e.Item.ContentRectangle.Right + Winthick, e.Item.ContentRectangle.Bottom + Winthick)
                        e.Graphics.DrawLine(ptPen, e.Item.ContentRectangle.Right + Winthick, e.Item.ContentRectangle.Top - Winthick, e.Item.ContentRectangle.Right + Winthick, e.Item.ContentRectangle.Bottom + Winthick)
                    End If


                Finally

                    'Clean up.
                    ptPen.Dispose()

                    ptBarPen.Dispose()

                End Try

            ElseIf Not tsi.Image Is Nothing Then

                ' Any exception here, including one raised while building the grayscale copy, is
                ' swallowed and the item is left without an image.
                Try
                    rcDest.X = 3
                    rcDest.Y = 3

                    rcDest.Height = e.ToolStrip.ImageScalingSize.Height
                    rcDest.Width = e.ToolStrip.ImageScalingSize.Width

                    ' Enabled items draw the original image. Disabled items draw the grayscale
                    ' copy only while not selected, so a disabled selected item shows no image.
                    If tsi.Enabled Then

                        e.Graphics.DrawImage(tsi.Image, rcDest)


                    ElseIf Not tsi.Selected Then

                        ' UI is disabled. 
                        grayImage = GetGrayscaleImage(tsi.Image, Color.Magenta, tsi.BackColor)

                        e.Graphics.DrawImage(grayImage, rcDest)
                        ' The copy is a new bitmap owned by this method, so it is disposed
                        ' straight after drawing.
                        grayImage.Dispose()

                    End If


                Catch ex As Exception
                    'Do nothing.

                End Try

            End If

        End If

    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Clones the image as a Bitmap and rewrites it pixel by pixel. Every pixel whose color equals
    ''' the bottom-right pixel is kept as is, which preserves a background color taken from that
    ''' corner. Every other pixel becomes a gray of weighted luminance with alpha 128. The clone
    ''' must be a Bitmap or the cast throws.
    ''' </summary>
    Private Function GetGrayscaleImage(ByVal picImage As Image, ByVal ImageTransparentColor As Color, ByVal backgroundcolor As Color) As Image
        Dim newcolor As Drawing.Color
        Dim oldcolor As Drawing.Color
        Dim x As Integer
        Dim y As Integer
        Dim grayscale As Integer
        Dim Height As Integer
        Dim width As Integer
        Dim bmpOut As Bitmap = CType(picImage.Clone(), Bitmap)

        ' Height and width hold the last valid index, so the inclusive loops below visit every
        ' pixel and (width, Height) is the bottom-right corner.
        Height = bmpOut.Height - 1
        width = bmpOut.Width - 1
        oldcolor = bmpOut.GetPixel(width, Height)
        For y = 0 To Height
            For x = 0 To width
                If bmpOut.GetPixel(x, y).Equals(oldcolor) Then
                    bmpOut.SetPixel(x, y, oldcolor)
                Else
                    Dim pixelColor As Drawing.Color = bmpOut.GetPixel(x, y)
                    ' The luminance weights are 0.3, 0.59 and 0.11. A pixel of (100,100,100) gives
                    ' about 30 + 59 + 11 = 100, which CInt turns into gray 100, drawn at alpha 128
                    ' so the background shows through at roughly half strength.
                    grayscale = CInt((pixelColor.R * 0.3 + pixelColor.G * 0.59 + pixelColor.B * 0.11))
                    newcolor = Color.FromArgb(128, grayscale, grayscale, grayscale)
                    bmpOut.SetPixel(x, y, newcolor)
                End If
            Next
        Next

        ' The caller owns the returned bitmap and must dispose it.
        Return bmpOut
    End Function

#End Region

End Class
