' Saves and restores where the main window's thirteen named tool strips are docked, and puts
' restored strips into row order. PrepareToolbarTextForIniFile asks the toolbar manager for each
' strip's dock side and position and writes one text line per strip after a version line.
' ProcessToolStripOneLine parses one such line, and FillOneToolStripArrangement appends the result
' to one of five shared 1-based arrays (top, bottom, left, right, floating) and increments that
' array's counter. Once lines are loaded, ProcessToolStripArrangementOrganization rewrites the
' four docked arrays in place, grouped by row or column and sorted by position. It uses
' ProcessToolStripArrangementOrganizationOrder to sort the row coordinates, and nothing here
' resets the counters.
Option Strict Off
Option Explicit On

Imports ZenleLixColorModule
Imports ZENLELIXForm
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Diagnostics


Imports DevComponents.DotNetBar
Imports ZENLELIXBuckets
Imports Microsoft.VisualBasic.FileIO
Imports CShapeApp
Imports CShapeDrawServer
Imports ZENLELIXParseServerLib
Imports ZENLELIXDrawServerLib
Imports ZENLELIXWin3DView
Imports ZENLELIXShapeDrawServerLib
Imports SC_Double = System.Double

Partial Public Class xMdi
    ''' <summary>
    ''' Groups two double-precision points, (x1,y1) and (x2,y2), with a color, thickness, style,
    ''' dotted flag and TFactor in one value.
    ''' </summary>
    Private Structure LSArray
        Dim x1 As Double
        Dim y1 As Double
        Dim x2 As Double
        Dim y2 As Double
        Dim Color As Integer
        Dim Thickness As Single
        Dim style As Integer
        Dim IsDotted As Boolean
        Dim TFactor As Integer
    End Structure

    Public Structure BLINKERARRAY
        Dim Itype As Int32
    End Structure


    ''' <summary>
    ''' Reorders TopToolStrips, LeftToolStrips, BottomToolStrips and RightToolStrips in place by the
    ''' same two-pass scheme. First it collects the distinct row coordinate (y for top and bottom, x
    ''' for left and right) and sorts those rows. Then it rebuilds each array row by row, keeping
    ''' each row sorted by the other coordinate. Floating strips are left as they are.
    ''' </summary>
    Public Shared Function ProcessToolStripArrangementOrganization() As Boolean
        Dim i As Integer
        Dim k As Integer
        Dim OrderedLineTags() As Integer
        Dim TotalLines As Integer
        Dim LineTag As Integer
        Dim spot As Integer
        Dim FoundLineIn As Boolean
        Dim CurrentLine As Integer
        Dim Lines() As Integer
        Dim TempLine As Integer

        Dim NewToolStripArrangement() As ToolStripArrangement
        Dim index As Integer

        ' Collects each distinct top y once into Lines(1..TotalLines). For example, strips at y =
        ' 0, 25, 0 give Lines = {0, 25} and TotalLines = 2.
        TotalLines = 0

        'do process on tops
        'Find the number of unique Y vals (where the Y val is the specifying value of the line)
        For k = 1 To NumberTopToolStrips
            FoundLineIn = False
            For i = 1 To TotalLines
                If Lines(i) = TopToolStrips(k).y Then
                    FoundLineIn = True
                End If
            Next
            If FoundLineIn = False Then
                TotalLines = TotalLines + 1
                ReDim Preserve Lines(TotalLines)
                Lines(TotalLines) = TopToolStrips(k).y
            End If
        Next k


        ' With Decreasing True, OrderedLineTags holds the rows largest first, so {0, 25} becomes
        ' {25, 0}.
        ProcessToolStripArrangementOrganizationOrder(TotalLines, Lines, OrderedLineTags, True)


        ' Slot 0 stays unused so the rebuilt array matches the 1-based numbering of TopToolStrips.
        ReDim NewToolStripArrangement(NumberTopToolStrips)
        index = 0
        For CurrentLine = 1 To TotalLines
            LineTag = OrderedLineTags(CurrentLine)
            ' TempLine marks where the current row starts in the rebuilt array, so the position
            ' search below only compares against strips of the same row.
            TempLine = index + 1
            For k = 1 To NumberTopToolStrips
                If TopToolStrips(k).y = LineTag Then
                    index = index + 1
                    'increase the line size and find the spot to put this element.
                    spot = 0
                    ' Insertion sort within the row: finds the first strip already placed whose x
                    ' is larger. Equal x values keep their input order because only a strictly
                    ' smaller x moves ahead. Example: x = 300, 100, 200 builds [300], then [100,
                    ' 300], then [100, 200, 300].
                    For i = TempLine To index - 1
                        If TopToolStrips(k).x < NewToolStripArrangement(i).x Then
                            spot = i
                            Exit For
                        End If
                    Next i

                    'found the ideal spot
                    'shift stuff over to make room in the line
                    If spot = 0 Then
                        ' No larger x was found, so the strip goes at the end of the row, which is
                        ' the slot just counted by index.
                        spot = index
                    Else 'move stuff over
                        ' Walks from the end backwards so each element moves into the free slot
                        ' above it before it is overwritten.
                        For i = index - 1 To spot Step -1
                            NewToolStripArrangement(i + 1) = NewToolStripArrangement(i).Clone()
                        Next
                    End If
                    NewToolStripArrangement(spot) = TopToolStrips(k).Clone()
                End If
            Next k
        Next CurrentLine

        'clean up the new line
        For k = 1 To NumberTopToolStrips
            ' Every top strip matches exactly one row tag, so slots 1 to NumberTopToolStrips are
            ' all filled before this copy back.
            TopToolStrips(k) = NewToolStripArrangement(k).Clone()
        Next k

        'do for left

        'Find the number of unique X vals (where the X val is the specifying value of the line)
        TotalLines = 0
        ' Clears the top rows before the left strips are gathered. TotalLines = 0 already keeps
        ' the search from reading old entries.
        ReDim Lines(0)
        For k = 1 To NumberLeftToolStrips
            FoundLineIn = False
            For i = 1 To TotalLines
                If Lines(i) = LeftToolStrips(k).x Then
                    FoundLineIn = True
                End If
            Next i
            If FoundLineIn = False Then
                TotalLines = TotalLines + 1
                ReDim Preserve Lines(TotalLines)
                Lines(TotalLines) = LeftToolStrips(k).x
            End If
        Next k


        ' Left columns are also ordered largest x first.
        ProcessToolStripArrangementOrganizationOrder(TotalLines, Lines, OrderedLineTags, True)


        ReDim NewToolStripArrangement(NumberLeftToolStrips)
        index = 0
        For CurrentLine = 1 To TotalLines
            LineTag = OrderedLineTags(CurrentLine)
            TempLine = index + 1
            For k = 1 To NumberLeftToolStrips
                ' Within a column the strips are sorted by y, top to bottom, by the same insertion
                ' step as for rows.
                If LeftToolStrips(k).x = LineTag Then
                    index = index + 1
                    'increase the line size and find the spot to put this element.
                    spot = 0
                    For i = TempLine To index - 1
                        If LeftToolStrips(k).y < NewToolStripArrangement(i).y Then
                            spot = i
                            Exit For
                        End If
                    Next

                    'found the ideal spot
                    'shift stuff over to make room in the line
                    If spot = 0 Then
                        spot = index
                    Else 'move stuff over
                        For i = index - 1 To spot Step -1
                            NewToolStripArrangement(i + 1) = NewToolStripArrangement(i).Clone()
                        Next
                    End If
                    NewToolStripArrangement(spot) = LeftToolStrips(k).Clone()
                End If
            Next k
        Next CurrentLine

        'clean up the new line
        For k = 1 To NumberLeftToolStrips
            LeftToolStrips(k) = NewToolStripArrangement(k).Clone()
        Next k

        'do for bottom

        'Find the number of unique Y vals (where the Y val is the specifying value of the line)
        TotalLines = 0
        ReDim Lines(0)
        For k = 1 To NumberBottomToolStrips
            FoundLineIn = False
            For i = 1 To TotalLines
                If Lines(i) = BottomToolStrips(k).y Then
                    FoundLineIn = True
                End If
            Next
            If FoundLineIn = False Then
                TotalLines = TotalLines + 1
                ReDim Preserve Lines(TotalLines)
                Lines(TotalLines) = BottomToolStrips(k).y
            End If
        Next k


        ' Bottom rows are sorted smallest first, but the loop below walks them from TotalLines
        ' down to 1. The result is still largest y first, the same as the top strips.
        ProcessToolStripArrangementOrganizationOrder(TotalLines, Lines, OrderedLineTags, False)


        ReDim NewToolStripArrangement(NumberBottomToolStrips)
        index = 0
        ' Example: bottom rows {40, 10} are sorted to {10, 40} and visited as 40 then 10.
        For CurrentLine = TotalLines To 1 Step -1
            LineTag = OrderedLineTags(CurrentLine)
            TempLine = index + 1
            For k = 1 To NumberBottomToolStrips
                If BottomToolStrips(k).y = LineTag Then
                    index = index + 1
                    'increase the line size and find the spot to put this element.
                    spot = 0
                    For i = TempLine To index - 1
                        If BottomToolStrips(k).x < NewToolStripArrangement(i).x Then
                            spot = i
                            Exit For
                        End If
                    Next i

                    'found the ideal spot
                    'shift stuff over to make room in the line
                    If spot = 0 Then
                        spot = index
                    Else 'move stuff over
                        For i = index - 1 To spot Step -1
                            NewToolStripArrangement(i + 1) = NewToolStripArrangement(i).Clone()
                        Next
                    End If
                    NewToolStripArrangement(spot) = BottomToolStrips(k).Clone()
                End If
            Next k
        Next CurrentLine

        'clean up the new line
        For k = 1 To NumberBottomToolStrips
            BottomToolStrips(k) = NewToolStripArrangement(k).Clone()
        Next k


        'do for right

        'Find the number of unique X vals (where the X val is the specifying value of the line)
        TotalLines = 0
        ReDim Lines(0)
        For k = 1 To NumberRightToolStrips
            FoundLineIn = False
            For i = 1 To TotalLines
                If Lines(i) = RightToolStrips(k).x Then
                    FoundLineIn = True
                End If
            Next i
            If FoundLineIn = False Then
                TotalLines = TotalLines + 1
                ReDim Preserve Lines(TotalLines)
                Lines(TotalLines) = RightToolStrips(k).x
            End If
        Next k


        ' Right columns are sorted smallest first and traversed backwards below, so they too come
        ' out largest x first.
        ProcessToolStripArrangementOrganizationOrder(TotalLines, Lines, OrderedLineTags, False)


        ReDim NewToolStripArrangement(NumberRightToolStrips)
        index = 0
        For CurrentLine = TotalLines To 1 Step -1
            LineTag = OrderedLineTags(CurrentLine)
            TempLine = index + 1
            For k = 1 To NumberRightToolStrips
                If RightToolStrips(k).x = LineTag Then
                    index = index + 1
                    'increase the line size and find the spot to put this element.
                    spot = 0
                    For i = TempLine To index - 1
                        If RightToolStrips(k).y < NewToolStripArrangement(i).y Then
                            spot = i
                            Exit For
                        End If
                    Next i

                    'found the ideal spot
                    'shift stuff over to make room in the line
                    If spot = 0 Then
                        spot = index
                    Else 'move stuff over
                        For i = index - 1 To spot Step -1
                            NewToolStripArrangement(i + 1) = NewToolStripArrangement(i).Clone()
                        Next
                    End If
                    NewToolStripArrangement(spot) = RightToolStrips(k).Clone()
                End If
            Next k
        Next CurrentLine

        'clean up the new line
        For k = 1 To NumberRightToolStrips
            ' After this copy each docked array is grouped by row in descending coordinate, with
            ' ascending position inside each row.
            RightToolStrips(k) = NewToolStripArrangement(k).Clone()
        Next k


    End Function

    ''' <summary>
    ''' Insertion-sorts lineTag(1..totlines) into lineTagOrder, largest first when Decreasing is
    ''' True and smallest first otherwise. Example with Decreasing True and tags {20, 50, 0}: 20
    ''' gives [20], 50 is inserted before 20 giving [50, 20], 0 finds no smaller entry and is
    ''' appended giving [50, 20, 0].
    ''' </summary>
    Public Shared Function ProcessToolStripArrangementOrganizationOrder(ByVal totlines As Integer, ByVal lineTag() As Integer, ByRef lineTagOrder() As Integer, Optional ByVal Decreasing As Boolean = False) As Boolean
        Dim i As Integer
        Dim J As Integer
        Dim spot As Integer

        ' Replaces whatever the caller passed in; slot 0 stays 0 and is only read as the source of
        ' the shift when spot is 1.
        ReDim lineTagOrder(totlines)

        For i = 1 To totlines
            'find the first location where we will put currentline
            spot = i
            ' Stops at the first placed entry that the new tag should precede; if there is none,
            ' spot stays i and the tag is appended.
            For J = 1 To i - 1
                If Decreasing = True Then
                    If lineTag(i) > lineTagOrder(J) Then
                        'found the spot
                        spot = J
                        Exit For
                    End If
                Else
                    If lineTag(i) < lineTagOrder(J) Then
                        'found the spot
                        spot = J
                        Exit For
                    End If
                End If
            Next J

            'shift the tag list over, preparing to put in newline where spot is
            For J = i To spot Step -1
                ' Moves entries spot..i-1 up one slot, working downward so nothing is overwritten
                ' before it is copied. When spot equals i, only slot i is touched, and the
                ' assignment after the loop overwrites it again.
                lineTagOrder(J) = lineTagOrder(J - 1)
            Next J
            'put the new line in where shifting the lines open the space.
            lineTagOrder(spot) = lineTag(i)

        Next i

    End Function

    ''' <summary>
    ''' Parses text(i), a line shaped like "Dock = 1, X = 0, Y = 25, Tools = a; b", into a dock
    ''' code, coordinates and tool names. It then hands them to FillOneToolStripArrangement. Pieces
    ''' that match no key are ignored.
    ''' </summary>
    Public Shared Function ProcessToolStripOneLine(ByVal i As Integer, ByVal text() As String) As Boolean
        Dim dockStyle As String
        Dim x As Integer
        Dim y As Integer
        Dim tool As String
        Dim separatedString() As String
        Dim aSeparated() As String
        Dim a() As String = {","}
        Dim ends As Integer
        Dim j As Integer
        Dim toolstring() As String

        ' Splitting on commas gives "Dock = 1", " X = 0", " Y = 25" and " Tools = a; b". The keys
        ' below include the leading space that follows each comma.
        separatedString = text(i).Split(a, StringSplitOptions.RemoveEmptyEntries)

        ends = UBound(separatedString)
        For j = 0 To ends
            a = {"Dock = "}
            aSeparated = separatedString(j).Split(a, StringSplitOptions.RemoveEmptyEntries)
            ' Split returns the piece unchanged when the key is absent, so a changed first element
            ' shows the key was present. UBound = 0 then means exactly one value followed it.
            If aSeparated(0) <> separatedString(j) Then
                If UBound(aSeparated) = 0 Then dockStyle = aSeparated(0)
            End If

            a = {" X = "}
            aSeparated = separatedString(j).Split(a, StringSplitOptions.RemoveEmptyEntries)
            If aSeparated(0) <> separatedString(j) Then
                ' Option Strict Off lets the text after the key, such as "0", convert to Integer
                ' implicitly.
                If UBound(aSeparated) = 0 Then x = aSeparated(0)
            End If

            a = {" Y = "}
            aSeparated = separatedString(j).Split(a, StringSplitOptions.RemoveEmptyEntries)
            If aSeparated(0) <> separatedString(j) Then
                If UBound(aSeparated) = 0 Then y = aSeparated(0)
            End If

            a = {" Tools = "}
            aSeparated = separatedString(j).Split(a, StringSplitOptions.RemoveEmptyEntries)
            ' An empty tool list leaves only "Tools =" after trimming. Splitting that piece with
            ' RemoveEmptyEntries returns no elements, so this case is handled before aSeparated(0)
            ' is read.
            If Trim(separatedString(j)) = "Tools =" Then
                tool = " "
            Else
                If aSeparated(0) <> separatedString(j) Then
                    If UBound(aSeparated) = 0 Then tool = aSeparated(0)
                End If
            End If
        Next

        ' Tool names were written with "; ", so each entry after the first keeps a leading space.
        ' For example, "a; b" gives {"a", " b"}.
        If tool IsNot Nothing Then
            a = {";"}
            toolstring = tool.Split(a, StringSplitOptions.RemoveEmptyEntries)
        Else
            ReDim toolstring(0)
            toolstring(0) = " "
        End If

        ' In the layout PrepareToolbarTextForIniFile builds, index 1 holds the version line and
        ' strips 1 to 13 follow at indexes 2 to 14. Subtracting 1 therefore gives the strip
        ' number.
        Call FillOneToolStripArrangement(i - 1, dockStyle, x, y, toolstring)

    End Function

    ''' <summary>
    ''' Appends one strip record to the shared array for its dock side. The dock codes match the
    ''' integer values of the DockStyle enum that FillDockInformation writes: 0 None, 1 Top, 2
    ''' Bottom, 3 Left, 4 Right.
    ''' </summary>
    Public Shared Function FillOneToolStripArrangement(ByVal i As Integer, ByVal dockStyle As String, ByVal X As Integer, ByVal Y As Integer, ByVal tools() As String) As Boolean
        Dim namestring As String

        ' A dock of -1 marks a strip that was hidden or had no holder when saved, so nothing is
        ' recorded for it.
        If Trim(dockStyle) = "-1" Then
            Exit Function
        End If
        ' Numbers 1 to 13 follow the same strip order as PrepareToolbarTextForIniFile; any other
        ' number leaves namestring as Nothing.
        Select Case i
            Case 1
                namestring = "tsMain"
            Case 2
                namestring = "tsDisplay"
            Case 3
                namestring = "tsDesign"
            Case 4
                namestring = "tsDefine"
            Case 5
                namestring = "tsBridge"
            Case 6
                namestring = "tsDraw"
            Case 7
                namestring = "tsEdit"
            Case 8
                namestring = "tsSelect"
            Case 9
                namestring = "tsSnap"
            Case 10
                namestring = "tsView"
            Case 11
                namestring = "tsAssignPoint"
            Case 12
                namestring = "tsAssignLine"
            Case 13
                namestring = "tsAssignArea"
        End Select
        ' A missing Dock key leaves dockStyle as Nothing, which Trim turns into an empty string.
        ' Such a line, or any unlisted code such as 5, adds no record.
        Select Case Trim(dockStyle)
            Case "1" 'top
                NumberTopToolStrips = NumberTopToolStrips + 1
                ' Grows the array by one and fills the new last slot, so records stay 1-based in
                ' the order their lines were parsed.
                ReDim Preserve TopToolStrips(NumberTopToolStrips)
                With TopToolStrips(NumberTopToolStrips)
                    .x = X
                    .y = Y
                    .name = namestring
                    .layout = 1
                    .tools = tools
                End With

            Case "2" 'bottom
                NumberBottomToolStrips = NumberBottomToolStrips + 1
                ReDim Preserve BottomToolStrips(NumberBottomToolStrips)
                With BottomToolStrips(NumberBottomToolStrips)
                    .x = X
                    .y = Y
                    .name = namestring
                    .layout = 2
                    .tools = tools
                End With
            Case "3" 'left
                NumberLeftToolStrips = NumberLeftToolStrips + 1
                ReDim Preserve LeftToolStrips(NumberLeftToolStrips)
                With LeftToolStrips(NumberLeftToolStrips)
                    .x = X
                    .y = Y
                    .name = namestring
                    .layout = 3
                    .tools = tools
                End With
            Case "4" 'right
                NumberRightToolStrips = NumberRightToolStrips + 1
                ReDim Preserve RightToolStrips(NumberRightToolStrips)
                With RightToolStrips(NumberRightToolStrips)
                    .x = X
                    .y = Y
                    .name = namestring
                    .layout = 4
                    .tools = tools
                End With
            ' Floating records keep the saved window position and are not reordered by
            ' ProcessToolStripArrangementOrganization.
            Case "0" 'floating
                NumberFloatingToolStrips = NumberFloatingToolStrips + 1
                ReDim Preserve FloatingToolStrips(NumberFloatingToolStrips)
                With FloatingToolStrips(NumberFloatingToolStrips)
                    .x = X
                    .y = Y
                    .name = namestring
                    .layout = 0
                    .tools = tools
                End With
        End Select
    End Function



    ''' <summary>
    ''' One saved strip: its name, its dock side in layout, the position saved for it, and its tool
    ''' item names.
    ''' </summary>
    Public Structure ToolStripArrangement
        Public name As String
        Public layout As Integer    '0 floating window, 1 top, 2 bottom, 3 left, 4 right
        Public x As Integer
        Public y As Integer
        Public tools() As String    'list of tools separated by ";"
        ''' <summary>
        ''' Returns a copy whose tools array is a separate shallow clone. Reordering and copying
        ''' records therefore never leaves two records sharing one tools array.
        ''' </summary>
        Public Function Clone() As ToolStripArrangement
            Clone.name = Me.name
            Clone.x = Me.x
            Clone.y = Me.y
            Clone.layout = Me.layout
            If Me.tools IsNot Nothing Then
                Clone.tools = CType(Me.tools.Clone(), String())
            End If
        End Function
    End Structure

    ''' <summary>
    ''' Builds the lines to save. Slot 0 is left empty, slot 1 holds the version line, and slots 2
    ''' to 14 hold one "Dock = , X = , Y = , Tools = " line per strip in the fixed order tsMain to
    ''' tsAssignArea. ProcessToolStripOneLine parses the same format back.
    ''' </summary>
    Public Shared Function PrepareToolbarTextForIniFile() As String()
        Dim tempstringarray() As String
        ReDim tempstringarray(0)
        Dim Dock(13) As Integer
        Dim X(13) As Integer
        Dim Y(13) As Integer
        Dim tools(13) As String
        Dim hld As ToolBarDockHolder
        Dim Tl As Integer
        Dim m As Integer

        With xApplication.MDIMe
            ' tsMain is passed True for visibility, so it is written as hidden only when it has no
            ' holder.
            hld = .m_ToolBarManager.GetHolder(.tsMain)
            Call FillDockInformation(hld, True, Dock(1), X(1), Y(1))
            tools(1) = FillToolNamesInToolStrip(.tsMain)

            hld = .m_ToolBarManager.GetHolder(.tsDisplay)
            Call FillDockInformation(hld, .tsDisplay.Visible, Dock(2), X(2), Y(2))
            tools(2) = FillToolNamesInToolStrip(.tsDisplay)

            hld = .m_ToolBarManager.GetHolder(.tsDesign)
            Call FillDockInformation(hld, .tsDesign.Visible, Dock(3), X(3), Y(3))
            tools(3) = FillToolNamesInToolStrip(.tsDesign)

            hld = .m_ToolBarManager.GetHolder(.tsDefine)
            Call FillDockInformation(hld, .tsDefine.Visible, Dock(4), X(4), Y(4))
            tools(4) = FillToolNamesInToolStrip(.tsDefine)

            hld = .m_ToolBarManager.GetHolder(.tsBridge)
            Call FillDockInformation(hld, .tsBridge.Visible, Dock(5), X(5), Y(5))
            tools(5) = FillToolNamesInToolStrip(.tsBridge)

            hld = .m_ToolBarManager.GetHolder(.tsDraw)
            Call FillDockInformation(hld, .tsDraw.Visible, Dock(6), X(6), Y(6))
            tools(6) = FillToolNamesInToolStrip(.tsDraw)

            hld = .m_ToolBarManager.GetHolder(.tsEdit)
            Call FillDockInformation(hld, .tsEdit.Visible, Dock(7), X(7), Y(7))
            tools(7) = FillToolNamesInToolStrip(.tsEdit)

            hld = .m_ToolBarManager.GetHolder(.tsSelect)
            Call FillDockInformation(hld, .tsSelect.Visible, Dock(8), X(8), Y(8))
            tools(8) = FillToolNamesInToolStrip(.tsSelect)

            hld = .m_ToolBarManager.GetHolder(.tsSnap)
            Call FillDockInformation(hld, .tsSnap.Visible, Dock(9), X(9), Y(9))
            tools(9) = FillToolNamesInToolStrip(.tsSnap)

            hld = .m_ToolBarManager.GetHolder(.tsView)
            Call FillDockInformation(hld, .tsView.Visible, Dock(10), X(10), Y(10))
            tools(10) = FillToolNamesInToolStrip(.tsView)

            hld = .m_ToolBarManager.GetHolder(.tsAssignPoint)
            Call FillDockInformation(hld, .tsAssignPoint.Visible, Dock(11), X(11), Y(11))
            tools(11) = FillToolNamesInToolStrip(.tsAssignPoint)

            hld = .m_ToolBarManager.GetHolder(.tsAssignLine)
            Call FillDockInformation(hld, .tsAssignLine.Visible, Dock(12), X(12), Y(12))
            tools(12) = FillToolNamesInToolStrip(.tsAssignLine)

            hld = .m_ToolBarManager.GetHolder(.tsAssignArea)
            Call FillDockInformation(hld, .tsAssignArea.Visible, Dock(13), X(13), Y(13))
            tools(13) = FillToolNamesInToolStrip(.tsAssignArea)

        End With
        ' m starts at 0, so the version line lands at index 1.
        m = m + 1
        ReDim Preserve tempstringarray(m)
        tempstringarray(m) = "Version = Ver 15.1"
        For Tl = 1 To 13
            m = m + 1
            ReDim Preserve tempstringarray(m)
            ' Example output: "Dock = 1, X = 0, Y = 25, Tools = btnA; btnB". Hidden strips are
            ' written as "Dock = -1, X = 0, Y = 0" because their coordinates are never set.
            tempstringarray(m) = "Dock = " & Trim(Dock(Tl)) & ", X = " & Trim(X(Tl)) & ", Y = " & Trim(Y(Tl)) & ", Tools = " & tools(Tl)
        Next Tl
        Return tempstringarray
    End Function

    ''' <summary>
    ''' Writes the dock code and position of one strip through ByRef. When there is no holder or the
    ''' strip is not visible, Dock becomes -1 and x and y keep the values the caller passed.
    ''' </summary>
    Private Shared Function FillDockInformation(ByVal hld As ToolBarDockHolder, ByVal Visible As Boolean, ByRef Dock As Integer, ByRef x As Integer, ByRef y As Integer) As Boolean
        If hld IsNot Nothing AndAlso Visible = True Then
            ' Stores the DockStyle enum as its integer value, which FillOneToolStripArrangement
            ' later matches as text.
            Dock = CInt(hld.DockStyle)
            If hld.DockStyle = DockStyle.None Then
                'this is a floating window
                x = hld.FloatForm.Left
                y = hld.FloatForm.Top
            Else
                ' Docked strips save PreferredDockedLocation, not the holder's current bounds.
                x = hld.PreferredDockedLocation.X 'Where was it docked during last docking
                y = hld.PreferredDockedLocation.Y
            End If
        Else
            ' this is a hidden form of toolbar
            Dock = -1
        End If

    End Function

    ''' <summary>
    ''' Joins the names of the visible items with "; ". The counter i counts every item, hidden ones
    ''' included, so if the first item is hidden the result starts with "; ". The parser drops the
    ''' resulting empty entry.
    ''' </summary>
    Private Shared Function FillToolNamesInToolStrip(ByVal inTs As ToolStrip) As String
        Dim tsi As ToolStripItem
        Dim returnstring As String
        Dim i As Integer

        returnstring = ""
        i = 0
        For Each tsi In inTs.Items
            i = i + 1
            If tsi.Visible = True Then
                If i = 1 Then
                    returnstring = returnstring & tsi.Name
                Else
                    returnstring = returnstring & "; " & tsi.Name
                End If
            End If
        Next
        Return returnstring
    End Function

End Class
