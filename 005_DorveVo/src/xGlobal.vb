' Holds the program's shared setting flags and static helpers for message boxes, file-name and
' string handling, rounding and array allocation, plus xHelp, which points a form's HelpProvider
' at a help file. Most flags are plain stored values. UseExternalResourceFile also notifies the
' main window when set, and DoNotDoEvents and DoNotDisturbMousePointer gate SapDoEvents and
' SetScreenMousePointer. The message helpers and the resource-file property go through
' xApplication for the program name and ribbon access.
Imports System.Windows.Forms

Public Class xGlobal

    Public Const MaxWindows As Integer = 4

    Private Shared m_ProgramForRelease As Boolean = False
    Public Shared Property ProgramForRelease() As Boolean
        Get
            Return m_ProgramForRelease
        End Get
        Set(ByVal value As Boolean)
            m_ProgramForRelease = value
        End Set
    End Property

    Private Shared m_DoNotDoEvents As Boolean
    ''' <summary>
    ''' Set this to True to disallow the use of the DoEvents statement.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Property DoNotDoEvents() As Boolean
        Get
            Return m_DoNotDoEvents
        End Get
        Set(ByVal value As Boolean)
            m_DoNotDoEvents = value
        End Set
    End Property
    Private Shared m_ModelIsUnlocked As Boolean
    Public Shared Property ModelIsUnlocked() As Boolean
        Get
            Return m_ModelIsUnlocked
        End Get
        Set(ByVal value As Boolean)
            m_ModelIsUnlocked = value
        End Set
    End Property
    Private Shared m_OtherModelChanged As Boolean
    Public Shared Property OtherModelChanged() As Boolean
        Get
            Return m_OtherModelChanged
        End Get
        Set(ByVal value As Boolean)
            m_OtherModelChanged = value
        End Set
    End Property


    ''' <summary>
    ''' Does nothing for Nothing; otherwise shows message, source and stack trace on separate lines,
    ''' titled with the program name.
    ''' </summary>
    Public Shared Sub PgmMsgBox(ByVal ex As Exception)
        If ex Is Nothing Then Exit Sub
        Dim msg As String = "Exception: " & ex.Message & _
           vbLf & "Source: " & ex.Source & vbLf & _
            "StackTrace: " & ex.StackTrace
        MsgBox(msg, MsgBoxStyle.Exclamation, xApplication.MDIMe.ProgramName)
    End Sub

    Public Shared Function PgmMsgBox(ByVal msg As String, Optional ByVal buttons As MsgBoxStyle = MsgBoxStyle.Exclamation, _
                       Optional ByVal title As String = "", Optional ByVal SkipCheck As Boolean = False) As MsgBoxResult
        ' An empty or Nothing title falls back to the program name from the main window.
        If title = "" Then title = xApplication.MDIMe.ProgramName
        Return MsgBox(msg, buttons, title)
    End Function

    Public Shared Function RemoveSpaces(ByRef tmpString As String) As String
        Dim i As Integer
        Dim ts As String
        Dim NoSpaces As String = ""
        ' Because tmpString is ByRef, the caller's variable is trimmed too; only the space
        ' character is dropped, so "  a b " leaves the caller with "a b" and returns "ab".
        tmpString = Trim(tmpString)
        For i = 1 To Len(tmpString)
            ts = Mid(tmpString, i, 1)
            If ts <> " " Then
                NoSpaces = NoSpaces + ts
            End If
        Next i
        Return NoSpaces
    End Function

    Public Shared Function SapDoEvents() As Boolean
        Dim cur As System.Windows.Forms.Cursor
        ' The cursor is saved first and restored after DoEvents, since processing pending messages
        ' can change Cursor.Current; while DoNotDoEvents is set nothing happens.
        cur = Cursor.Current
        If DoNotDoEvents = False Then
            Application.DoEvents()
            Cursor.Current = cur
        End If
    End Function

