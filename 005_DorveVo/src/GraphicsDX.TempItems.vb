Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D
Imports CSCSdll
Imports System.Windows.Forms


Partial Public Class GraphicsDX

    '###########################################################################################

    'added 4.1.07

    'handles for static text and lines, they are drawn for every refresh
    'they do not change and are stored in collections to be drawn quickly

    Dim m_ipw As Integer

    ''' <summary>
    ''' Rows 1-8 hold start xyz, end xyz, colour, and the screen flag (-1 screen, 0 model). Items
    ''' start at index 1.
    ''' </summary>
    Public DXHandleLines(,) As Double
    Public DXNumberHandleLines As Integer
    Public DXNumberHandleTexts As Integer
    Public DXHandleTexts() As String
    Public DXHandleTextsCoord(,) As Double
    Public DXNumberHandleAreas As Integer
    Public DXHandleAreas() As DXTriangleCollection

    '###########################################################################################

    'added 7.6.06
    Public SnapLineNumber As Integer
    'added 7.12.06
    Public SnapTextNumber As Integer
    ''' <summary>
    ''' Each snap mark holds the index of the last temp item added with isSnap, and 0 means none.
    ''' They are cleared only by DXInitializeTempLinesAndTexts.
    ''' </summary>
    Public SnapTriangleNumber As Integer
    '###########################################################################################
    '(lines, texts, areas temp, is a faster way for payload shapes, instantiated when
    'selecting a payload

    Private DXTempLines(,) As Double
    ''' <summary>
    ''' For each temp buffer, Max is the highest allocated index, Number is the count in use, and
    ''' Inc is the growth step.
    ''' </summary>
    Private DXMaxTempLines As Integer
    Private DXTempLineInc As Integer
    Private DXNumberTempLines As Integer
    Private DXMaxTempTexts As Integer
    Private DXTempTextInc As Integer
    Private DXTempTriangles(,) As Double
    Private DXNumberTempTriangles As Integer
    Private DXMaxTempTriangles As Integer
    Private DXTempTriangleInc As Integer
    'added 5.16.08
    Private DXTempTrianglesScreen() As DXSCTriangle
    Private DXNumberTempTrianglesScreen As Integer
    Private DXMaxTempTrianglesScreen As Integer
    Private DXTempTrianglesScreenInc As Integer

    Public Property Enabled As Boolean


    Public Function DXAddOneHandleLine(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, _
                                       ByVal y2 As Double, ByVal z2 As Double, ByVal clr As Integer, _
                                       Optional ByVal isScreen As Boolean = False) As Boolean
        'uses temp lines as handles to model just selected for drawing

        'need to avoid the slowdowns

        DXNumberHandleLines += 1
        ' ReDim Preserve can only resize the last dimension, so the item index is the second
        ' subscript. This buffer grows by exactly one slot per call, which copies the whole array
        ' each time; index 0 is never filled.
        ReDim Preserve DXHandleLines(8, DXNumberHandleLines)
        DXHandleLines(1, DXNumberHandleLines) = x1
        DXHandleLines(2, DXNumberHandleLines) = y1
        DXHandleLines(3, DXNumberHandleLines) = z1
        DXHandleLines(4, DXNumberHandleLines) = x2
        DXHandleLines(5, DXNumberHandleLines) = y2
        DXHandleLines(6, DXNumberHandleLines) = z2
        DXHandleLines(7, DXNumberHandleLines) = clr
        If isScreen = True Then
            DXHandleLines(8, DXNumberHandleLines) = -1
        Else
            DXHandleLines(8, DXNumberHandleLines) = 0
        End If


    End Function


    'function to add a triangle collection object to represent	a triangle to be displayed
    'in the object array
    Public Function DXAddOneHandleArea(ByVal inclr As Integer, ByVal inalpha As Integer, _
                                           ByVal tot As Integer, ByVal InIsScreen As Boolean, _
                                           ByVal x() As Single, ByVal y() As Single, ByVal z() As Single) As Boolean

        'used to add a grid object by means of a triangle area addition                            

        DXNumberHandleAreas += 1
        ' There is one slot per area and index 0 is never used. The collection in the new slot
        ' receives the polygon.
        ReDim Preserve DXHandleAreas(DXNumberHandleAreas)
        Dim DXIndex As Integer = DXNumberHandleAreas
        DXHandleAreas(DXIndex).AddOnePoly(inclr, inalpha, tot, InIsScreen, x, y, z)
        Return True

    End Function

    Public Function DXAddOneHandleText(ByVal inString As String, ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, _
                                       ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal clr As Integer) As Boolean
        'used to add a string to be written next to line 


        DXNumberHandleTexts += 1
        ReDim Preserve DXHandleTextsCoord(8, DXNumberHandleTexts)
        ReDim Preserve DXHandleTexts(DXNumberHandleTexts)
        DXHandleTexts(DXNumberHandleTexts) = inString
        DXHandleTextsCoord(1, DXNumberHandleTexts) = x1
        DXHandleTextsCoord(2, DXNumberHandleTexts) = y1
        DXHandleTextsCoord(3, DXNumberHandleTexts) = z1
        DXHandleTextsCoord(4, DXNumberHandleTexts) = x2
        DXHandleTextsCoord(5, DXNumberHandleTexts) = y2
        DXHandleTextsCoord(6, DXNumberHandleTexts) = z2
        DXHandleTextsCoord(7, DXNumberHandleTexts) = clr
        ' Handle texts from this overload are always stored as model space (0).
        DXHandleTextsCoord(8, DXNumberHandleTexts) = 0

    End Function

    Public Function DXAddOneHandleText(ByVal inString As String, ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, _
                                       ByVal Angle As Double, ByVal clr As Integer) As Boolean

        'used to add a string to be written next to line 

        Dim x2 As Double, y2 As Double, z2 As Double

        ' The end points are derived 100 units either side of the given point. For example, Angle
        ' 0 at (10, 20, 5) gives (-90, 20, 5) and (110, 20, 5).
        x2 = x1 + 100 * Math.Cos((Angle * Math.PI) / 180)
        y2 = y1 + 100 * Math.Sin((Angle * Math.PI) / 180)
        z2 = z1
        x1 = x1 - 100 * Math.Cos((Angle * Math.PI) / 180)
        y1 = y1 - 100 * Math.Sin((Angle * Math.PI) / 180)

        ' Row 8 is not written here, so a newly grown slot keeps 0, which means model space.
        DXNumberHandleTexts += 1
        ReDim Preserve DXHandleTextsCoord(8, DXNumberHandleTexts)
        ReDim Preserve DXHandleTexts(DXNumberHandleTexts)
        DXHandleTexts(DXNumberHandleTexts) = inString
        DXHandleTextsCoord(1, DXNumberHandleTexts) = x1
        DXHandleTextsCoord(2, DXNumberHandleTexts) = y1
        DXHandleTextsCoord(3, DXNumberHandleTexts) = z1
        DXHandleTextsCoord(4, DXNumberHandleTexts) = x2
        DXHandleTextsCoord(5, DXNumberHandleTexts) = y2
        DXHandleTextsCoord(6, DXNumberHandleTexts) = z2
        DXHandleTextsCoord(7, DXNumberHandleTexts) = clr

    End Function



    '############################################

    Public Function DXSnapShowingText() As Boolean

        ' This is True only while the temp buffers still reach every recorded snap line, text and
        ' triangle index. If no snap line or snap triangle has been recorded (mark 0), it returns
        ' False. A snap text mark of 0 always passes.
        If DXNumberTempLines >= SnapLineNumber AndAlso DXNumberTempTexts >= SnapTextNumber _
        AndAlso DXNumberTempTrianglesScreen >= SnapTriangleNumber AndAlso SnapLineNumber > 0 _
        AndAlso SnapTriangleNumber > 0 AndAlso SnapLineNumber > 0 Then
            Return True
        Else : Return False
        End If

    End Function

    ''' <summary>
    ''' This clears all temp counts and snap marks and reallocates every temp buffer, which discards
    ''' their contents.
    ''' </summary>
    Public Function DXInitializeTempLinesAndTexts() As Boolean

        SnapLineNumber = 0
        SnapTextNumber = 0
        SnapTriangleNumber = 0

        DXNumberTempLines = 0
        'added 3.30.07
        DXTempLineInc = 500
        DXMaxTempLines = 500

        ' Rows 1-8 hold start xyz, end xyz, colour and the screen flag. Allocating 500 gives 501
        ' slots, and slot 0 is never used.
        ReDim DXTempLines(8, DXMaxTempLines)
        DXNumberTempTriangles = 0
        DXMaxTempTriangles = 500
        DXTempTriangleInc = 500
        ' Rows 1-9 hold three vertices, 10-18 three normals, and 19-21 one colour per vertex.
        ReDim DXTempTriangles(21, DXMaxTempTriangles)
        DXNumberTempTrianglesScreen = 0
        DXMaxTempTrianglesScreen = 500
        DXTempTrianglesScreenInc = 500
        ReDim DXTempTrianglesScreen(DXMaxTempTrianglesScreen)
        DXNumberTempTexts = 0
        DXMaxTempTexts = 100
        DXTempTextInc = 100
        ReDim DXTempTexts(DXMaxTempTexts)
        ' Row 9 holds the text alignment: -1 left, 1 right, 0 centre.
        ReDim DXTempTextsCoord(9, DXMaxTempTexts)
        'error changed parameter for size	7.29.09



    End Function

    Public Function DXAddOneTempTriangle(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, _
                                     ByVal y2 As Double, ByVal z2 As Double, ByVal x3 As Double, ByVal y3 As Double, _
                                     ByVal z3 As Double, ByVal nx1 As Double, ByVal ny1 As Double, ByVal nz1 As Double, _
                                     ByVal nx2 As Double, ByVal ny2 As Double, ByVal nz2 As Double, ByVal nx3 As Double, _
                                     ByVal ny3 As Double, ByVal nz3 As Double, ByVal clr1 As Integer, ByVal clr2 As Integer, _
                                     ByVal clr3 As Integer) As Boolean

        'used to add a triangle to the temporary check of the overall payload for remodeling or
        'modification	stores triangles instead of doing textmodels to enhance speed
        DXNumberTempTriangles += 1
        ' Capacity grows to count + increment, not doubling. For example, with 500 slots the 501st
        ' add raises the maximum to 1001, so copies happen once per 500 adds.
        If DXMaxTempTriangles < DXNumberTempTriangles Then
            DXMaxTempTriangles = DXNumberTempTriangles + DXTempTriangleInc
            ReDim Preserve DXTempTriangles(21, DXMaxTempTriangles)
        End If
        DXTempTriangles(1, DXNumberTempTriangles) = x1
        DXTempTriangles(2, DXNumberTempTriangles) = y1
        DXTempTriangles(3, DXNumberTempTriangles) = z1
        DXTempTriangles(4, DXNumberTempTriangles) = x2
        DXTempTriangles(5, DXNumberTempTriangles) = y2
        DXTempTriangles(6, DXNumberTempTriangles) = z2
        DXTempTriangles(7, DXNumberTempTriangles) = x3
        DXTempTriangles(8, DXNumberTempTriangles) = y3
        DXTempTriangles(9, DXNumberTempTriangles) = z3
        DXTempTriangles(10, DXNumberTempTriangles) = nx1
        DXTempTriangles(11, DXNumberTempTriangles) = ny1
        DXTempTriangles(12, DXNumberTempTriangles) = nz1
        DXTempTriangles(13, DXNumberTempTriangles) = nx2
        DXTempTriangles(14, DXNumberTempTriangles) = ny2
        DXTempTriangles(15, DXNumberTempTriangles) = nz2
        DXTempTriangles(16, DXNumberTempTriangles) = nx3
        DXTempTriangles(17, DXNumberTempTriangles) = ny3
        DXTempTriangles(18, DXNumberTempTriangles) = nz3
        DXTempTriangles(19, DXNumberTempTriangles) = clr1
        DXTempTriangles(20, DXNumberTempTriangles) = clr2
        DXTempTriangles(21, DXNumberTempTriangles) = clr3

    End Function

    'added 5.16.08 this function adds a screen triangle this can be used in place
    'of two dimensional lines what will need to be thick when moved over large distance
    Public Function DXAddOneTempTriangleScreen(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, _
                                     ByVal y2 As Double, ByVal z2 As Double, ByVal x3 As Double, ByVal y3 As Double, _
                                     ByVal z3 As Double, ByVal clr1 As Integer, _
                                     Optional ByVal isScreen As Boolean = False, Optional ByVal isSnap As Boolean = False) As Boolean

        'used to add a triangle to the temporary check of the overall payload for remodeling or 
        'modification	stores triangles instead of doing textmodels to enhance speed
        DXNumberTempTrianglesScreen += 1
        ' The count was already raised before this Try, and any exception inside it is discarded.
        Try
            If DXMaxTempTrianglesScreen < DXNumberTempTrianglesScreen Then
                DXMaxTempTrianglesScreen = DXNumberTempTrianglesScreen + DXTempTrianglesScreenInc
                ReDim Preserve DXTempTrianglesScreen(DXMaxTempTrianglesScreen)
            End If

            ' CSng narrows to single precision, so coordinates keep only about 7 significant
            ' digits.
            DXTempTrianglesScreen(DXNumberTempTrianglesScreen).x1 = CSng(x1)
            DXTempTrianglesScreen(DXNumberTempTrianglesScreen).y1 = CSng(y1)
            DXTempTrianglesScreen(DXNumberTempTrianglesScreen).z1 = CSng(z1)
            DXTempTrianglesScreen(DXNumberTempTrianglesScreen).x2 = CSng(x2)
            DXTempTrianglesScreen(DXNumberTempTrianglesScreen).y2 = CSng(y2)
            DXTempTrianglesScreen(DXNumberTempTrianglesScreen).z2 = CSng(z2)
            DXTempTrianglesScreen(DXNumberTempTrianglesScreen).x3 = CSng(x3)
            DXTempTrianglesScreen(DXNumberTempTrianglesScreen).y3 = CSng(y3)
            DXTempTrianglesScreen(DXNumberTempTrianglesScreen).z3 = CSng(z3)

            DXTempTrianglesScreen(DXNumberTempTrianglesScreen).clr = clr1
            If isScreen = True Then
                DXTempTrianglesScreen(DXNumberTempTrianglesScreen).isScreen = True
            Else
                DXTempTrianglesScreen(DXNumberTempTrianglesScreen).isScreen = False
            End If

            'added 7.6.06
            If isSnap = True Then
                SnapTriangleNumber = DXNumberTempTrianglesScreen
            End If

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' TriNo must already be within capacity. The count and snap mark are not changed.
    ''' </summary>
    Public Function DXModifyOneTempTriangleScreen(ByVal TriNo As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, _
                                   ByVal y2 As Double, ByVal z2 As Double, ByVal x3 As Double, ByVal y3 As Double,
                                   ByVal z3 As Double, ByVal clr1 As Integer, _
                                   Optional ByVal isScreen As Boolean = False) As Boolean

        'used to add a triangle to the temporary check of the overall payload for remodeling or 
        'modification	stores triangles instead of doing textmodels to enhance speed
        DXTempTrianglesScreen(TriNo).x1 = CSng(x1)
        DXTempTrianglesScreen(TriNo).y1 = CSng(y1)
        DXTempTrianglesScreen(TriNo).z1 = CSng(z1)
        DXTempTrianglesScreen(TriNo).x2 = CSng(x2)
        DXTempTrianglesScreen(TriNo).y2 = CSng(y2)
        DXTempTrianglesScreen(TriNo).z2 = CSng(z2)
        DXTempTrianglesScreen(TriNo).x3 = CSng(x3)
        DXTempTrianglesScreen(TriNo).y3 = CSng(y3)
        DXTempTrianglesScreen(TriNo).z3 = CSng(z3)

        DXTempTrianglesScreen(TriNo).clr = clr1
        If isScreen = True Then
            DXTempTrianglesScreen(TriNo).isScreen = True
        Else : DXTempTrianglesScreen(TriNo).isScreen = False
        End If

    End Function

    Public Function DXAddOneTempLine(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, _
                                       ByVal y2 As Double, ByVal z2 As Double, ByVal clr As Integer, _
                                       Optional ByVal isScreen As Boolean = False, _
                                       Optional ByVal isSnap As Boolean = False) As Boolean

        'used to add a line to the temporary check of the overall payload for remodeling or 
        'modification instead of model lines will showing mass geom
        'will erase by calling DXSketchestock and DXSketchesdeck

        'error fixed 5.16.06 my changed from 5.9.06
        DXNumberTempLines += 1

        'added 5.16.06
        If DXMaxTempLines < DXNumberTempLines Then
            'do not put into subroutine or runs slower
            'added 3.30.07
            DXMaxTempLines = DXNumberTempLines + DXTempLineInc
            ReDim Preserve DXTempLines(8, DXMaxTempLines)
        End If
        DXTempLines(1, DXNumberTempLines) = x1
        DXTempLines(2, DXNumberTempLines) = y1
        DXTempLines(3, DXNumberTempLines) = z1
        DXTempLines(4, DXNumberTempLines) = x2
        DXTempLines(5, DXNumberTempLines) = y2
        DXTempLines(6, DXNumberTempLines) = z2
        DXTempLines(7, DXNumberTempLines) = clr
        '<other functions will act on temp lines, i.e. snap move>
        If isScreen = True Then
            ' -1 marks screen coordinates and 0 model coordinates. -1 is the numeric value of True
            ' in Visual Basic.
            DXTempLines(8, DXNumberTempLines) = -1 'added 5.20.08
        Else
            DXTempLines(8, DXNumberTempLines) = 0 'add logical  is screen
        End If


        'added 5.20.08
        If isSnap = True Then
            ' The snap mark records this line's index, so DXSnapShowingText can tell whether it is
            ' still in the buffer.
            SnapLineNumber = DXNumberTempLines
        End If

    End Function
    ''' <summary>
    ''' LineNo must already be within capacity, because nothing here grows the buffer or changes the
    ''' count.
    ''' </summary>
    Public Function DXModifyOneTempLine(ByVal LineNo As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, _
                                       ByVal y2 As Double, ByVal z2 As Double, ByVal clr As Integer, Optional ByVal isScreen As Boolean = False) As Boolean

        'used to add a line to the temporary check of the overall payload for remodeling or 
        'modification instead of model lines will showing mass geom
        'will erase by calling DXSketchestock and DXSketchesdeck

        DXTempLines(1, LineNo) = x1
        DXTempLines(2, LineNo) = y1
        DXTempLines(3, LineNo) = z1
        DXTempLines(4, LineNo) = x2
        DXTempLines(5, LineNo) = y2
        DXTempLines(6, LineNo) = z2
        DXTempLines(7, LineNo) = clr
        If isScreen = True Then
            DXTempLines(8, LineNo) = -1 'added 5.20.08
        Else : DXTempLines(8, LineNo) = 0 'add logical  is screen
        End If


    End Function
    Public Function DXAddOneTempText(ByVal inString As String, ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, _
                                       ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal clr As Integer, _
                                       Optional ByVal isScreen As Boolean = False, Optional ByVal Align As String = "C", _
                                       Optional ByVal IsSnap As Boolean = False) As Boolean

        'used to add a string to be written next to line 'for temporary display of modifications

        DXNumberTempTexts += 1

        'Added 5.30.06
        If DXMaxTempTexts < DXNumberTempTexts Then
            'Do not put in subroutine or runs slower
            DXMaxTempTexts = DXNumberTempTexts + DXTempTextInc
            ReDim Preserve DXTempTextsCoord(9, DXMaxTempTexts)
            ReDim Preserve DXTempTexts(DXMaxTempTexts)
        End If

        DXTempTexts(DXNumberTempTexts) = inString
        DXTempTextsCoord(1, DXNumberTempTexts) = x1
        DXTempTextsCoord(2, DXNumberTempTexts) = y1
        DXTempTextsCoord(3, DXNumberTempTexts) = z1
        DXTempTextsCoord(4, DXNumberTempTexts) = x2
        DXTempTextsCoord(5, DXNumberTempTexts) = y2
        DXTempTextsCoord(6, DXNumberTempTexts) = z2
        DXTempTextsCoord(7, DXNumberTempTexts) = clr
        If isScreen = True Then
            DXTempTextsCoord(8, DXNumberTempTexts) = -1 'added 5.20.08
        Else
            DXTempTextsCoord(8, DXNumberTempTexts) = 0 'add logical  is screen
        End If

        ' An Align value outside L, R or C leaves row 9 as it was. A freshly allocated slot holds
        ' 0, which is centred.
        Select Case Align
            Case "l", "L"
                DXTempTextsCoord(9, DXNumberTempTexts) = -1
            Case "r", "R"
                DXTempTextsCoord(9, DXNumberTempTexts) = 1
            Case "c", "C"
                DXTempTextsCoord(9, DXNumberTempTexts) = 0
        End Select

        'added 7.6.06
        If IsSnap = True Then
            SnapTextNumber = DXNumberTempTexts
        End If

    End Function
    ''' <summary>
    ''' TextNo must already be within capacity. The snap text mark is not changed.
    ''' </summary>
    Public Function DXModifyOneTempText(ByVal TextNo As Integer, ByVal inString As String, ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, _
                                           ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal clr As Integer, _
                                           Optional ByVal isScreen As Boolean = False, Optional ByVal Align As String = "C") As Boolean

        'used to add a string to be written next to line 'for temporary display of modifications
        DXTempTexts(TextNo) = inString
        DXTempTextsCoord(1, TextNo) = x1
        DXTempTextsCoord(2, TextNo) = y1
        DXTempTextsCoord(3, TextNo) = z1
        DXTempTextsCoord(4, TextNo) = x2
        DXTempTextsCoord(5, TextNo) = y2
        DXTempTextsCoord(6, TextNo) = z2
        DXTempTextsCoord(7, TextNo) = clr
        If isScreen = True Then
            DXTempTextsCoord(8, TextNo) = -1 'added 5.20.08
        Else
            DXTempTextsCoord(8, TextNo) = 0 'add logical  is screen
        End If

        ' An unrecognised Align keeps the alignment the slot already had.
        Select Case Align
            Case "l", "L"
                DXTempTextsCoord(9, TextNo) = -1
            Case "r", "R"
                DXTempTextsCoord(9, TextNo) = 1
            Case "c", "C"
                DXTempTextsCoord(9, TextNo) = 0
        End Select

    End Function

    ''' <summary>
    ''' The same 100-unit derivation as the handle-text overload applies. Row 8 is not written, so a
    ''' fresh slot counts as model space.
    ''' </summary>
    Public Function DXAddOneTempText(ByVal inString As String, ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, _
                                    ByVal Angle As Double, ByVal clr As Integer, Optional ByVal Align As String = "C") As Boolean

        'used to add a string to be written next to line 'for temporary display of modifications

        Dim x2 As Double, y2 As Double, z2 As Double

        x2 = x1 + 100 * Math.Cos((Angle * Math.PI) / 180)
        y2 = y1 + 100 * Math.Sin((Angle * Math.PI) / 180)
        z2 = z1
        x1 = x1 - 100 * Math.Cos((Angle * Math.PI) / 180)
        y1 = y1 - 100 * Math.Sin((Angle * Math.PI) / 180)

        DXNumberTempTexts += 1

        'Added 5.30.06
        If DXMaxTempTexts < DXNumberTempTexts Then
            'Do not put in subroutine or runs slower
            DXMaxTempTexts = DXNumberTempTexts + DXTempTextInc
            ReDim Preserve DXTempTextsCoord(9, DXMaxTempTexts)
            ReDim Preserve DXTempTexts(DXMaxTempTexts)
        End If

        DXTempTexts(DXNumberTempTexts) = inString
        DXTempTextsCoord(1, DXNumberTempTexts) = x1
        DXTempTextsCoord(2, DXNumberTempTexts) = y1
        DXTempTextsCoord(3, DXNumberTempTexts) = z1
        DXTempTextsCoord(4, DXNumberTempTexts) = x2
        DXTempTextsCoord(5, DXNumberTempTexts) = y2
        DXTempTextsCoord(6, DXNumberTempTexts) = z2
        DXTempTextsCoord(7, DXNumberTempTexts) = clr

        Select Case Align
            Case "l", "L"
                DXTempTextsCoord(9, DXNumberTempTexts) = -1
            Case "r", "R"
                DXTempTextsCoord(9, DXNumberTempTexts) = 1
            Case "c", "C"
                DXTempTextsCoord(9, DXNumberTempTexts) = 0
        End Select

    End Function

    ''' <summary>
    ''' The arc is drawn as 12 chords of sweepAngle / 12 degrees each, in the plane z = ModelDatum.
    ''' For example, start 0 and sweep 90 give chords starting at 0, 7.5, and so on up to 82.5.
    ''' </summary>
    Public Function DXDrawCircleTempX(ByVal cenx As Double, ByVal ceny As Double, _
                                      ByVal radius As Single, ByVal startAngle As Single, _
                                      ByVal sweepAngle As Single, ByVal Color As Integer, _
                                      ByVal Tfactor As Integer, ByVal style As Integer, _
                                      ByVal Width As Single, ByVal isDotted As Boolean, _
                                      ByVal ShowArrowCap As Integer) As Boolean
        'draw circle by 12 straight lines

        On Error Resume Next
        'added 5.16.06
        Dim i As Double        'counter for start of segment
        Dim alpha As Double    'change each iteration

        'integer radius for draw sphere symbol
        Dim iradius As Integer
        iradius = radius

        'draw circle by 12 straight lines	done when writing database output to draw sig trajectory
        Dim stepangle As Double, x1 As Double            'potential starting point of arc
        Dim sca As Double                'starting point of line
        Dim y1 As Double
        Dim y2 As Double                'end of line
        Dim x2 As Double
        alpha = sweepAngle / 12
        stepangle = alpha
        If stepangle = 0 Then Exit Function
        ' The upper bound stops one step short, so the last chord ends exactly at startAngle +
        ' sweepAngle. A negative sweep gives a negative step and walks backwards.
        For i = startAngle To startAngle + sweepAngle - stepangle Step stepangle
            x1 = cenx + radius * Math.Cos((i * Math.PI) / 180)
            y1 = ceny + radius * Math.Sin((i * Math.PI) / 180)
            x2 = cenx + radius * Math.Cos(((i + alpha) * Math.PI) / 180)
            y2 = ceny + radius * Math.Sin(((i + alpha) * Math.PI) / 180)
            DXAddOneTempLine(x1, y1, ModelDatum, x2, y2, ModelDatum, Color)
        Next i


    End Function
    Public Sub DXDrawPersStickSymbol(ByRef SymbolNumber As Integer, ByVal xx As Double, ByVal yy As Double, ByVal zz As Double, _
                                 ByRef FontDC(,) As Double, ByRef CHeight As Double, ByRef Angle As Double, ByRef c As Integer, _
                                 ByVal DoingSelection As Boolean, ByRef IsArch As Boolean)

        ' Symbols are not drawn during selection passes.
        If DoingSelection = True Then Exit Sub

        Dim DChi As Double, DCHalf As Double, DCSixth As Double, SAngle As Double
        Dim NCurrent As Integer, BR As Integer, XX1 As Double, YY1 As Double
        Dim BG As Integer, BB As Integer, ZZ1 As Double
        Dim S1 As Double, ArcTan As Double, c1 As Double, USR As Double, USG As Double
        Dim USB As Double, XInit As Double, YInit As Double, XLast As Double, YLast As Double
        Dim XNext As Double, YNext As Double, ZNext As Double
        Dim Max As Integer, Col As Integer, NCol As Integer, NRow As Integer, D As Double
        Dim USR1() As Byte, USG1() As Byte, USB1() As Byte, UT1() As Byte, XX2() As Double, YY2() As Double
        Dim I As Integer, NDex As Integer, N As Integer

        SAngle = Angle * Math.PI / 180
        DCSixth = CHeight / 6
        DCHalf = CHeight * 9 / 6
        S1 = Math.Sin(SAngle)
        c1 = Math.Cos(SAngle)
        XLast = 0
        ' The glyph box is centred on the insertion point vertically, with a total height of
        ' CHeight * 9 / 6.
        Dim YBottom As Double = -DCHalf / 2
        Dim YTop As Double = DCHalf / 2
        XInit = (XLast) + (YTop) * (c1)
        YInit = (YBottom) + (YTop) * (S1)
        XLast -= (YTop) * c1
        YLast = YBottom - (YTop) * S1

        Dim wd As Double, wdLast As Double
        Dim ZInit As Double, WR As Double, WG As Integer, WB As Integer
        ' FontDC must be filled before its first two columns are used below. A 2D symbol point (x,
        ' y) maps to origin + column1 * x + column2 * y.
        xFonts.DXPerspStickFont(wd, wdLast, XLast, YLast, xx, yy, zz, FontDC)
        XInit = xx + FontDC(1, 1) * XLast + FontDC(1, 2) * YLast
        YInit = yy + FontDC(2, 1) * XLast + FontDC(2, 2) * YLast
        ZInit = zz + FontDC(3, 1) * XLast + FontDC(3, 2) * YLast

        ' The packed colour is split into three byte values, highest first. For example, c = 66051
        ' (1*65536 + 2*256 + 3) gives BR = 1, WG = 2 and WB = 3.
        BR = c \ 65536
        BG = c - BR * 65536.0
        WG = BG \ 256
        BG = BG - WG * 256
        WB = BG

        Dim WTrans As Double
        'default
        Max = 20

        If SymbolNumber = 33 Then 'star
            Max = 5

            ReDim USR1(Max)
            ReDim USG1(Max)
            ReDim USB1(Max)
            ReDim UT1(Max)
            ReDim XX2(Max)
            ReDim YY2(Max)
        ElseIf SymbolNumber = 35 Then
            Max = 1 + Max / 2

            ReDim USR1(Max)
            ReDim USG1(Max)
            ReDim USB1(Max)
            ReDim UT1(Max)
            ReDim XX2(Max)
            ReDim YY2(Max)
            Dim XXX3(Max) As Double
        ElseIf SymbolNumber = 32 Then
            ReDim USR1(Max)
            ReDim USG1(Max)
            ReDim USB1(Max)
            ReDim UT1(Max)
            ReDim XX2(Max)
            ReDim YY2(Max)
            Dim XXX3(Max) As Double
        Else
            ReDim USR1(Max)
            ReDim USG1(Max)
            ReDim USB1(Max)
            ReDim UT1(Max)
            ReDim XX2(Max)
            ReDim YY2(Max)
            Dim XXX3(Max) As Double
        End If

        ' A symbol has at most 20 strokes of 4 characters each: x digit, y digit, pen code and a
        ' separator. Pen code 0 ends the symbol. A string must reach that group before it runs
        ' out, because Asc of an empty Mid result throws.
        For NCurrent = 1 To 20
            Dim StartI As Integer
            StartI = 4 * NCurrent - 3
            Dim WTrans1 As Integer

            If SymbolNumber = 32 Then
                WTrans1 = Asc(Mid("443 342 362 162 122 322 342 923 000", StartI + 2, 1)) - 48
                If WTrans1 = 0 Then Exit For 'may need to changed "00000" to "0000" so that 
                '0000 does not go past symbol length
                XX1 = Asc(Mid("443 342 362 162 122 322 343 923 000", StartI, 1)) - 48 + 0.5
                ZZ1 = Asc(Mid("443 342 362 162 122 322 343 923 000", StartI + 1, 1)) - 48 + 0.5
            Else
                WTrans1 = Asc(Mid(xFonts.StickSymbol(SymbolNumber), StartI + 2, 1)) - 48
                If WTrans1 = 0 Then Exit For 'may need to changed "00000" to "0000" so that 
                '0000 does not go past symbol length
                XX1 = Asc(Mid(xFonts.StickSymbol(SymbolNumber), StartI, 1)) - 48 + 0.5
                ZZ1 = Asc(Mid(xFonts.StickSymbol(SymbolNumber), StartI + 1, 1)) - 48 + 0.5
            End If


            ' This rotates the cell point about the symbol origin by Angle. When both coordinates
            ' come from digit characters they are at least 0.5, so Atan gives the correct
            ' quadrant.
            If Angle <> 0 Then
                If XX1 = 0 Then
                    D = ZZ1
                    ArcTan = Math.PI / 2
                Else
                    D = Math.Sqrt(XX1 * XX1 + ZZ1 * ZZ1)
                    ArcTan = Math.Atan(ZZ1 / XX1)
                End If
                XX1 = D * Math.Cos(SAngle + ArcTan)
                ZZ1 = D * Math.Sin(SAngle + ArcTan)
            End If

            ' One cell unit is CHeight / 6. For example, CHeight = 12 and digit 4 give 4.5 * 2 = 9
            ' from the origin.
            XX1 = XLast + DCSixth * XX1
            ZZ1 = YLast + DCSixth * ZZ1
            'changed 2.14.12
            xFonts.DXPerspStickFont(wd, wdLast, XX1, ZZ1, xx, yy, zz, FontDC)
            XNext = xx + FontDC(1, 1) * XX1 + FontDC(1, 2) * ZZ1
            YNext = yy + FontDC(2, 1) * XX1 + FontDC(2, 2) * ZZ1
            ZNext = zz + FontDC(3, 1) * XX1 + FontDC(3, 2) * ZZ1
            ' Pen code 2 draws from the previous point to this one. Any other nonzero code only
            ' moves the pen, since XInit is still updated below.
            If WTrans1 = 2 Then
                DXDrawOneUtilityLine(XInit, YInit, ZInit, XNext, YNext, ZNext, c)
            End If
            'end of code changed 5.27.11
            XInit = XNext
            YInit = YNext
            ZInit = ZNext
            XX2(NCurrent) = xx
            YY2(NCurrent) = yy
            UT1(NCurrent) = 128
            USR1(NCurrent) = WB
            USG1(NCurrent) = WG
            USB1(NCurrent) = BR
        Next
        XLast = XX1
        YLast = ZZ1
    End Sub

    Private Sub DXDrawOneUtilityLine(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal clr As Integer, Optional ByVal Alpha As Integer = 255)
    End Sub

    Public Function CaptureImage(ByVal FileName As String) As Boolean
        Try
            ' The system memory surface is sized to the display. Any failure while capturing or
            ' saving makes the function return False.
            Using bb As Surface = m_D3DDev.CreateOffscreenPlainSurface(m_D3DDev.DisplayMode.Width, m_D3DDev.DisplayMode.Height, Format.A8R8G8B8, Pool.SystemMemory)
                ' This reads the front buffer, meaning the frame last presented, whereas the Save
                ' methods below read back buffer 0.
                m_D3DDev.GetFrontBufferData(0, bb)
                SurfaceLoader.Save(FileName, ImageFileFormat.Bmp, bb)
            End Using
            Return True
        Catch ox As Exception
            Return False
        End Try
    End Function

    'save current image to jpg file
    Public Sub SaveJPGImage(ByVal FileName As String)
        'find a file name to save
        Using bufr As Surface = m_D3DDev.GetBackBuffer(0, 0, BackBufferType.Mono)
            SurfaceLoader.Save(FileName, ImageFileFormat.Jpg, bufr)
        End Using
    End Sub

    'save current image to jpg file
    Public Sub SaveJPGImage()
        'find a file name to save
        Dim dlg As New SaveFileDialog
        dlg.Filter = ("JPEG (*.jpg)|*.jpg")
        ' This compares (ShowDialog = OK) with True. Cancelling the dialog writes no file.
        If dlg.ShowDialog = DialogResult.OK = True Then
            Using bufr As Surface = m_D3DDev.GetBackBuffer(0, 0, BackBufferType.Mono)
                SurfaceLoader.Save(dlg.FileName, ImageFileFormat.Jpg, bufr)
            End Using
        End If
    End Sub

    Public Sub SaveBMPImage(ByVal FileName As String)
        'find a file name to save
        Using bufr As Surface = m_D3DDev.GetBackBuffer(0, 0, BackBufferType.Mono)
            SurfaceLoader.Save(FileName, ImageFileFormat.Bmp, bufr)
        End Using
    End Sub

    'save current image to bmp file
    Public Sub SaveBMPImage()
        'find a file name to save
        Dim dlg As New SaveFileDialog
        dlg.Filter = ("BMP (*.bmp)|*.bmp")
        ' This compares (ShowDialog = OK) with True. Cancelling the dialog writes no file.
        If dlg.ShowDialog = DialogResult.OK = True Then
            Using bufr As Surface = m_D3DDev.GetBackBuffer(0, 0, BackBufferType.Mono)
                SurfaceLoader.Save(dlg.FileName, ImageFileFormat.Bmp, bufr)
            End Using
        End If
    End Sub

    Private Sub m_D3DDev_DeviceLost(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_D3DDev.DeviceLost
        Try
            ' Drawing stays disabled until DeviceReset sets Enabled again.
            Enabled = False
        Catch ex As Exception
            ' This branch runs only if setting Enabled throws. It then asks for a window update
            ' and re-enables drawing.
            Try
                xApplication.CallBackObject.UpdateWindow(m_ipw, True)
                Enabled = True
            Catch exe As Exception           'added 5.5.11
                MsgBox(exe.Message)
            End Try
        End Try
    End Sub

    Private Sub m_D3DDev_DeviceReset(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_D3DDev.DeviceReset
        ' This pairs with DeviceLost to resume drawing once the device is usable again.
        Enabled = True
    End Sub


End Class
