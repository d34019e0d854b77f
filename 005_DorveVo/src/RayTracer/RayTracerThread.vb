' Renders one image on a background thread. RayTracing builds a RayTracer from the scene given to
' the constructor, adds the single light, applies the scene rotation and fills the grid when
' optimized. It then traces each pixel column by column and writes it to a bitmap. Progress goes
' to the calling form through CallBack: first code 3 with the pixel total, then code 4 with the
' running count after each pixel, and finally code 2 once oneshot.bmp is saved in the
' application's startup folder. Each CallBack is made while holding the form's monitor.
Imports System
Imports System.Threading
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports System.Runtime.InteropServices

Namespace RayTracer
Public Class RayTracerThread
    ''' <summary>
    ''' Must be a RayTracerTestingForm, since RayTracing casts it and calls its CallBack.
    ''' </summary>
    Private m_oCaller As Object
    Private m_iScreenPixelsX As Integer
    Private m_iScreenPixelsY As Integer
    Private m_fVirtualSize As Double
    Private m_iRecursivity As Integer
    Private m_bAntialiasing As Boolean
    Private m_iOptimizationGrid As Integer
    Private m_MaterialList As List(Of Material)
    Private m_ObjectList As List(Of [Object])
    Private m_oEye As rtPoint
    Public m_bOptimized As Boolean = True
    Private m_oRotated, m_oLight As rtPoint
    Public Sub New(ByVal caller As Object, _
      ByVal iScreenPixelsX As Integer, _
      ByVal iScreenPixelsY As Integer, _
      ByVal fVirtualSize As Double, _
      ByVal iRecursivity As Integer, _
      ByVal bAntialiasing As Boolean, _
      ByVal MaterialList As List(Of Material), _
      ByVal ObjectList As List(Of [Object]), _
      ByVal oEye As rtPoint, _
      ByVal bOptimized As Boolean, _
      ByVal iOptimizationGrid As Integer, _
      ByVal oRotated As rtPoint, _
      ByVal oLight As rtPoint)

        m_oCaller = caller
        m_iScreenPixelsX = iScreenPixelsX
        m_iScreenPixelsY = iScreenPixelsY
        m_fVirtualSize = fVirtualSize
        m_iRecursivity = iRecursivity
        m_bAntialiasing = bAntialiasing
        m_MaterialList = MaterialList
        m_ObjectList = ObjectList
        m_oEye = oEye
        m_oRotated = oRotated
        m_bOptimized = bOptimized
        m_iOptimizationGrid = iOptimizationGrid
        m_oLight = oLight
    End Sub
    ''' <summary>
    ''' Starts RayTracing on a new thread and returns at once; the thread object is not kept, so
    ''' completion is known only through the code 2 callback.
    ''' </summary>
    Public Sub CreateThread()
        Dim m_RayTracerThread As New Thread(AddressOf RayTracing)
        m_RayTracerThread.Start()
    End Sub
    Public Sub RayTracing()

        Dim oC As RayTracerTestingForm = CType(m_oCaller, RayTracerTestingForm)
        Dim bmp As New Bitmap(m_iScreenPixelsX, m_iScreenPixelsY, PixelFormat.Format32bppArgb)
        Dim gBmp As Graphics = Graphics.FromImage(bmp)
        Dim iCounter As Integer = 0
        Dim shot As Ray
        Dim rectangle As Rectangle = New Rectangle(0, 0, m_iScreenPixelsX, m_iScreenPixelsY)
        Dim fVirtualSIze As Double = m_fVirtualSize
        Dim fHalfPixel As Double
        Dim iRecursivity As Integer = m_iRecursivity
        Dim rt As New RayTracer(iRecursivity, m_bOptimized)

        'Objetos
        For Each o As [Object] In m_ObjectList
            rt.AddObject(o)
        Next

        'Luces
        rt.AddLight(m_oLight)

        'Rotate objects
        rt.RotateAllObjects(m_oRotated.x, m_oRotated.y, m_oRotated.z)

        '---------------------------------------------------------------------------------------------------------
        'Half pixel value.
        '---------------------------------------------------------------------------------------------------------
        Dim c1 As New rtPoint(0, 0, 0)
        ' One pixel's width in virtual units, halved: with 200 columns and a virtual size of 1,
        ' column 1 maps to -0.99, adding 1 gives 0.01, and the half pixel is 0.005.
        fHalfPixel = Math.Abs(Algebra.GetCoord(rectangle.Left, rectangle.Right, -fVirtualSIze, fVirtualSIze, (rectangle.Left + 1)) + fVirtualSIze)
        fHalfPixel = fHalfPixel / 2
        ' One Ray is reused for every sample: its origin stays at the eye and only the target
        ' moves on the image plane z = 0.
        shot = New Ray(Nothing, 1)
        shot.m_iLevel = 0
        shot.target.z = 0
        shot.origin.x = m_oEye.x
        shot.origin.y = m_oEye.y
        shot.origin.z = m_oEye.z
        '---------------------------------------------------------------------------------------------------------
        'OPTIMIZACION

        If Me.m_bOptimized Then
            ' The grid must exist before the first trace_ray in optimized mode; the second
            ' argument is ten times the virtual size.
            rt.Initialize(Me.m_iOptimizationGrid, 10 * fVirtualSIze)
        End If

        Monitor.Enter(oC)
        oC.CallBack(3, (rectangle.Right - rectangle.Left) * (rectangle.Bottom - rectangle.Top))
        Monitor.Exit(oC)

        iCounter = 0
        For i As Integer = rectangle.Left To rectangle.Right - 1 'IMPORTANT: RECTANGLE RIGHT & BOTTOM 1 LESS.
            ' Columns map from -fVirtualSize at the left to +fVirtualSize at the right, and rows
            ' from +fVirtualSize at the top to -fVirtualSize at the bottom, so image y grows
            ' upwards in scene space.
            Dim oP1 As Double = Algebra.GetCoord(rectangle.Left, rectangle.Right, -fVirtualSIze, fVirtualSIze, i)
            For j As Integer = rectangle.Top To rectangle.Bottom - 1

                Dim oP2 As Double = Algebra.GetCoord(rectangle.Top, rectangle.Bottom, fVirtualSIze, -fVirtualSIze, j)
                Dim col As Color
                Dim t1, t2, t3, t4, t5, t6, t7, t8, t9, v1, v2, v3 As rtPoint

                shot.target.x = oP1
                shot.target.y = oP2
                c1.x = 0
                c1.y = 0
                c1.z = 0

                ' Antialiasing averages nine equally weighted samples: the four corners, the
                ' centre and the four edge midpoints of a square reaching half a pixel to either
                ' side of the mapped point.
                If m_bAntialiasing Then 'http://en.wikipedia.org/wiki/Supersampling
                    shot.target.x = oP1 - fHalfPixel '<<--CORRECCION
                    shot.target.y = oP2 - fHalfPixel
                    shot.target.z = 0
                    t1 = rt.trace_ray(shot)

                    shot.target.x = oP1 - fHalfPixel
                    shot.target.y = oP2 + fHalfPixel
                    shot.target.z = 0
                    t2 = rt.trace_ray(shot)

                    shot.target.x = oP1 + fHalfPixel
                    shot.target.y = oP2 - fHalfPixel
                    shot.target.z = 0
                    t3 = rt.trace_ray(shot)

                    shot.target.x = oP1 + fHalfPixel
                    shot.target.y = oP2 + fHalfPixel
                    shot.target.z = 0
                    t4 = rt.trace_ray(shot)

                    '-------------------------------------------------------------------------------

                    shot.target.x = oP1
                    shot.target.y = oP2
                    shot.target.z = 0
                    t5 = rt.trace_ray(shot)

                    shot.target.x = oP1
                    shot.target.y = oP2 - fHalfPixel
                    shot.target.z = 0
                    t6 = rt.trace_ray(shot)

                    shot.target.x = oP1
                    shot.target.y = oP2 + fHalfPixel
                    shot.target.z = 0
                    t7 = rt.trace_ray(shot)

                    shot.target.x = oP1 - fHalfPixel
                    shot.target.y = oP2
                    shot.target.z = 0
                    t8 = rt.trace_ray(shot)

                    shot.target.x = oP1 + fHalfPixel
                    shot.target.y = oP2
                    shot.target.z = 0
                    t9 = rt.trace_ray(shot)

                    c1.x = (t1.x + t2.x + t3.x + t4.x + t5.x + t6.x + t7.x + t8.x + t9.x) / 9
                    c1.y = (t1.y + t2.y + t3.y + t4.y + t5.y + t6.y + t7.y + t8.y + t9.y) / 9
                    c1.z = (t1.z + t2.z + t3.z + t4.z + t5.z + t6.z + t7.z + t8.z + t9.z) / 9


                Else
                    ' Without antialiasing, the pixel takes the colour of the sample offset by
                    ' minus half a pixel in both x and y, the one stored in v1.
                    shot.target.x = oP1 - fHalfPixel '<<--CORRECCION
                    shot.target.y = oP2 - fHalfPixel
                    shot.target.z = 0
                    v1 = rt.trace_ray(shot)

                    shot.target.x = oP1 - fHalfPixel
                    shot.target.y = oP2 + fHalfPixel
                    shot.target.z = 0
                    v2 = rt.trace_ray(shot)

                    shot.target.x = oP1 + fHalfPixel
                    shot.target.y = oP2 - fHalfPixel
                    shot.target.z = 0
                    v3 = rt.trace_ray(shot)

                    c1.x = v1.x
                    c1.y = v1.y
                    c1.z = v1.z

                End If
                ' Channels are already clamped to 0..255 by trace_ray, and the nine-sample average
                ' stays in that range, so CInt rounding gives valid byte values.
                col = Color.FromArgb(CInt(c1.x), CInt(c1.y), CInt(c1.z))
                bmp.SetPixel(i, j, col)
                iCounter = iCounter + 1
                Monitor.Enter(oC)
                oC.CallBack(4, iCounter)
                Monitor.Exit(oC)

            Next
        Next
        ' The bitmap is saved before it is disposed and before code 2 is sent, so the file exists
        ' when the caller hears the render is done.
        bmp.Save(Application.StartupPath & "\oneshot.bmp", ImageFormat.Bmp)
        gBmp.Dispose()
        bmp.Dispose()
        Monitor.Enter(oC)
        oC.CallBack(2, 0)
        Monitor.Exit(oC)
    End Sub
End Class
End Namespace