#Region " External Resource File Stuff "
    Private Shared m_ExternalResourceFileAvailable As Boolean = False
    Public Shared ReadOnly Property ExternalResourceFileAvailable() As Boolean
        Get
            Dim a As Boolean = False
            ' a starts False and is returned as is when the callback throws; the exception is
            ' shown only while xApplication.ProgramForRelease is False.
            Try
                xApplication.CallBackObjectRibbon.RibbonCallBackBoolean("ExternalResourceFileAvailable", a)
            Catch ex As Exception
                If xApplication.ProgramForRelease = False Then xGlobal.PgmMsgBox(ex)
            End Try
            Return a
        End Get
    End Property

    Private Shared m_UseExternalResourceFile As Boolean = False
    Public Shared Property UseExternalResourceFile() As Boolean
        Get
            Return m_UseExternalResourceFile
        End Get
        Set(ByVal value As Boolean)
            m_UseExternalResourceFile = value
            ' Every assignment, even of an unchanged value, calls SetRibbonItemsFromVB6 on the
            ' main window after storing the value.
            xApplication.MDIMe.SetRibbonItemsFromVB6(1, "Orb")
        End Set
    End Property
    Private Shared m_IniFileSaysUseExternalResourceFile As Boolean = False
    Public Shared Property IniFileSaysUseExternalResourceFile() As Boolean
        Get
            Return m_IniFileSaysUseExternalResourceFile
        End Get
        Set(ByVal value As Boolean)
            m_IniFileSaysUseExternalResourceFile = value
        End Set
    End Property

