Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Drawing.Imaging

Namespace AVIWriter

    ''' <summary>
    ''' Writes an AVI file (RIFF 'AVI ', one video stream of uncompressed 32-bit DIB frames) for the
    ''' model-window animation (Interop.MainForm.AVIStart/AVIAddFrame/AVIClose).
    ''' </summary>
    Public Class AviManager
        ''' <summary>
        ''' The AVI file is created for reading and writing, because Finish goes back and fills in
        ''' header fields after the frames are written.
        ''' </summary>
        Private m_File As FileStream
        Private m_Writer As BinaryWriter
        Private m_Stream As VideoStream

        Public Sub New(ByVal fileName As String, ByVal open As Boolean)
            ' open = True would append to an existing file; the callers always start a new one.
            m_File = New FileStream(fileName, FileMode.Create, FileAccess.ReadWrite)
            m_Writer = New BinaryWriter(m_File)
        End Sub

        ''' <summary>
        ''' Starts the video stream; the first frame sets the frame size and is written at once.
        ''' Frames are stored uncompressed, whatever isCompressed asks for.
        ''' </summary>
        Public Function AddVideoStream(ByVal isCompressed As Boolean, ByVal frameRate As Double, ByVal firstFrame As Bitmap) As VideoStream
            ' The first frame fixes the stream's width and height. Later frames are rescaled to
            ' that size.
            m_Stream = New VideoStream(m_Writer, frameRate, firstFrame.Width, firstFrame.Height)
            m_Stream.AddFrame(firstFrame)
            Return m_Stream
        End Function

        Public Sub Close()
            If m_Writer Is Nothing Then Return
            ' Finish writes the index and the real sizes. Without it the RIFF, movi and
            ' frame-count fields stay 0.
            If m_Stream IsNot Nothing Then m_Stream.Finish()
            m_Writer.Close()
            ' Clearing the writer makes a second Close return at once.
            m_Writer = Nothing
            m_File = Nothing
        End Sub
    End Class

    Public Class VideoStream
        Private m_W As BinaryWriter
        Private m_Width As Integer
        Private m_Height As Integer
        Private m_Rate As Double
        Private m_FrameSize As Integer
        ''' <summary>
        ''' Offsets of each frame chunk from the 'movi' tag, kept for the idx1 index.
        ''' </summary>
        Private m_Offsets As New List(Of Integer)
        Private m_MoviStart As Long
        ''' <summary>
        ''' Stream positions of the header fields for total frames and stream length, which are
        ''' written as 0 first and filled in by Finish.
        ''' </summary>
        Private m_PosTotalFrames As Long
        Private m_PosLength As Long

        Friend Sub New(ByVal w As BinaryWriter, ByVal frameRate As Double, ByVal width As Integer, ByVal height As Integer)
            m_W = w : m_Width = width : m_Height = height
            ' A rate of zero or below becomes 1, so usPerFrame and the rate fields stay finite.
            m_Rate = If(frameRate > 0, frameRate, 1)
            ' Four bytes per pixel, for 32-bit frames. For example, 640×480 gives 1,228,800 bytes.
            m_FrameSize = width * height * 4
            WriteHeaders()
        End Sub

        Private Sub Tag(ByVal s As String)
            m_W.Write(System.Text.Encoding.ASCII.GetBytes(s))
        End Sub

        Private Sub WriteHeaders()
            ' Microseconds per frame: 25 fps gives 40000.
            Dim usPerFrame As Integer = CInt(1000000.0 / m_Rate)
            ' The RIFF size is written as 0 here and filled in by Finish once the file length is
            ' known.
            Tag("RIFF") : m_W.Write(0) : Tag("AVI ")
            ' The size of hdrl: 4 ('hdrl') + avih 8+56 + the strl list (8 + 4 + strh 8+56 + strf
            ' 8+40) = 192.
            Tag("LIST") : m_W.Write(4 + 8 + 56 + 8 + 4 + 8 + 56 + 8 + 40) : Tag("hdrl")
            Tag("avih") : m_W.Write(56)
            ' The maximum bytes per second is the frame size times the frame rate rounded up. The
            ' flags value 0x10 marks that an index follows.
            m_W.Write(usPerFrame) : m_W.Write(m_FrameSize * CInt(Math.Ceiling(m_Rate))) : m_W.Write(0)
            m_W.Write(&H10) ' AVIF_HASINDEX
            m_PosTotalFrames = m_W.BaseStream.Position : m_W.Write(0)
            m_W.Write(0) : m_W.Write(1) : m_W.Write(m_FrameSize) : m_W.Write(m_Width) : m_W.Write(m_Height)
            m_W.Write(0) : m_W.Write(0) : m_W.Write(0) : m_W.Write(0)
            ' The size of strl: 4 ('strl') + strh 8+56 + strf 8+40 = 116.
            Tag("LIST") : m_W.Write(4 + 8 + 56 + 8 + 40) : Tag("strl")
            Tag("strh") : m_W.Write(56)
            Tag("vids") : Tag("DIB ") : m_W.Write(0) : m_W.Write(CShort(0)) : m_W.Write(CShort(0)) : m_W.Write(0)
            ' The stream rate is rate×1000 over a scale of 1000, so fractional rates survive to
            ' three decimals; for example, 29.97 fps gives 29970/1000.
            m_W.Write(1000) : m_W.Write(CInt(m_Rate * 1000)) : m_W.Write(0)
            m_PosLength = m_W.BaseStream.Position : m_W.Write(0)
            m_W.Write(m_FrameSize) : m_W.Write(-1) : m_W.Write(0)
            m_W.Write(CShort(0)) : m_W.Write(CShort(0)) : m_W.Write(CShort(m_Width)) : m_W.Write(CShort(m_Height))
            Tag("strf") : m_W.Write(40)
            ' The BITMAPINFOHEADER has a positive height, which means bottom-up rows, one plane
            ' and 32 bits per pixel.
            m_W.Write(40) : m_W.Write(m_Width) : m_W.Write(m_Height) : m_W.Write(CShort(1)) : m_W.Write(CShort(32))
            m_W.Write(0) : m_W.Write(m_FrameSize) : m_W.Write(0) : m_W.Write(0) : m_W.Write(0) : m_W.Write(0)
            ' The movi list size is 0 for now. m_MoviStart points at the 'movi' tag, so its size
            ' field sits 4 bytes before it and the frame offsets are counted from it.
            Tag("LIST") : m_W.Write(0) : m_MoviStart = m_W.BaseStream.Position : Tag("movi")
        End Sub

        ''' <summary>
        ''' Appends one frame (bottom-up BGRA rows); it is scaled to the stream's size when it differs.
        ''' </summary>
        Public Sub AddFrame(ByVal frame As Bitmap)
            Dim bm As Bitmap = frame
            ' A frame of a different size or pixel format is redrawn onto a 32bpp ARGB copy at the
            ' stream size, so the row copy below always reads m_Width×4 bytes per row.
            If frame.Width <> m_Width OrElse frame.Height <> m_Height OrElse frame.PixelFormat <> PixelFormat.Format32bppArgb Then
                bm = New Bitmap(m_Width, m_Height, PixelFormat.Format32bppArgb)
                Using g As Graphics = Graphics.FromImage(bm)
                    g.DrawImage(frame, 0, 0, m_Width, m_Height)
                End Using
            End If
            Dim data As BitmapData = bm.LockBits(New Rectangle(0, 0, m_Width, m_Height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
            Dim row(m_Width * 4 - 1) As Byte
            ' The offset is taken before the '00db' chunk header, so each index entry points at
            ' that header.
            m_Offsets.Add(CInt(m_W.BaseStream.Position - m_MoviStart))
            Tag("00db") : m_W.Write(m_FrameSize)
            ' Rows are written from last to first to match the bottom-up header. Each source row
            ' starts at y×Stride, and only Width×4 bytes of it are copied.
            For y As Integer = m_Height - 1 To 0 Step -1
                System.Runtime.InteropServices.Marshal.Copy(New IntPtr(data.Scan0.ToInt64() + CLng(y) * data.Stride), row, 0, row.Length)
                m_W.Write(row)
            Next
            bm.UnlockBits(data)
            ' Only the temporary copy is disposed; the caller's bitmap is left alone.
            If bm IsNot frame Then bm.Dispose()
        End Sub

        ''' <summary>
        ''' Writes the index and fills in the sizes and frame counts left open by the headers.
        ''' </summary>
        Friend Sub Finish()
            Dim moviEnd As Long = m_W.BaseStream.Position
            ' Each index entry is 16 bytes: a tag, flags, an offset and a size.
            Tag("idx1") : m_W.Write(m_Offsets.Count * 16)
            For Each off As Integer In m_Offsets
                ' 0x10 marks every frame as a keyframe.
                Tag("00db") : m_W.Write(&H10) : m_W.Write(off) : m_W.Write(m_FrameSize)
            Next
            Dim fileEnd As Long = m_W.BaseStream.Position
            ' The RIFF size leaves out the 8 bytes of the 'RIFF' tag and the size field itself.
            m_W.Seek(4, SeekOrigin.Begin) : m_W.Write(CInt(fileEnd - 8))
            ' The movi size runs from the 'movi' tag to the end of the last frame, not counting
            ' the index.
            m_W.BaseStream.Position = m_MoviStart - 4 : m_W.Write(CInt(moviEnd - m_MoviStart))
            m_W.BaseStream.Position = m_PosTotalFrames : m_W.Write(m_Offsets.Count)
            m_W.BaseStream.Position = m_PosLength : m_W.Write(m_Offsets.Count)
            ' The position is returned to the end of the file so that closing the writer leaves
            ' the stream at the file's end.
            m_W.BaseStream.Position = fileEnd
        End Sub
    End Class

End Namespace
