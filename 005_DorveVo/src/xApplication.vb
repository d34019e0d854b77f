Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing.Printing

Public Class xApplication


    Private Shared m_PresentWindow As Integer
    Private Event RefreshScreen As EventHandler
    Private Shared m_MdiMe As MainForm 'The MainForm
    Private Shared m_ApplicationClosing As Boolean
    Private Shared m_AssignPropGridForm As AssignPropGridForm
    Private Shared m_ResourceDirectory As String
    Private Shared m_Printing As Boolean

    Public Const tol As Double = 0.000001
    Public Const Otol As Double = 0.001

    Private Shared m_ProgramForRelease As Boolean
    Public Shared Property ProgramForRelease() As Boolean
        Get
            ProgramForRelease = m_ProgramForRelease
        End Get
        Set(ByVal value As Boolean)
            m_ProgramForRelease = value
        End Set
    End Property

    ''' <summary>
    ''' Child forms get white until SetChildFormBackGroundColor or the property setter is called.
    ''' </summary>
    Private Shared m_ChildFormBackGroundColor As System.Drawing.Color = Color.White

    Public Shared Property ChildFormBackGroundColor() As System.Drawing.Color
        Get
            ChildFormBackGroundColor = m_ChildFormBackGroundColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            m_ChildFormBackGroundColor = value
        End Set
    End Property

    ''' <summary>
    ''' Incolor holds red in its lowest byte and blue in its third byte, so the channels are swapped
    ''' after unpacking. For example, &amp;HFF gives red (255, 0, 0) here, while Color.FromArgb
    ''' alone reads it as blue.
    ''' </summary>
    Public Shared Sub SetChildFormBackGroundColor(ByVal Incolor As Integer)

        Dim tColor As System.Drawing.Color
        tColor = Color.FromArgb(Incolor)
        ' Alpha is forced to 255 so the colour is opaque whatever the high byte of Incolor holds.
        ' A high byte of zero would otherwise give a fully transparent colour.
        tColor = Color.FromArgb(255, tColor.B, tColor.G, tColor.R)
        m_ChildFormBackGroundColor = tColor

    End Sub

    ' what follow are shared properties to simulate the public properties of the old MainForm form
    '
    Public Shared Property ApplicationClosing() As Boolean
        Get
            ApplicationClosing = m_ApplicationClosing
        End Get
        Set(ByVal value As Boolean)
            m_ApplicationClosing = value
        End Set
    End Property

    Public Shared Property Printing() As Boolean
        Get
            Return m_Printing
        End Get
        Set(ByVal value As Boolean)
            m_Printing = value
        End Set
    End Property


    '
    ' Name: ResourceDirectory
    '
    ' This property contains the directory where most run-time program resources
    '   are stored.
    '
    Public Shared Property ResourceDirectory() As String
        Get
            ResourceDirectory = m_ResourceDirectory
        End Get
        Set(ByVal Value As String)
            m_ResourceDirectory = Value
        End Set
    End Property

    Public Shared Property MDIMe() As MainForm
        Get
            MdiMe = m_MdiMe
        End Get
        Set(ByVal Value As MainForm)
            m_MdiMe = Value
        End Set
    End Property

    ''' <summary>
    ''' This is typed as Object, but the setter converts to AssignPropGridForm, so assigning any
    ''' other type throws InvalidCastException.
    ''' </summary>
    Public Shared Property AssignPropertyGridForm() As Object
        Get
            AssignPropertyGridForm = m_AssignPropGridForm
        End Get
        Set(ByVal Value As Object)
            m_AssignPropGridForm = CType(Value, AssignPropGridForm)
        End Set
    End Property

    '
    ' Name: PresentWindow
    '
    ' This property tracks the present zoom state of the present drawing window
    '
    Public Shared Property PresentWindow() As Integer
        Get
            PresentWindow = m_PresentWindow
        End Get
        Set(ByVal Value As Integer)
            m_PresentWindow = Value
        End Set
    End Property

    Public Shared CallBackObject As IComCallBack
    Public Shared CallBackObjectRibbon As IComCallBackRibbon

    '
    ' Name: ViewToolBarClick
    '
    Public Shared Function ViewToolBarClick(ByVal ToolName As String) As Boolean

        Dim Status As Boolean

    End Function

    '
    ' Name: InitializePaths
    '
    Public Shared Function InitializePaths() As Boolean

        Dim Status As Boolean

    End Function

    ''' <summary>
    ''' This stays Nothing until CreateSnapFont runs, which InitializeProgram does first.
    ''' </summary>
    Private Shared m_SnapFont As System.Drawing.Font
    Public Shared ReadOnly Property SnapFont() As System.Drawing.Font
        Get
            Return m_SnapFont
        End Get
    End Property

    Public Shared Function InitializeProgram() As Boolean

        Call CreateSnapFont()
        Call xForm.InitializeDPIScale()
        Call cGdiPlus.IntializePens()

    End Function

    Public Shared Function CreateSnapFont() As Boolean

        m_SnapFont = New Font("Microsoft Sans Serif", 7.8F)

    End Function

    ''' <summary>
    ''' An extension is stripped only if the last dot lies within the final four characters, i.e. an
    ''' extension of at most three characters. "beam.txt" becomes "beam", but "beam.docx" comes back
    ''' unchanged. The argument itself is never changed.
    ''' </summary>
    Public Shared Function RemoveExtension(ByRef fileName As String) As String
        '
        ' Dim variables
        '
        Dim n As Integer
        Dim m As Integer
        Dim PrecedingBackslashFound As Boolean
        Dim NumberChars As Integer
        Dim RemovedName As String
        '
        RemovedName = fileName
        PrecedingBackslashFound = False
        '
        '
        NumberChars = 3S
        '
        If Len(fileName) <= NumberChars Then
            ' For names of three characters or fewer the scan reaches the first character, so
            ' ".ab" becomes an empty string. An empty name skips the loop and gives an empty
            ' result.
            NumberChars = Len(fileName) - 1S
        End If
        '
        For n = Len(fileName) To Len(fileName) - NumberChars Step -1
            ' InStr searches from n to the end, so the first n that finds a dot is the position of
            ' the last dot, and Left keeps everything before it.
            m = InStr(n, fileName, ".")
            ' A backslash after a dot means the dot belongs to a folder name, as in "a.b\c". Once
            ' one is seen, any dot found is ignored and the name is returned unchanged.
            If InStr(n, fileName, "\") <> 0S Then
                PrecedingBackslashFound = True
            End If
            If m <> 0S Then
                If PrecedingBackslashFound = True Then
                    Exit For
                Else
                    RemovedName = Left$(fileName, n - 1S)
                    Exit For
                End If
            End If
        Next n
        '
        RemoveExtension = RemovedName
    End Function

    ''' <summary>
    ''' This returns the text after the last backslash, e.g. "C:\a\b.txt" gives "b.txt". Only "\" is
    ''' treated as a separator.
    ''' </summary>
    Public Shared Function RemoveDirectory(ByVal FileName As String) As String
        '
        ' Dim variables
        '
        Dim ExtractedFileName As String
        Dim PrecedingBackslashFound As Boolean
        Dim FileNameLength As Integer
        Dim CharacterCount As Integer
        Dim n As Integer
        '
        CharacterCount = 0
        FileNameLength = 0
        n = 0
        PrecedingBackslashFound = False
        ExtractedFileName = ""
        '
        '
        '
        FileNameLength = Len(FileName)
        '
        ' Get the length of the filename alone
        '
        For n = FileNameLength To 1 Step -1
            ' CharacterCount includes the backslash itself, hence the -1 below. A name ending in a
            ' backslash leaves it at 1, so the whole input is returned rather than an empty
            ' string. A name with no backslash is also returned whole.
            CharacterCount = CharacterCount + 1
            If Mid$(FileName, n, 1) = "\" Then
                PrecedingBackslashFound = True
                Exit For
            End If
        Next n
        '
        ' Retrieve the FileName alone
        '
        If PrecedingBackslashFound And CharacterCount > 1 Then
            ExtractedFileName = Right$(FileName, CharacterCount - 1)
        Else
            ExtractedFileName = FileName
        End If
        '
        '
        '
        RemoveDirectory = ExtractedFileName
    End Function

    Public Structure DLLDRAWARRAY
        ' structure to pass parameter to access routine
        Dim xMin As Single       ' minimum value along project coordinate system
        Dim xMax As Single
        Dim yMin As Single
        Dim yMax As Single
        Dim WXmin As Single      ' minimum value along project root coordinate system
        Dim WXmax As Single
        Dim WYmin As Single
        Dim WYmax As Single
        Dim PixelsPerUnit As Single   ' zoom factor
        Dim x1 As Single         ' point coordinate in model coordinate system
        Dim y1 As Single
        Dim x2 As Single         ' point coordinate  in model coordinate system
        Dim y2 As Single
        Dim x3 As Single         ' point coordinate  in model coordinate system
        Dim y3 As Single
        Dim x4 As Single         ' point coordinate  in model coordinate system
        Dim y4 As Single
        Dim NumberPoints As Integer
    End Structure

    ''' <summary>
    ''' This is a single shared instance, so every caller reads and writes the same values.
    ''' </summary>
    Public Shared dlldraw As DLLDRAWARRAY

    '
    ' Name: DebugPrint
    '
    ' Used only in debugging.
    '
    Public Shared Sub DebugPrint(ByVal msg As String)
    End Sub

End Class


'
' Name: xIniFIle.bas
'
' This Module contains procedures to enhance working with INI files and working with
'    ini parameters.
'
Public Class xIniFIle

#Region "Module Variables"

    '
    ' Property Variables
    '
    Private Shared m_INIFileNumber As Integer          ' file access reference

    Private Shared m_INIFileName As String             ' directory + path of file to read
    Private Shared m_INIBuffer As String               ' INIFile raw Each within it's string array contains the name of the
    Private Shared m_INIHeader As String               ' the section of the INI file containing the target variable
    Private Shared m_ININame As String                 ' name of the parameter from the INI file
    Private Shared m_INIvalue As String                ' value of the parameter in the INI file
    Private Shared m_NumberINIValueItems As Integer
    Private Shared m_INIValueItem(8) As String

    Private Shared m_NumberFileNames As Integer
    ''' <summary>
    ''' Holds five entries, indexes 0 to 4. LastFileName with any other index throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Private Shared m_LastFileName(4) As String

    'information loaded into this array was read from the INI file.  A string value contained
    '   between file information such as a commands, worksheets, data, etc.

    Private Shared m_ShowWelcome As Boolean

    '
    ' Procedure Variables
    '

    Private Shared m_AlternativeLanguageName As String

    '
#End Region

#Region "Module Procedures"

    ''' <summary>
    ''' Display names are kept to about 30 characters by keeping the first three characters (the
    ''' drive prefix) and the file name and dropping folders from the right. For example,
    ''' "C:\Projects\Bridge\Design\beam.txt" becomes "C:\Projects\Bridge\...\beam.txt". Names of 30
    ''' characters or fewer, and names with at most one backslash, come back unchanged.
    ''' </summary>
    Public Shared Function ShortenFileName(ByRef FullName As String) As String

        '
        ' Name: ShortenFileName
        '
        ' This function Is used to shorten the full name displayed In the file
        '    In the File In the screen title Or In the path In the File
        '    the variable "Me" lists cause Length Issues In display
        '
        Dim NumberSlashes As Integer
        Dim BeginString As Integer
        Dim i As Integer
        '
        Dim OneDirectory As String
        Dim FileName As String
        Dim PartialFullName As String
        Dim AvailableLength As Integer
        '
        '
        '
        If Len(FullName) <= 30 Then
            ShortenFileName = FullName
            Exit Function
        End If
        '
        ' e.g. FullName = C:\DOCUME~1\DESKTOP\GOLDSEARCHSTEEL44-4.TXT
        '
        '
        ' count the number of slashes
        NumberSlashes = 0
        For i = 1 To Len(FullName)
            If Mid(FullName, i, 1) = "\" Then
                NumberSlashes = NumberSlashes + 1
            End If
        Next i
        '
        If NumberSlashes <= 1 Then
            ' there only is information about the drive name
            ShortenFileName = FullName
            Exit Function
        End If
        '
        If Mid(FullName, 1, 2) = "\\" Then
            ' A path starting with "\\" has one extra leading backslash, so folder counting starts
            ' one later and one more character is allowed for the file name.
            BeginString = 2
        Else
            BeginString = 1
        End If

        ' get the FileName alone
        '
        FileName = ExtractString((FullName & "\"), NumberSlashes, "\")
        ' If the file name alone leaves no room (over 23 characters on a drive path), all folders
        ' are replaced by "...\".
        If Len(FileName) > 30 - (8 - BeginString) Then
            ShortenFileName = Mid$(FullName, 1, 4 - BeginString) & "...\" & FileName
            Exit Function
        End If
        '
        ' loop through all directories and get what is available of their names
        '
        PartialFullName = Mid$(FullName, 1, 4 - BeginString)
        ' This is the room left for folders after the prefix and file name, 15 in the example
        ' above. Each added folder recomputes it, and the first folder that does not fit is
        ' replaced, together with all later ones, by "...\".
        AvailableLength = 30 - Len(FileName) - (8 - BeginString)
        '
        For i = BeginString To NumberSlashes - 1
            ' Segment i lies between the i-th and the next backslash, so i = 1 is the first folder
            ' after "C:\".
            OneDirectory = ExtractString(FullName, i, "\")
            If Len(OneDirectory) < AvailableLength Then
                PartialFullName = PartialFullName & OneDirectory & "\"
                AvailableLength = 30 - Len(PartialFullName) - Len(FileName) - 3
            Else
                PartialFullName = PartialFullName & "...\"
                Exit For
            End If
        Next i
        '
        PartialFullName = PartialFullName & FileName
        ShortenFileName = PartialFullName

    End Function


    '
    ' Name: ExtractString
    '
    ' This procedure returns a substring surrounded by two of the same characters
    '    The n'th substring Is found based on the value of the parameter "n".
    '    a string surrounded by two delimiter characters.
    '
    ' The variables in this procedure are as follows:
    '
    '      "XString"    -- Contains the string to be evaluated
    '      "n"          -- Is an integer which defines which set of "Ch" strings to return.
    '                           1 -- means the first substring between two identical characters
    '                           2 -- means the second substring between two identical characters etc.
    '      "Ch"         -- the delimiter character surrounding the substring
    '      "Index"       -- Is an integer variable used to track how many
    '                             occurances of "Ch" the program has encountered.
    '
    Public Shared Function ExtractString(ByRef XString As String, ByRef n As Integer, ByRef Ch As String) As String

        '
        ' Name: ExtractString
        '
        ' This function extracts string of characters between instances of a defined character
        '
        '
        ' Dim variables
        '
        Dim Index As Integer
        Dim i As Integer
        Dim j As Integer
        '
        Index = 0S
        '
        '
        '
        For i = 1S To Len(XString)
            If Mid$(XString, i, 1S) = Ch Then
                Index = Index + 1S
                If Index = n Then
                    For j = i + 1S To Len(XString)
                        If Mid$(XString, j, 1S) = Ch Then
                            ' Two adjacent delimiters yield an empty string here.
                            ExtractString = Mid$(XString, i + 1S, j - i - 1S)
                            Exit Function
                        End If
                    Next j
                End If
            Else
                ' the character isn't the one we are looking for
            End If
        Next i
        ' This is reached when fewer than n + 1 delimiters exist or n is below 1, since Index
        ' counts from 1. Text before the first delimiter or after the last is never returned. For
        ' example, ("C:\a\b\", 2, "\") gives "b".
        ExtractString = ""
    End Function

#End Region

    '
    '
    ' Property:  LastFileName   -- maintains list of last files opened and saved
    '
    '
    Public Shared Property LastFileName(ByVal index As Integer) As String
        Get
            LastFileName = m_LastFileName(index)
        End Get
        Set(ByVal Value As String)
            m_LastFileName(index) = Value
        End Set
    End Property

    Public Shared Property NumberFileNames() As Integer
        Get
            NumberFileNames = m_NumberFileNames
        End Get
        Set(ByVal Value As Integer)
            m_NumberFileNames = Value
        End Set
    End Property
    '
    ' Name: INIFileNumber
    '
    ' This variable contains the reference number to the file retrieved using FreeFile
    '
    Public Shared Property INIFileNumber() As Integer
        Get
            INIFileNumber = m_INIFileNumber
        End Get
        Set(ByVal Value As Integer)
            m_INIFileNumber = Value
        End Set
    End Property

    '
    ' Name: INIFileName
    '
    ' This variable contains the directory and path of the INI file
    '
    Public Shared Property INIFileName() As String
        Get
            INIFileName = m_INIFileName
        End Get
        Set(ByVal Value As String)
            m_INIFileName = Value
        End Set
    End Property

    '
    ' Name: INIBuffer
    '
    ' This variable contains the raw text read from the INI file
    '
    Public Shared Property INIBuffer() As String
        Get
            INIBuffer = m_INIBuffer
        End Get
        Set(ByVal Value As String)
            m_INIBuffer = Value
        End Set
    End Property

    Public Shared Property AlternativeLanguageName() As String
        Get
            AlternativeLanguageName = m_AlternativeLanguageName
        End Get
        Set(ByVal Value As String)
            m_AlternativeLanguageName = Value
        End Set
    End Property


End Class