#End Region

    Public Shared Function GetFilePath(ByRef fileName As String) As String
        Dim fp As String
        Dim s As String
        Dim i As Integer
        fp = fileName
        ' Drops characters from the end until the last one is a backslash, so "dir\file.txt" gives
        ' "dir\" with its separator, and a name with no backslash gives "".
        For i = Len(fp) To 1 Step -1
            s = Mid(fp, i, 1)
            If s = "\" Then Exit For
            fp = Mid(fp, 1, i - 1)
        Next i
        GetFilePath = fp

    End Function
    Private Shared m_ColorArg As Integer
    Public Shared Function GetQBColor() As Integer
        ' Each call advances a shared counter and maps it to QBColor indices 8 to 15, cycling 9,
        ' 10 up to 15, then 8; the counter returns to 0 past 2000000 so it stays within Integer
        ' range.
        m_ColorArg = m_ColorArg + 1
        Dim tmp As Integer
        tmp = QBColor(m_ColorArg Mod 8 + 8)
        GetQBColor = tmp
        If m_ColorArg > 2000000 Then m_ColorArg = 0
    End Function
    Public Shared Function RemoveExtension(ByRef FileName As String) As String
        Dim name As String
        Dim p As Integer
        Dim i As Integer
        Dim slash As Boolean
        Dim max As Integer
        name = FileName
        slash = False
        max = 3
        If Len(FileName) <= max Then max = Len(FileName) - 1
        ' Only the last four characters, fewer for short names, are searched backwards, so the
        ' first i with a dot at or after it is the dot's own position. A backslash after the dot
        ' ends the search with no change. "report.txt" becomes "report", while "data.json", whose
        ' dot is five from the end, comes back unchanged.
        For i = Len(FileName) To Len(FileName) - max Step -1
            p = InStr(i, FileName, ".")
            If InStr(i, FileName, "\") Then slash = True
            If p Then
                If slash Then
                    Exit For
                End If
                name = Left(FileName, i - 1)
                Exit For
            End If
        Next i
        RemoveExtension = name
    End Function

    Public Shared Function SetApplicationFilesPath() As Boolean


    End Function


    Public Shared Function SetScreenMousePointer(ByVal ptype As System.Windows.Forms.Cursor) As Boolean
        If DoNotDisturbMousePointer = False Then
            Cursor.Current = ptype
        End If
    End Function
    ''' <summary>
    ''' Snaps inValue to the nearest multiple of LeastCount; a LeastCount of 0 yields 0.
    ''' </summary>
    Public Shared Function ModifyCoordinate(ByVal LeastCount As Double, _
                       ByVal inValue As Double) As Double
        Return GetMultipleOfbaseDouble(inValue, LeastCount)
    End Function
    Private Shared m_DoNotDisturbMousePointer As Boolean
    Public Shared Property DoNotDisturbMousePointer() As Boolean
        Get
            Return m_DoNotDisturbMousePointer
        End Get
        Set(ByVal value As Boolean)
            m_DoNotDisturbMousePointer = value
        End Set
    End Property

    Public Shared Function GetMultipleOfbaseDouble(ByVal Value As Double, ByVal Base As Double) As Double
        'This function rounds a number Value to the nearest Base.
        GetMultipleOfbaseDouble = 0.0#

        If Base = 0 Then Exit Function
        ' CInt rounds the quotient half to even, so with Base 2 a Value of 7.4 gives 8 but 5 gives
        ' 4; a quotient beyond the Integer range makes CInt throw.
        GetMultipleOfbaseDouble = _
             CInt(Value / Base) * Base

    End Function

    ''' <summary>
    ''' ReDim gives indices 0 through size and discards old contents; a negative size leaves the
    ''' array untouched. On failure CleanHouse(1) is called and Resume re-runs the ReDim, so the sub
    ''' returns only after the allocation succeeds.
    ''' </summary>
    Public Shared Sub Memory1Double(ByRef aray() As Double, ByRef size As Integer)
        If (size < 0) Then Exit Sub
        On Error GoTo L0
        ReDim aray(size)
        Exit Sub
L0:
        Call cSapDataStructures.CleanHouse(1)
        Resume
    End Sub
    ''' <summary>
    ''' Works like Memory1Double for String arrays, except that Save keeps existing elements through
    ''' ReDim Preserve.
    ''' </summary>
    Public Shared Sub Memory1Char(ByRef aray() As String, ByRef size1 As Integer, ByRef Save As Boolean)
        If (size1 < 0) Then Exit Sub
        On Error GoTo L0
        If Save Then
            ReDim Preserve aray(size1)
        Else
            ReDim aray(size1)
        End If
        Exit Sub
L0:
        Call cSapDataStructures.CleanHouse(1)
        Resume
    End Sub
    ''' <summary>
    ''' Clamps X to the Integer range, so 3E9 gives 2147483647; values inside the range are rounded
    ''' half to even by CInt.
    ''' </summary>
    Public Shared Function SetDoubleToLong(ByRef X As Double) As Integer
        Dim tmpLng As Integer

        If (X > 2.1474836470000001E+09) Then
            tmpLng = 2147483647
        ElseIf (X < -2.1474836480000001E+09) Then
            tmpLng = -2147483648
        Else
            tmpLng = CInt(X)
        End If
        Return tmpLng
    End Function
    Public Shared ElementDC(,) As Double

End Class

Public Class xHelp

    Public Const MAIN_HELP As Short = 431

    Private Shared m_HelpFilePath As String
    Public Shared Property HelpFilePath As String
        Get
            Return m_HelpFilePath
        End Get
        Set(ByVal value As String)
            m_HelpFilePath = value
        End Set
    End Property

    Private Shared m_HelpFileName As String
    Public Shared Property HelpFileName As String
        Get
            Return m_HelpFileName
        End Get
        Set(ByVal value As String)
            m_HelpFileName = value
        End Set
    End Property

    ''' <summary>
    ''' Sets the provider's help file and gives the form its topic as a string keyword with the
    ''' TopicId navigator. An unset HelpFilePath compares equal to "" and means the program
    ''' directory; otherwise path and file name are joined directly, so the path must end with a
    ''' separator. Any exception is swallowed.
    ''' </summary>
    Public Shared Function SetHelp(ByRef MyForm As System.Windows.Forms.Form, ByRef MyHelpProvider As System.Windows.Forms.HelpProvider, ByVal HelpTopic As Integer) As Boolean
        Dim HelpTopicChr As String

        Try
            HelpTopicChr = CStr(HelpTopic)
            If xHelp.HelpFilePath = "" Then
                MyHelpProvider.HelpNamespace = My.Application.Info.DirectoryPath & "\" & m_HelpFileName
            Else
                MyHelpProvider.HelpNamespace = m_HelpFilePath & m_HelpFileName
            End If
            MyHelpProvider.SetHelpKeyword(MyForm, HelpTopicChr)
            MyHelpProvider.SetHelpNavigator(MyForm, HelpNavigator.TopicId)
        Catch ex As Exception
        End Try

    End Function


End Class
