''' <summary>
''' Runs a three-step activation dialog: serial and name entry, then a step that shows a
''' machine-derived request code and accepts an activation code, then a final step that shows the
''' remaining runs and writes the result to application settings. The constructor picks the starting
''' step: a stored activation code that still validates, with runs left, jumps straight to step 3.
''' gs builds the 24-character request code from processor registry values, installed memory and the
''' serial. CheckAC rebuilds that request code, derives the digits an activation code must contain
''' and sets NumberOfRunsnew. Both functions read SerialNum and ActCode, so those must hold current
''' values before CheckAC is called.
''' </summary>
Public Class frmSerial
    ''' <summary>
    ''' 1 is serial entry, 2 is activation code entry and 3 is the final step; cmdNext_Click
    ''' branches on it.
    ''' </summary>
    Public CurStep As Integer
    Public Regis As String
    Public SerialNum As String
    Public ActCode As String
    Public ReqCode As String
    ''' <summary>
    ''' NumberOfRuns1 is the stored count, already reduced by one for this launch; NumberOfRunsnew
    ''' is set only by a successful CheckAC.
    ''' </summary>
    Public NumberOfRuns1 As Integer
    Public NumberOfRunsnew As Integer
    ''' <summary>
    ''' Tells the final step whether a new activation code was entered this session, which decides
    ''' which run count is saved.
    ''' </summary>
    Public IsStep2Done As Boolean
    Private Sub frmSer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Get the user serial number,ativation code and number of remainded runs
        ' Add any initialization after the InitializeComponent() call.
        Me.Height = 217
        ' All three group boxes share one position, so only the one made visible for the current
        ' step is seen.
        GroupBox2.Location = GroupBox1.Location
        GroupBox3.Location = GroupBox1.Location
        Regis = My.User.Name
        SerialNum = My.Settings.SeriaNumber
        ActCode = My.Settings.ActivationCode
        NumberOfRuns1 = My.Settings.NumberOfRuns
        IsStep2Done = False
        ' SerialNum and ActCode must be loaded first because CheckAC reads them. The decrement is
        ' held in memory only and is written back to settings at step 3.
        If CheckAC() And NumberOfRuns1 > 0 Then
            NumberOfRuns1 = NumberOfRuns1 - 1
            ' A correct code is entred(it can be last time and we want to reduce NumberOfRuns 1)
            CurStep = 3
            GroupBox1.Visible = False
            GroupBox2.Visible = False
            GroupBox3.Visible = True
            cmdNext.Text = "Start"
            cmdCancel.Visible = False
            Label5.Text = "Number of Remained Runs : " & NumberOfRuns1.ToString
        Else
            CurStep = 1
            GroupBox1.Visible = True
            GroupBox2.Visible = False
            GroupBox3.Visible = False
            txtRegistered.Text = My.User.Name
        End If
    End Sub
    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        If CurStep = 1 Then
            SerialNum = txtSerial.Text
            ' Exactly 8 characters are required. gs and CheckAC later convert the serial to an
            ' integer and use 0 if that conversion fails.
            If SerialNum.Length <> 8 Then
                MessageBox.Show("Invalid Serial")
                Exit Sub
            End If
            Regis = txtRegistered.Text
            If SerialNum.Length = 0 Then
                MessageBox.Show("Invalid User/Company Name")
                Exit Sub
            Else
                CurStep = 2
                GroupBox1.Visible = False
                GroupBox2.Visible = True
                GroupBox3.Visible = False
                ' The request code depends on the serial just entered, so it is generated only
                ' after the serial passes.
                txtReqCode.Text = gs()
            End If
        ElseIf CurStep = 2 Then
            IsStep2Done = True
            ActCode = txtActCode.Text
            ' 24 characters are 20 digits plus 4 dashes, the same layout gs produces.
            If ActCode.Length <> 24 Then
                MessageBox.Show("Invalid Activation Code")
                Exit Sub
            End If
            If CheckAC() = False Then
                MessageBox.Show("Invalid Activation Code")
                Exit Sub
            Else
                CurStep = 3
                GroupBox1.Visible = False
                GroupBox2.Visible = False
                GroupBox3.Visible = True
                cmdNext.Text = "Start"
                cmdCancel.Visible = False
                ' NumberOfRunsnew was just set by the successful CheckAC call above.
                Label5.Text = "Number of Remained Runs : " & NumberOfRunsnew.ToString
            End If
        Else
            My.Settings.ActivationCode = ActCode
            My.Settings.SeriaNumber = SerialNum
            ' A new code grants runs only when the serial differs from the backup serial;
            ' otherwise the stored run count stays unchanged.
            If IsStep2Done Then
                If My.Settings.SeriaNumber <> My.Settings.SerialNumberBackup Then
                    My.Settings.SerialNumberBackup = SerialNum
                    My.Settings.NumberOfRuns = NumberOfRunsnew
                Else
                    MessageBox.Show("Please contact Mr.Torleto")
                End If
            Else
                My.Settings.NumberOfRuns = NumberOfRuns1
            End If

            ' The caller gets Cancel when no runs remain and OK otherwise.
            If My.Settings.NumberOfRuns = 0 Then
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Exit Sub
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
    Private Function gs() As String

        ' Get the System Parameters
        Dim CPI_ID As String
        Dim MemSize As String
        Dim DriveSize As String
        Dim D() As Integer
        Dim T As Integer, D1(), D2() As Char, Length As Integer

        ' Elements 1 to 20 each hold one digit of the request code; element 0 is not read.
        ReDim D(20)
        CPI_ID = (My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\HARDWARE\DESCRIPTION\System\CentralProcessor\0", "Identifier", "D"))

        ' "D" is the default returned when the registry value is missing, and fixed digits are
        ' used then. Otherwise the tens and units of the string length are used, so a length of 47
        ' gives D(10)=4 and D(5)=7; lengths of 100 or more get fixed digits.
        If CPI_ID = "D" Then
            D(10) = 5
            D(5) = 0
        Else
            D(10) = CPI_ID.Length \ 10
            T = CPI_ID.Length - D(10) * 10
            D(5) = T
            If D(10) > 9 Then
                D(10) = 6
                D(5) = 2
            End If
        End If

        CPI_ID = (My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\HARDWARE\DESCRIPTION\System\CentralProcessor\0", "ProcessorNameString", "D"))
        If CPI_ID = "D" Then
            D(7) = 2
            D(20) = 5
        Else
            D(7) = CPI_ID.Length \ 10
            T = CPI_ID.Length - D(7) * 10
            D(20) = T
            If D(7) > 9 Then
                D(7) = 7
                D(20) = 0
            End If
        End If

        ' Get the Memory Size
        Dim MemSize1 As UInt64 = 8524458751
        MemSize1 = My.Computer.Info.TotalPhysicalMemory
        MemSize = MemSize1.ToString
        ' Digits are read from the right of the byte count, so at least 8 digits are needed. For
        ' 8589934592, D(16)=9, D(13)=4, D(8)=9 and D(15)=9 keep these values; D(14), D(17), D(9)
        ' and D(2) are reassigned below.
        D1 = MemSize.ToCharArray
        Length = D1.Length - 1
        D(14) = D1(Length).ToString
        Length = Length - 1
        D(16) = D1(Length).ToString
        Length = Length - 1
        D(17) = D1(Length).ToString
        Length = Length - 1
        D(13) = D1(Length).ToString
        Length = Length - 1
        D(9) = D1(Length).ToString
        Length = Length - 1
        D(8) = D1(Length).ToString
        Length = Length - 1
        D(15) = D1(Length).ToString
        Length = Length - 1
        D(2) = D1(Length).ToString
        Length = Length - 1

        ' Get the Hard Disck Size
        Dim Drive As UInt64 = 5921523654
        Try : Drive = My.Computer.FileSystem.GetDriveInfo("c:\").TotalSize : Catch : End Try
        DriveSize = Drive.ToString


        D2 = DriveSize.ToCharArray
        Length = D2.Length - 1

        ' These positions get constant digits whatever the drive size is.
        D(6) = 1
        Length = Length - 1
        D(12) = 8
        Length = Length - 1
        D(19) = 9
        Length = Length - 1
        D(18) = 4
        Length = Length - 1
        D(11) = 5
        Length = Length - 1
        D(4) = 7
        Length = Length - 1
        D(1) = 3
        Length = Length - 1
        D(3) = 1
        Length = Length - 1

        Regis = Regis.ToUpper()
        D(9) = 4
        Dim D3() As Char
        D3 = Regis.ToUpper().ToCharArray
        If Regis.Length < 2 Then
            D(19) = 5
        Else
            D(19) = 5
        End If
        D(2) = 9
        Dim I As Integer
        Try
            ' This is an implicit string-to-Integer conversion; a non-numeric serial falls back to
            ' 0.
            I = SerialNum
        Catch ex As Exception
            I = 0
        End Try

        ' For serial 12345678: 74928810 mod 100000 is 28810, so D(12)=2. Then 13039396 mod 1000 is
        ' 396, so D(14)=3, and D(17) is the last serial digit, 8.
        Length = I * 6 + 854742
        Length = Length - (Length \ 100000 * 100000L)
        Dim Length1 As Integer
        Length1 = Length - (Length \ 10000 * 10000)
        D(12) = (Length - Length1) \ 10000
        Length = I + 693718
        Length = Length - (Length \ 1000 * 1000)
        Length1 = Length - (Length \ 100 * 100)
        D(14) = (Length - Length1) \ 100
        D(17) = I - (I \ 10 * 10)
        gs = ""
        ' Each element is a single digit, so the result is always 24 characters in the form
        ' dddd-dddd-dddd-dddd-dddd.
        For T = 1 To 20
            gs = gs & D(T).ToString
            If T = 4 Or T = 8 Or T = 12 Or T = 16 Then
                gs = gs & "-"
            End If
        Next

    End Function
    Private Function CheckAC() As Boolean
        Dim ReqCode As String
        Dim ReqCode1() As Char
        Dim ReqCode3 As String
        Dim ReqCode4() As Char
        Dim ReqCode2(), ReqCode5() As Integer
        Dim J, I, Length As Integer

        ReqCode = gs()
        ReqCode1 = ReqCode.ToCharArray
        ReDim ReqCode2(20)
        I = 0
        J = 1
        ' Skips the dash positions 5, 10, 15 and 20 and converts each remaining character to an
        ' integer digit in ReqCode2(1..20).
        Do
            If J = 5 Or J = 10 Or J = 15 Or J = 20 Then
                J = J + 1
            End If
            I = I + 1
            ReqCode2(I) = ReqCode1(J - 1).ToString
            J = J + 1
        Loop Until J > 24

        ' Generate Actovation Code
        ReDim ReqCode5(20)
        ReqCode5(5) = ReqCode2(6)
        ReqCode5(18) = ReqCode2(17)
        ReqCode5(6) = ReqCode2(8)
        ' Each expected digit is the last digit of a sum or product. For example, request digits
        ' 3, 5, 7 and 9 sum to 24, giving 4.
        Length = ReqCode2(1) + ReqCode2(10) + ReqCode2(11) + ReqCode2(16)
        ReqCode5(15) = Length - (Length \ 10 * 10)
        Length = ReqCode2(7) * ReqCode2(8) * ReqCode2(18) * ReqCode2(17)
        ReqCode5(19) = Length - (Length \ 10 * 10)
        Length = ReqCode2(20) + 3
        ReqCode5(3) = Length - (Length \ 10 * 10)
        Length = ReqCode2(12) + ReqCode2(15) + ReqCode2(2) * 2
        ReqCode5(17) = Length - (Length \ 10 * 10)
        Length = 9 + ReqCode2(2)
        ReqCode5(11) = Length - (Length \ 10 * 10)
        Length = ReqCode2(10) + ReqCode2(5) + ReqCode2(7) + ReqCode2(14) * 2
        ReqCode5(20) = Length \ 10
        ReqCode5(12) = Length - (Length \ 10 * 10)
        Length = ReqCode2(3) * ReqCode2(20)
        ReqCode5(4) = Length - (Length \ 10 * 10)
        Length = 0
        For I = 1 To 20
            Length = Length + ReqCode2(I) * 2
        Next
        ReqCode5(12) = Length - (Length \ 10 * 10)
        ' Truncating to a multiple of 10 and then taking the last digit makes position 1 always 0.
        Length = (Length \ 10) * 10
        ReqCode5(1) = Length - (Length \ 10 * 10)
        ' Positions 14 and 8 are random, so they cannot be compared directly. Positions 13 and 16
        ' depend on them, so they are skipped too and are checked through the checksum below.
        Length = Rnd() * 10
        ReqCode5(14) = Length - (Length \ 10 * 10)
        Length = Rnd() * 10
        ReqCode5(8) = Length - (Length \ 10 * 10)
        ReqCode5(10) = 1
        Try
            Length = SerialNum
        Catch ex As Exception
            Length = 0
        End Try
        ReqCode5(9) = Length - (Length \ 10 * 10)
        Length = ReqCode5(11) + ReqCode5(10) + ReqCode5(14) + ReqCode5(18) + ReqCode5(8) * 2

        ReqCode5(13) = Length - (Length \ 10 * 10)
        ReqCode5(16) = Length \ 10
        ReqCode3 = ""
        For I = 1 To 20
            ReqCode3 = ReqCode3 & ReqCode5(I).ToString
            If I = 4 Or I = 8 Or I = 12 Or I = 16 Then
                ReqCode3 = ReqCode3 & "-"
            End If
        Next
        ' An empty stored code, as on first launch, fails here and sends the constructor to step
        ' 1.
        If ActCode.Length <> 24 Then
            CheckAC = False
            Exit Function
        End If
        ReqCode4 = ActCode.ToCharArray
        I = 0
        J = 1
        Do
            If J = 5 Or J = 10 Or J = 15 Or J = 20 Then
                J = J + 1
            End If
            I = I + 1
            ReqCode2(I) = ReqCode4(J - 1).ToString
            J = J + 1
        Loop Until J > 24
        J = 1

        Do
            ' Position 7 is never set above; it is left free to carry the run count.
            If J = 14 Or J = 13 Or J = 16 Or J = 8 Or J = 7 Then
            Else
                If ReqCode2(J) <> ReqCode5(J) Then
                    Return False
                End If
            End If
            J = J + 1
        Loop Until J > 20
        ' For example, digits 11=3, 10=1, 14=2, 18=4 and 8=5 give 3+1+2+4+10=20, so digit 13 must
        ' be 0 and digit 16 must be 2.
        If ReqCode2(11) + ReqCode2(10) + ReqCode2(14) + ReqCode2(18) + ReqCode2(8) * 2 <> ReqCode2(13) + ReqCode2(16) * 10 Then
            Return False
        End If
        ' Grants five runs per unit of digit 7, from 0 to 45.
        NumberOfRunsnew = ReqCode2(7) * 5
        Return True

    End Function

End Class
