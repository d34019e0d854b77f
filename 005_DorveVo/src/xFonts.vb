' Holds shared stroke tables for a vector text font and for a set of symbols, and draws them as
' line segments through each child form's DrawObjectModel. Each table entry is a string of
' four-character groups: an x digit, a y digit and a pen code, where 2 draws from the previous
' point, 3 moves without drawing and 0 ends the entry. InitializeStickFonts and
' InitializeStickSymbols must fill the tables before DXDrawPersStickFontOrtho or
' DXDrawPersStickSymbol read them. Those routines place grid points in a plane given by a 3×2
' matrix whose two columns are the 3D directions of the local x and y axes, and they may pass the
' points through c2D.SetProjectedCoor. Helpers set that matrix from element or global axes, size
' text from an average length, format numbers as fixed-width strings, and draw force arrows built
' from the symbol routine.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Public Class xFonts
    Public Const StickFontAR As Double = 0.5

    ''' <summary>
    ''' Entries 1 to 96 hold the text strokes and index 0 is unused; DXDrawPersStickFontOrtho picks
    ''' an entry as the character code minus 31.
    ''' </summary>
    Public Shared StickFont(96) As String
    ''' <summary>
    ''' Only indices 1-7, 11-16, 21-26, 31-35 and 41-44 are filled by InitializeStickSymbols; every
    ''' other entry stays Nothing.
    ''' </summary>
    Public Shared StickSymbol(50) As String
    ''' <summary>
    ''' Rows 1 to 3 are x, y and z, and columns 1 and 2 are the local text axes, with index 0
    ''' unused. FontDCFromEl and FontDCForGlobal fill it and the arrow routines read it; methods
    ''' that take a parameter named FontDC see that parameter instead of this field.
    ''' </summary>
    Public Shared FontDC(3, 2) As Double
    Public Shared Flipped As Integer
    Public Shared XCurrent As Double
    Public Shared YCurrent As Double
    Public Shared AvgLength As Double
    Public Shared CharsPerElem As Integer

    ''' <summary>
    ''' Every entry ends with the group 923 and then 000. The 923 move leaves the pen at 9 × 0.5 =
    ''' 4.5 grid cells along the baseline, and the drawing routine starts the next character from
    ''' that point, so 923 sets the advance width.
    ''' </summary>
    Public Shared Sub InitializeStickFonts()

        ' Entry 1 holds only the advance move and the end marker, so it draws nothing; it is also
        ' the fallback for characters outside the table's range.
        StickFont(1) = "923 000"

        StickFont(2) = "323 422 343 442 462 572 482 382 272 362 342 923 000"

        StickFont(3) = "383 272 262 162 172 272 683 572 562 462 472 572 923 000"

        StickFont(4) = "033 272 673 432 643 042 063 662 923 000"

        StickFont(5) = "133 532 642 552 152 062 172 572 383 322 923 000"

        StickFont(6) = "163 262 372 282 182 072 162 573 132 423 522 632 542 442 332 422 923 000"

        StickFont(7) = "623 172 282 482 472 052 032 122 422 532 632 923 000"

        StickFont(8) = "483 372 362 262 272 372 923 000"

        StickFont(9) = "683 472 252 232 412 602 923 000"

        StickFont(10) = "283 472 652 632 412 203 923 000"

        StickFont(11) = "333 372 563 142 053 652 543 162 923 000"

        StickFont(12) = "333 372 053 652 923 000"

        StickFont(13) = "213 322 332 232 222 322 923 000"

        StickFont(14) = "053 652 923 000"

        StickFont(15) = "223 322 332 232 222 923 000"

        StickFont(16) = "682 923 000"

        StickFont(17) = "123 522 632 672 582 182 072 032 122 133 572 923 000"

        StickFont(18) = "223 622 423 482 262 923 000"

        StickFont(19) = "173 282 582 672 662 032 022 622 923 000"

        StickFont(20) = "033 122 522 632 642 552 352 553 662 672 582 282 172 923 000"

        StickFont(21) = "423 622 523 582 042 642 923 000"

        StickFont(22) = "033 122 522 632 642 552 152 182 582 923 000"

        StickFont(23) = "583 262 152 042 032 122 522 632 642 552 152 923 000"

        StickFont(24) = "023 682 182 072 923 000"

        StickFont(25) = "123 522 632 642 452 252 162 172 282 482 572 562 452 253 042 032 122 923 000"

        StickFont(26) = "023 442 662 672 582 182 072 062 152 552 923 000"

        StickFont(27) = "223 322 332 232 222 253 352 362 262 252 923 000"

        StickFont(28) = "213 322 332 232 222 322 253 352 362 262 252 923 000"

        StickFont(29) = "533 152 572 923 000"

        StickFont(30) = "143 542 563 162 923 000"

        StickFont(31) = "043 452 062 352 042 923 000"

        StickFont(32) = "223 322 243 342 352 562 572 482 182 072 923 000"

        StickFont(33) = "553 542 342 352 552 662 572 272 062 032 222 522 632 923 000"

        StickFont(34) = "052 382 652 622 043 642 923 000"

        StickFont(35) = "082 482 572 562 452 552 642 632 522 022 053 452 923 000"

        StickFont(36) = "573 482 182 072 032 122 522 632 923 000"

        StickFont(37) = "082 582 672 632 522 022 923 000"

        StickFont(38) = "082 582 353 052 023 622 923 000"

        StickFont(39) = "082 682 453 052 923 000"

        StickFont(40) = "353 552 642 632 522 122 032 072 182 482 572 923 000"

        StickFont(41) = "082 053 652 683 622 923 000"

        StickFont(42) = "123 522 323 382 183 582 923 000"

        StickFont(43) = "033 122 422 532 582 383 682 923 000"

        StickFont(44) = "082 053 352 683 352 622 923 000"

        StickFont(45) = "083 022 622 923 000"

        StickFont(46) = "082 352 682 622 923 000"

        StickFont(47) = "082 622 682 582 923 000"

        StickFont(48) = "033 072 182 582 672 632 522 122 032 923 000"

        StickFont(49) = "082 582 672 662 552 052 923 000"

        StickFont(50) = "033 072 182 582 672 632 522 122 032 343 432 622 923 000"

        StickFont(51) = "082 582 672 662 552 052 453 442 622 923 000"

        StickFont(52) = "033 122 522 632 642 552 152 062 072 182 482 572 923 000"

        StickFont(53) = "323 382 083 682 923 000"

        StickFont(54) = "083 032 122 522 632 682 923 000"

        StickFont(55) = "083 052 322 652 682 923 000"

        StickFont(56) = "083 022 352 622 682 923 000"

        StickFont(57) = "682 083 622 923 000"

        StickFont(58) = "323 352 082 683 352 923 000"

        StickFont(59) = "083 682 022 622 253 452 923 000"

        StickFont(60) = "423 222 282 482 923 000"

        StickFont(61) = "083 622 923 000"

        StickFont(62) = "223 422 482 282 923 000"

        StickFont(63) = "153 372 552 923 000"

        StickFont(64) = "013 612 923 000"

        StickFont(65) = "453 362 372 272 262 362 923 000"

        StickFont(66) = "623 532 422 122 032 042 152 452 542 652 543 532 923 000"

        StickFont(67) = "072 043 252 552 642 632 522 122 032 923 000"

        StickFont(68) = "553 152 042 032 122 522 632 923 000"

        StickFont(69) = "623 672 643 452 152 042 032 122 522 632 923 000"

        StickFont(70) = "623 122 032 042 262 462 642 042 923 000"

        StickFont(71) = "223 262 372 472 562 143 342 923 000"

        StickFont(72) = "103 402 512 542 652 543 452 152 042 032 122 422 532 923 000"

        StickFont(73) = "072 043 252 552 642 622 923 000"

        StickFont(74) = "373 472 353 322 422 923 000"

        StickFont(75) = "373 472 453 402 202 923 000"

        StickFont(76) = "072 043 442 552 443 622 923 000"

        StickFont(77) = "273 222 422 923 000"

        StickFont(78) = "052 152 332 552 652 622 923 000"

        StickFont(79) = "052 043 252 552 642 622 923 000"

        StickFont(80) = "123 032 042 152 552 642 632 522 122 923 000"

        StickFont(81) = "002 023 052 043 252 552 642 632 522 222 032 923 000"

        StickFont(82) = "653 642 452 152 042 032 122 522 632 643 602 702 923 000"

        StickFont(83) = "052 043 252 552 642 923 000"

        StickFont(84) = "522 632 542 242 152 362 562 923 000"

        StickFont(85) = "423 322 372 263 562 923 000"

        StickFont(86) = "053 032 122 422 522 552 533 622 923 000"

        StickFont(87) = "053 222 552 652 923 000"

        StickFont(88) = "052 023 122 342 522 622 652 923 000"

        StickFont(89) = "122 342 552 652 053 152 342 522 622 923 000"

        StickFont(90) = "053 032 122 422 632 652 633 602 402 923 000"

        StickFont(91) = "652 052 023 622 923 000"

        StickFont(92) = "483 372 362 252 342 332 422 923 000"

        StickFont(93) = "323 342 363 382 923 000"

        StickFont(94) = "223 332 342 452 362 372 282 923 000"

        StickFont(95) = "073 182 282 462 562 672 923 000"

        StickFont(96) = "123 152 052 382 652 552 522 122 923 000"

    End Sub

    ''' <summary>
    ''' Symbol digits are read as grid cells plus 0.5, each cell being a sixth of the symbol height;
    ''' the trailing comments name the shape each entry draws.
    ''' </summary>
    Public Shared Sub InitializeStickSymbols()
        StickSymbol(1) = "443 062 342 022 442 923 000" ' Square
        StickSymbol(2) = "443 062 342 022 442 343 052 142 032 342 052 923 000" ' Circle
        StickSymbol(3) = "463 422 243 642 923 000" ' Triangle
        StickSymbol(4) = "043 142 152 372 572 752 732 512 312 132 142 923 000" ' Diamond
        StickSymbol(5) = "043 442 062 923 000" ' Two-Way Hinge
        StickSymbol(6) = "443 462 842 422 442 923 000" ' Two-Way ( L)
        StickSymbol(7) = "143 742 473 412 923 000" ' Two-Way (V )

        StickSymbol(11) = "443 542 552 632 642 742 753 732 923 000" ' Pin/Roller
        StickSymbol(12) = "443 542 532 732 752 552 542 653 632 743 842 853 832 923 000" ' Closed-to-Open Gap
        StickSymbol(13) = "443 642 553 642 532 663 752 732 622 743 842 853 832 923 000" ' Open-to-Open Gap
        StickSymbol(14) = "443 642 553 752 533 732 743 842 653 632 753 732 853 832 923 000" ' Closed-to-Closed Gap
        StickSymbol(15) = "443 542 553 532 732 742 643 652 852 842 923 000" ' Open-to-Closed Gap
        StickSymbol(16) = "443 542 552 632 732 643 842 853 832 653 752 923 000" ' One-to-Full Slack

        StickSymbol(21) = "343 352 432 452 532 542 923 000" ' Tension +
        StickSymbol(22) = "353 552 532 332 352 453 432 923 000" ' Tension - (L)
        StickSymbol(23) = "353 442 332 343 442 463 552 532 422 923 000" ' Tension - (U)
        StickSymbol(24) = "353 552 532 332 343 442 453 432 923 000" ' Tension - (L)
        StickSymbol(25) = "333 352 432 452 553 532 923 000" ' Tension Only ( /)
        StickSymbol(26) = "353 332 532 542 443 452 652 632 923 000" ' Tension Only (\)

        StickSymbol(31) = "453 432 343 542 353 532 553 332 923 000" ' Compression +
        StickSymbol(32) = "443 142 163 122 923 000" ' Compression - (L)
        StickSymbol(33) = "443 162 122 442 923 000" ' Compression - (U)
        StickSymbol(34) = "443 242 253 232 163 122 923 000" ' Compression - (L)
        StickSymbol(35) = "163 122 153 262 362 452 432 322 222 132 923 000" ' Compression Only ( /)

        StickSymbol(41) = "113 172 713 772 143 742 923 000" 'Damper
        StickSymbol(42) = "173 772 712 112 172 923 000" ' Rotary Damper
        StickSymbol(43) = "153 372 572 752 732 512 312 132 152 923 000" ' Rotational Spring
        StickSymbol(44) = "153 372 572 752 732 512 312 132 152 113 772 173 712 923 000" ' Torsional Damper

    End Sub


    ''' <summary>
    ''' Turns the point-size limits into model units and scales the text and symbol sizes from
    ''' AvgLength. The results come back through the ByRef PersFontSize and PersSymSize arguments,
    ''' and the AvgLength and CharsPerElem parameters hide the shared fields of the same names.
    ''' </summary>
    Public Shared Sub CalFontsize(ByRef AvgLength As Double, ByRef CharsPerElem As Integer, ByRef MaxFont As Integer, ByRef MinFont As Integer, ByRef TwipsPerUnit As Double, ByRef PersFontSize As Double, ByRef PersSymSize As Double)

        Dim MaxFontSize As Double
        Dim MinFontSize As Double
        ' Points times 20 gives twips, and dividing by TwipsPerUnit gives model units; for
        ' example, MaxFont 12 and TwipsPerUnit 100 give 240 / 100 = 2.4.
        MaxFontSize = (MaxFont * 20) / TwipsPerUnit
        MinFontSize = (MinFont * 20) / TwipsPerUnit

        ' Text size is 6.6% of AvgLength, held between the two limits; AvgLength 50 gives 3.3,
        ' which a 2.4 maximum cuts down to 2.4.
        PersFontSize = AvgLength * 0.066
        If PersFontSize > MaxFontSize Then
            PersFontSize = MaxFontSize
        End If
        If PersFontSize < MinFontSize Then
            PersFontSize = MinFontSize
        End If

        ' limit the symbol size
        PersSymSize = AvgLength * 0.03
        ' The symbol size has only an upper bound and no MinFontSize floor, so a short AvgLength
        ' can give a symbol smaller than the smallest text.
        If PersSymSize > MaxFontSize Then
            PersSymSize = MaxFontSize
        End If
    End Sub

    ''' <summary>
    ''' Right-aligns xx in a field nchar wide, choosing fixed decimals, a whole number or scientific
    ''' form from the size of the value. With nchar 10, NDEC 2 and NsigFig 3, the value 12.5 gives "
    ''' 12.50", 0.5 gives " 5.000E-01", and -2000000 gives "  -2000000".
    ''' </summary>
    Public Shared Function FloatNum(ByRef ZeroTol As Double, ByRef xx As Double, ByRef nchar As Integer, ByRef NDEC As Integer, Optional ByRef NsigFig As Integer = 3) As String

        Dim small As Double, Big As Double, BigNoExpo As Double, FF As String, LF As Integer, mode_Renamed As Integer, FMT As String, i As Integer
        Dim Temp As String, Ls As Integer, Blank As String, Num As Double

        Num = xx

        ' Values within ZeroTol of zero become exactly 0, which keeps them in decimal form instead
        ' of tiny scientific form.
        If Math.Abs(Num) < ZeroTol Then Num = 0

        ' With nchar 10, NDEC 2 and NsigFig 3: small = 10^0 = 1, Big = 10^8 - 1 = 99999999, and
        ' BigNoExpo = Big / 1000 ≈ 99999.999.
        small = 10.0 ^ (NsigFig - NDEC - 1)
        Big = (10.0 ^ (nchar - 2)) - 1
        BigNoExpo = Big / 10.0 ^ (NDEC + 1)
        ' A value that is not negative needs no sign character, so it may keep one more whole
        ' digit before the decimal form gives way.
        If Num >= 0 Then BigNoExpo = BigNoExpo * 10
        mode_Renamed = 1
        ' The tests run in order and the later ones win, so a nonzero value below small, or any
        ' value at or above Big, ends in scientific form, and values between BigNoExpo and Big
        ' drop their decimals.
        If (Math.Abs(Num) < small) And (Math.Abs(Num) <> 0) Then mode_Renamed = 3
        If (Math.Abs(Num) > BigNoExpo) And (Math.Abs(Num) < Big) Then mode_Renamed = 2
        If Math.Abs(Num) >= Big Then mode_Renamed = 3
        Select Case mode_Renamed
            Case 1 ' Decimal Format
                FMT = "0."
                For i = 1 To NDEC
                    FMT = FMT & "0"
                Next i
                Temp = VB6.Format(Num, FMT)
            Case 2 ' Longest Format
                FMT = "0"
                Temp = VB6.Format(Num, FMT)
            Case 3 ' Scientific Format
                ' Keep at least 3 digits after the point, but no more than nchar - 7, so that
                ' sign, leading digit, point and "E+00" still fit; nchar 10 gives exactly 3.
                LF = NsigFig - 1
                If LF < 3 Then LF = 3
                If LF > nchar - 7 Then LF = nchar - 7
                If LF < 0 Then LF = 0
                FMT = "0."
                For i = 1 To LF
                    FMT = FMT & "0"
                Next i
                FMT = FMT & "E+00"
                Temp = VB6.Format(Num, FMT)
        End Select

        Ls = Len(Temp)
        ' A result wider than the field is replaced by nchar asterisks; anything narrower is
        ' padded on the left with spaces.
        If Ls > nchar Then
            LF = nchar
            Blank = ""
            For i = 1 To LF
                Blank = Blank & "*"
            Next i
        Else
            LF = nchar - Ls
            Blank = ""
            For i = 1 To LF
                Blank = Blank & " "
            Next i
        End If
        FF = Blank & Temp
        FloatNum = FF

    End Function


    Public Shared Sub DrawPersStickFont(ByRef pw As Integer, ByRef msg As String, ByRef xx As Double, ByRef yy As Double, ByRef zz As Double, ByRef FontDC(,) As Double, ByRef CHeight As Double, ByRef Angle As Double, ByRef Align As String, ByRef c As Integer)
    End Sub


    ''' <summary>
    ''' Maps the local text point (x, y) to 3D as the anchor (xx, yy, zz) plus x times FontDC column
    ''' 1 plus y times column 2. It then passes that point through c2D.SetProjectedCoor into X3D and
    ''' Y3D, or copies it there when isProjected is set.
    ''' </summary>
    Public Shared Sub PerspStickFont(ByVal ipw As Integer, ByRef X3D As Double, ByRef Y3D As Double, ByRef x As Double, ByRef Y As Double, ByRef xx As Double, ByRef yy As Double, ByRef zz As Double, ByRef FontDC(,) As Double, _
        ByVal ws As DorveVo.SAP2000Form.WINDOWSTATEARRAY, Optional ByVal isProjected As Boolean = False)

        Dim XT As Double, YT As Double, ZT As Double, eldum As Double, ZP As Double

        XT = xx + FontDC(1, 1) * x + FontDC(1, 2) * Y
        YT = yy + FontDC(2, 1) * x + FontDC(2, 2) * Y
        ZT = zz + FontDC(3, 1) * x + FontDC(3, 2) * Y

        If Not isProjected Then
            c2D.SetProjectedCoor(ipw, XT, YT, ZT, X3D, Y3D, ZP, eldum, ws)
        Else
            X3D = XT
            Y3D = YT
        End If

        Exit Sub

    End Sub

    Public Shared Sub DXPerspStickFont(ByRef X3D As Double, ByRef Y3D As Double, ByRef x As Double, ByRef Y As Double, ByRef xx As Double, ByRef yy As Double, ByRef zz As Double, ByRef FontDC(,) As Double)
        Dim XT As Double, YT As Double, ZT As Double

        XT = xx + FontDC(1, 1) * x + FontDC(1, 2) * Y
        YT = yy + FontDC(2, 1) * x + FontDC(2, 2) * Y
        ZT = zz + FontDC(3, 1) * x + FontDC(3, 2) * Y

    End Sub

    ''' <summary>
    ''' Draws the strokes of StickSymbol(SymbolNumber) around the anchor, in the plane given by
    ''' FontDC, scaled by CHeight and turned by Angle in degrees. Draw groups become DrawLine calls
    ''' from the previous point to the new one; move groups only shift that start point.
    ''' </summary>
    Public Shared Sub DXDrawPersStickSymbol(ByRef ipw As Integer, ByRef SymbolNumber As Integer, ByVal xx As Double, ByVal yy As Double, ByVal zz As Double, ByRef FontDC(,) As Double, ByRef CHeight As Double, ByRef Angle As Double, ByRef c As Integer, ByVal DoingSelection As Boolean, _
        ByRef IsArch As Boolean, ByVal ws As SAP2000Form.WINDOWSTATEARRAY, Optional ByVal IsProjected As Boolean = False)

        ' Nothing is drawn while a selection pass is running.
        If DoingSelection Then Exit Sub

        Dim childForm As ChildForm
        Dim a() As Byte, z1 As Integer, d() As Byte

        ' Without a child form for the window index there is no DrawObjectModel to draw with.
        childForm = xMdi.GetChildForm(ipw)
        If childForm Is Nothing Then Exit Sub

        Dim dum2 As Double, Delta As Double, Delta1 As Double, XT2 As Double, XT As Double, YT2 As Double, YT As Double, ZT2 As Double, ZT As Double
        Dim z2 As Integer, bRemainder() As Byte, j As Integer, k1 As Integer, l As Integer, v As Double
        Dim AngleRad As Double
        Dim z3 As Integer, cRemainder() As Byte, zRest As Integer
        Dim dum1 As Double, dum3 As Double, MinorCharNumber As Integer
        Dim Xa1 As Double, Ya1 As Double, Xa3 As Double, Ya3 As Double, px As Double, py As Double
        Dim Ppx As Double, Ppy As Double
        Dim xa() As Double, Ya() As Double, ja_Array() As Double
        Dim X2D1 As Double, Y2D1 As Double, Z2D1 As Double, X2D2 As Double, Y2D2 As Double, Z2D2 As Double, eldum As Double

        AngleRad = Angle * Math.PI / 180

        ' One grid cell is CHeight / 6, and Delta spans 9 cells, which is the width of the digit
        ' grid.
        Delta1 = CHeight / 6
        Delta = (CHeight * 9) / 6

        dum1 = Math.Sin(AngleRad)
        dum2 = Math.Cos(AngleRad)
        Xa1 = 0

        ' Offsets the grid by half its span so that its centre sits on the anchor. At Angle 0 the
        ' corner is (-0.75·CHeight, -0.75·CHeight), and a group with digits 4 and 4 lands at (4 +
        ' 0.5) × CHeight / 6 - 0.75·CHeight = 0, on the anchor itself.
        Ya1 = -Delta / 2
        px = Delta / 2
        Xa3 = Xa1 + px * dum2
        Ya3 = Ya1 + px * dum1
        Xa1 = Xa1 - px * dum2
        Ya1 = Ya1 - px * dum1

        PerspStickFont(ipw, Ppx, Ppy, Xa1, Ya1, xx, yy, zz, FontDC, ws, IsProjected)
        ' The grid corner in 3D is where the pen starts, so a draw group at the start of an entry
        ' strokes from that corner.
        XT = xx + FontDC(1, 1) * Xa1 + FontDC(1, 2) * Ya1
        YT = yy + FontDC(2, 1) * Xa1 + FontDC(2, 2) * Ya1
        ZT = zz + FontDC(3, 1) * Xa1 + FontDC(3, 2) * Ya1

        z1 = CInt(Int(c / 65536))
        zRest = CInt(c - z1 * 65536.0)
        z2 = CInt(Int(zRest / 256))
        zRest = zRest - z2 * 256
        z3 = zRest

        Select Case SymbolNumber
            Case 33
                MinorCharNumber = 5
                ReDim a(5), cRemainder(5), d(5), bRemainder(5), xa(5), Ya(5)
            Case 35
                MinorCharNumber = 11
                ReDim a(11), cRemainder(11), d(11), bRemainder(11), xa(11), Ya(11), ja_Array(11)
            Case 32
                MinorCharNumber = 20
                ReDim a(20), cRemainder(20), d(20), bRemainder(20), xa(20), Ya(20), ja_Array(20)
            Case Else
                MinorCharNumber = 20
                ReDim a(20), cRemainder(20), d(20), bRemainder(20), xa(20), Ya(20), ja_Array(20)
        End Select

        ' Reads at most 20 four-character groups; group j starts at character 4j - 3, and pen code
        ' 0 ends the entry early.
        For j = 1 To 20

            k1 = 4 * j - 3
            ' Symbol 32 reads its strokes from inline strings instead of the StickSymbol table.
            If SymbolNumber = 32 Then
                l = Asc(Mid("443 342 362 162 122 322 342 923 000", k1 + 2, 1)) - 48
                If l = 0 Then Exit For
                px = Asc(Mid("443 342 362 162 122 322 343 923 000", k1, 1)) - 48 + 0.5
                py = Asc(Mid("443 342 362 162 122 322 343 923 000", k1 + 1, 1)) - 48 + 0.5
            Else
                l = Asc(Mid(StickSymbol(SymbolNumber), k1 + 2, 1)) - 48
                If l = 0 Then Exit For
                ' The character code minus 48 turns a digit into its value, and adding 0.5 moves
                ' to the centre of a grid cell.
                px = Asc(Mid(StickSymbol(SymbolNumber), k1, 1)) - 48 + 0.5
                py = Asc(Mid(StickSymbol(SymbolNumber), k1 + 1, 1)) - 48 + 0.5
            End If

            ' Rotates the grid point about the grid origin by Angle through polar form. Since px
            ' is always at least 0.5 here, Atan(py / px) gives the right angle without any
            ' quadrant fix.
            If Angle <> 0 Then
                If (px = 0) Then
                    v = py
                    dum3 = Math.PI / 2
                Else
                    v = Math.Sqrt(px * px + py * py)
                    dum3 = Math.Atan(py / px)
                End If
                px = v * Math.Cos(AngleRad + dum3)
                py = v * Math.Sin(AngleRad + dum3)
            End If

            ' Scales the rotated cell coordinates to model units and offsets them from the grid
            ' corner.
            px = Xa1 + Delta1 * px
            py = Ya1 + Delta1 * py

            PerspStickFont(ipw, Ppx, Ppy, px, py, xx, yy, zz, FontDC, ws, False)

            XT2 = xx + FontDC(1, 1) * px + FontDC(1, 2) * py
            YT2 = yy + FontDC(2, 1) * px + FontDC(2, 2) * py
            ZT2 = zz + FontDC(3, 1) * px + FontDC(3, 2) * py

            ' Only pen code 2 draws a segment; code 3 changes nothing but the start point carried
            ' forward below.
            If l = 2 Then
                ' In Orthoview 4 both ends pass through c2D.SetProjectedCoor first, unless
                ' IsProjected says they are already 2D; in any other view the 3D ends go straight
                ' to DrawLine.
                If ws.Display.Orthoview = 4 Then
                    If Not IsProjected Then
                        c2D.SetProjectedCoor(ipw, XT, YT, ZT, X2D1, Y2D1, Z2D1, eldum, ws)
                        c2D.SetProjectedCoor(ipw, XT2, YT2, ZT2, X2D2, Y2D2, Z2D2, eldum, ws)
                    Else
                        X2D1 = XT
                        Y2D1 = YT
                        Z2D1 = ZT
                        X2D2 = XT2
                        Y2D2 = YT2
                        Z2D2 = ZT2
                    End If
                    childForm.DrawObjectModel.DrawLine(ipw, X2D1, Y2D1, Z2D1, X2D2, Y2D2, Z2D2, c, 1, 1.0F, 0)
                Else
                    childForm.DrawObjectModel.DrawLine(ipw, XT, YT, ZT, XT2, YT2, ZT2, c, 1, 1.0F, 0)
                End If
            End If

            ' This end point becomes the start of the next segment, which is how a run of draw
            ' groups forms a connected polyline.
            XT = XT2
            YT = YT2
            ZT = ZT2

            xa(j) = xx
            Ya(j) = yy

            a(j) = 128
            cRemainder(j) = CByte(z3)
            bRemainder(j) = CByte(z2)
            d(j) = CByte(z1)
        Next j
        Xa1 = px
        Ya1 = py

    End Sub

    Public Shared Sub DrawPersStickSymbol(ByRef pw As Integer, ByRef SymbolNumber As Integer, ByRef xx As Double, ByRef yy As Double, ByRef zz As Double, ByRef FontDC(,) As Double, ByRef CHeight As Double, ByRef Angle As Double, ByRef c As Integer, Optional ByRef IsArch As Boolean = False, Optional ByVal is3D As Boolean = False)
    End Sub


    ''' <summary>
    ''' Draws msg in stroke font in the FontDC plane at the anchor, with character height CHeight,
    ''' Angle in degrees and Align "C", "R" or anything else for left alignment. Each character is
    ''' traced from StickFont the same way symbols are, and each character starts where the previous
    ''' one's final move left the pen.
    ''' </summary>
    Public Shared Sub DXDrawPersStickFontOrtho(ByRef ipw As Integer, ByRef msg As String, ByRef xx As Double, ByRef yy As Double, ByRef zz As Double, ByRef FontDC(,) As Double, ByRef CHeight As Double, ByRef Angle As Double, ByRef Align As String, ByRef c As Integer,
    ByVal ws As SAP2000Form.WINDOWSTATEARRAY, Optional ByVal is3D As Boolean = False)

        Dim childForm As ChildForm
        Dim i As Integer, j As Integer, dum3 As Double, Dum1 As Double, XT As Double, YT As Double, ZT As Double
        Dim XT2 As Double, YT2 As Double, ZT2 As Double
        Dim v As Double, xa As Double, Ya As Double, ZT1 As Double, Xa1 As Double, Len_msg_Array As Double
        Dim Ppx As Double, Ppy As Double, AngleRad As Double
        Dim d As Double, Delta1 As Double, dum4 As Double, Delta As Double, ja_Array As Double
        Dim charNumber As Integer, nposition As Integer, LastChar As Integer
        Dim X2D1 As Double, Y2D1 As Double, Z2D1 As Double, X2D2 As Double, Y2D2 As Double, Z2D2 As Double, eldum As Double

        childForm = xMdi.GetChildForm(ipw)
        If childForm Is Nothing Then Exit Sub

        PerspStickFont(ipw, Ppx, Ppy, xa, Ya, xx, yy, zz, FontDC, ws, False)

        ' An empty message draws nothing.
        Len_msg_Array = Len(msg)
        If Len_msg_Array = 0 Then Exit Sub

        AngleRad = Angle * Math.PI / 180
        Delta1 = CHeight / 6
        ' Delta = 0.75·CHeight = 4.5 grid cells, which equals the 923 advance in every font entry,
        ' so the alignment width matches the real spacing of the characters.
        Delta = (CHeight * 0.5 * 9) / 6

        dum4 = Math.Sin(AngleRad)
        Dum1 = Math.Cos(AngleRad)

        xa = 0
        Ya = 0

        ' Centre alignment steps the start back by half the text length along Angle; for 4
        ' characters at CHeight 2, Delta is 1.5, so the start moves 3 units back.
        If Align = "C" Then

            d = (Len_msg_Array * Delta) / 2

            Xa1 = xa + d * Dum1
            ZT1 = Ya + d * dum4
            xa = xa - d * Dum1
            Ya = Ya - d * dum4
        ElseIf Align = "R" Then
            d = Len_msg_Array * Delta
            Xa1 = xa
            ZT1 = Ya
            xa = xa - d * Dum1
            Ya = Ya - d * dum4
        Else
            d = Len_msg_Array * Delta
            Xa1 = xa + d * Dum1
            ZT1 = Ya + d * dum4
        End If

        PerspStickFont(ipw, Ppx, Ppy, xa, Ya, xx, yy, zz, FontDC, ws, False)

        ' The first start point is the aligned text origin mapped to 3D.
        XT = xx + FontDC(1, 1) * xa + FontDC(1, 2) * Ya
        YT = yy + FontDC(2, 1) * xa + FontDC(2, 2) * Ya
        ZT = zz + FontDC(3, 1) * xa + FontDC(3, 2) * Ya
        For i = 1 To Len(msg)
            ' Only characters with codes 32..127 map to entries 1..96. Any other character is
            ' drawn as entry 1, a blank space.
            charNumber = Asc(Mid(msg, i, 1)) - 31
            If charNumber < 1 Or charNumber > 96 Then charNumber = 1
            ' Reads up to 20 groups per character and stops at pen code 0.
            For j = 1 To 20
                nposition = 4 * j - 3
                LastChar = Asc(Mid(StickFont(charNumber), nposition + 2, 1)) - 48
                If LastChar = 0 Then Exit For
                ' x digits become 0 to 4.5 cells in half-cell steps; y digits minus 2 become -2 to
                ' 7, so digit 2 is the baseline and the lower digits reach below it.
                d = (Asc(Mid(StickFont(charNumber), nposition, 1)) - 48) * 0.5
                ja_Array = Asc(Mid(StickFont(charNumber), nposition + 1, 1)) - 48 - 2
                ' Since d is never negative, Atan(ja_Array / d) gives the correct angle, and d = 0
                ' is treated as straight up along local y.
                If Angle <> 0 Then
                    If (d = 0) Then
                        v = ja_Array
                        dum3 = Math.PI / 2
                    Else
                        v = Math.Sqrt(d * d + ja_Array * ja_Array)
                        dum3 = Math.Atan(ja_Array / d)
                    End If
                    d = v * Math.Cos(AngleRad + dum3)
                    ja_Array = v * Math.Sin(AngleRad + dum3)
                End If
                ' Offsets the rotated point from the current character origin, in units of CHeight
                ' / 6.
                d = xa + Delta1 * d
                ja_Array = Ya + Delta1 * ja_Array

                PerspStickFont(ipw, Ppx, Ppy, d, ja_Array, xx, yy, zz, FontDC, ws, False)

                XT2 = xx + FontDC(1, 1) * d + FontDC(1, 2) * ja_Array
                YT2 = yy + FontDC(2, 1) * d + FontDC(2, 2) * ja_Array
                ZT2 = zz + FontDC(3, 1) * d + FontDC(3, 2) * ja_Array

                ' Pen code 2 strokes from the carried point; because the pen begins each character
                ' at its origin, a draw group at the start of an entry strokes from that origin.
                If LastChar = 2 Then

                    ' Orthoview 4 always projects both ends here, since this routine has no
                    ' already-projected option.
                    If ws.Display.Orthoview = 4 Then
                        c2D.SetProjectedCoor(ipw, XT, YT, ZT, X2D1, Y2D1, Z2D1, eldum, ws)
                        c2D.SetProjectedCoor(ipw, XT2, YT2, ZT2, X2D2, Y2D2, Z2D2, eldum, ws)
                        childForm.DrawObjectModel.DrawLine(ipw, X2D1, Y2D1, Z2D1, X2D2, Y2D2, Z2D2, c, 1, 1.0F, 0)
                    Else
                        childForm.DrawObjectModel.DrawLine(ipw, XT, YT, ZT, XT2, YT2, ZT2, c, 1, 1.0F, 0)
                    End If

                End If

                XT = XT2
                YT = YT2
                ZT = ZT2

            Next j
            ' The last group read is the 923 move, so its point becomes the next character's
            ' origin, 4.5 cells further along the rotated baseline.
            xa = d
            Ya = ja_Array
        Next i

    End Sub


    Public Shared Sub DrawPersStickFontOrtho(ByRef pw As Integer, ByRef msg As String, ByRef xx As Double, ByRef yy As Double, ByRef zz As Double, ByRef FontDC(,) As Double, ByRef CHeight As Double, ByRef Angle As Double, ByRef Align As String, ByRef c As Integer, Optional ByVal is3D As Boolean = False)
    End Sub


    Public Shared Function FontDCPerspective(ByRef i As Integer, ByRef x1 As Double, ByRef y1 As Double, ByRef z1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef z2 As Double) As Boolean

    End Function

    Public Shared Sub DrawStringonLine(ByVal i As Integer, ByVal Info As String, ByVal X3DI As Double, ByVal Y3DI As Double, ByVal hi As Double, ByVal X3DJ As Double, ByVal Y3DJ As Double, ByVal hj As Double, ByVal align1 As String, ByVal align2 As String, ByVal Color As Integer)

    End Sub
    ''' <summary>
    ''' Fills the shared FontDC from two columns of the axis matrix t; the absolute value of i1 or
    ''' i2 picks the column and a negative sign flips it. For example, i1 = -2 and i2 = 3 make
    ''' column 1 the negated t(·,2) and column 2 equal to t(·,3).
    ''' </summary>
    Public Shared Sub FontDCFromEl(ByRef t As Double(,), ByRef i1 As Integer, ByRef i2 As Integer)
        Dim a1 As Double, a2 As Double, s1 As Double, s2 As Double

        s1 = 1
        s2 = 1
        If i1 < 0 Then s1 = -s1
        If i2 < 0 Then s2 = -s2
        a1 = Math.Abs(i1)
        a2 = Math.Abs(i2)
        FontDC(1, 1) = t(1, a1) * s1
        FontDC(2, 1) = t(2, a1) * s1
        FontDC(3, 1) = t(3, a1) * s1
        FontDC(1, 2) = t(1, a2) * s2
        FontDC(2, 2) = t(2, a2) * s2
        FontDC(3, 2) = t(3, a2) * s2

    End Sub


    ''' <summary>
    ''' Repeats Symbol along the 2D segment from (xa, Ya) to (xb, Yb) by calling DrawPersStickSymbol
    ''' at evenly spaced points.
    ''' </summary>
    Public Shared Sub DrawContinuousSymbol(ByRef i As Integer, ByRef Symbol As Integer, ByRef xa As Double, ByRef Ya As Double, ByRef xb As Double, ByRef Yb As Double, ByRef FontDC(,) As Double, ByRef size As Double, ByRef Color As Integer)
        Dim dx As Double, dy As Double, xx As Double, yy As Double, symsize As Double, OBJANG As Double
        Dim s As Double, c As Double, d As Double, AL_Renamed As Double

        dx = xb - xa
        dy = Yb - Ya
        ' OBJANG holds the segment length, not an angle.
        OBJANG = Math.Sqrt(dx * dx + dy * dy)
        ' A segment of almost zero length gets a single symbol at its start.
        If OBJANG < (0.000001) Then
            DrawPersStickSymbol(i, Symbol, xa, Ya, 0, FontDC, size, 0, Color, False, False)
            Exit Sub
        End If
        AL_Renamed = xMath.Atn3(dy, dx)
        c = Math.Cos(AL_Renamed)
        s = Math.Sin(AL_Renamed)
        ' The spacing is twice the size but at least a tenth of the length, which keeps the count
        ' near 11 or fewer.
        symsize = 2 * size
        If symsize < OBJANG / 10 Then symsize = OBJANG / 10
        xx = xa
        yy = Ya
        d = 0
        ' Length 10 and size 0.2 give a step of max(0.4, 1.0) = 1.0, so symbols land at d = 0, 1,
        ' …, 10, the last one on the end point; the loop exits only once d passes the length.
        Do
            DrawPersStickSymbol(i, Symbol, xx, yy, 0, FontDC, size, 0, Color, False, False)
            d = d + symsize
            xx = xx + symsize * c
            yy = yy + symsize * s
            If d > OBJANG Then Exit Do
        Loop
        Exit Sub


    End Sub

    Public Shared Function FontDCFromView(ByRef i As Integer, ByRef AxisOne As Integer) As Boolean

    End Function


    Public Shared Sub DrawFromArrowWithSize(ByRef pw As Integer, ByRef AL As Double, ByRef xx As Double, ByRef yy As Double, ByRef zz As Double, ByRef Color As Integer, ByRef Force As Double, ByRef Symbol As Integer, ByRef PrintValue As Boolean, ByVal TextColor As Integer)


    End Sub
    ''' <summary>
    ''' Puts the cross product of fc's two columns, as computed by xMath.CrossProduct, into column
    ''' 2, which gives a plane holding the same first axis turned about it. Because fc is an array,
    ''' the caller's own matrix is changed, and that same array is returned.
    ''' </summary>
    Private Shared Function PerpendicularVector(ByVal fc As Double(,)) As Double(,)
        Dim Axis1(3) As Double
        Dim Axis2(3) As Double
        Dim Evect(3) As Double

        Axis1(1) = fc(1, 1)
        Axis1(2) = fc(2, 1)
        Axis1(3) = fc(3, 1)
        Axis2(1) = fc(1, 2)
        Axis2(2) = fc(2, 2)
        Axis2(3) = fc(3, 2)
        xMath.CrossProduct(Axis1, Axis2, Evect, 0.0000001)

        fc(1, 2) = Evect(1)
        fc(2, 2) = Evect(2)
        fc(3, 2) = Evect(3)

        Return fc

    End Function

    ''' <summary>
    ''' Draws a force arrow whose shaft runs from the point (xx, yy, zz) to a tail at distance AL
    ''' along FontDC column 1. The symbol is drawn at the tail twice, in the FontDC plane and in the
    ''' perpendicular plane, and Info may be written along the shaft.
    ''' </summary>
    Public Shared Sub DrawFromArrow(ByRef ipw As Integer, ByRef Force As Double, ByRef xx As Double, ByRef yy As Double, ByRef zz As Double, ByRef Color As Integer, ByRef Info As String, ByRef Symbol As Integer, ByRef PrintValue As Boolean, ByVal TextColor As Integer, _
                ByVal ws As SAP2000Form.WINDOWSTATEARRAY)

        Dim childForm As ChildForm
        Dim AL As Double
        Dim x1 As Double, x2 As Double, y1 As Double, y2 As Double, Z1 As Double, Z2 As Double, X3DN As Double, Y3DN As Double, ZN As Double
        Dim eldum1 As Double, eldum2 As Double

        childForm = xMdi.GetChildForm(ipw)
        If childForm Is Nothing Then Exit Sub

        ' Shaft length is 5 font units, and a negative Force puts the tail on the other side of
        ' the point.
        AL = 5 * childForm.PerFontDim
        If Force < 0 Then AL = -AL
        ' These lines use the shared FontDC field, so FontDCFromEl or FontDCForGlobal must set it
        ' first.
        x1 = xx + AL * FontDC(1, 1)
        y1 = yy + AL * FontDC(2, 1)
        Z1 = zz + AL * FontDC(3, 1)

        ' A negative Force gives a negative height here, which mirrors the symbol's grid through
        ' the tail point.
        DXDrawPersStickSymbol(ipw, Symbol, x1, y1, Z1, FontDC, AL / 3, 0, Color, False, False, ws, False)

        Dim PerpDC(3, 2) As Double
        ' PerpendicularVector writes into the shared FontDC, so after this call its column 2 holds
        ' the cross product for later readers as well.
        PerpDC = PerpendicularVector(FontDC)
        DXDrawPersStickSymbol(ipw, Symbol, x1, y1, Z1, PerpDC, AL / 3, 0, Color, False, False, ws, False)

        ' The symbol routine projects only in Orthoview 4, while the shaft is projected in any
        ' nonzero Orthoview; otherwise the 3D ends are copied so that the text call below gets the
        ' same end points either way.
        If ws.Display.Orthoview <> 0 Then
            c2D.SetProjectedCoor(ipw, x1, y1, Z1, x2, y2, Z2, eldum1, ws)
            c2D.SetProjectedCoor(ipw, xx, yy, zz, X3DN, Y3DN, ZN, eldum2, ws)
            childForm.DrawObjectModel.DrawLine(ipw, X3DN, Y3DN, ZN, x2, y2, Z2, Color, 1, 1.0F, 0)
        Else
            childForm.DrawObjectModel.DrawLine(ipw, xx, yy, zz, x1, y1, Z1, Color, 1, 1.0F, 0)
            x2 = x1
            y2 = y1
            Z2 = Z1
            X3DN = xx
            Y3DN = yy
            ZN = zz
        End If

        ' Without PrintValue only the arrow is drawn.
        If Not PrintValue Then Exit Sub

        childForm.DrawObjectModel.DrawText(Info, X3DN, Y3DN, ZN, x2, y2, Z2, childForm.PerFontDim, 0, TextColor, "L"c, "C"c)

    End Sub

    ''' <summary>
    ''' Same as DrawFromArrow, except the tail sits at distance AL behind the point along FontDC
    ''' column 1, and the symbols are drawn at the point itself, at the head of the shaft.
    ''' </summary>
    Public Shared Sub DrawToArrow(ByRef ipw As Integer, ByRef Force As Double, ByRef xx As Double, ByRef yy As Double, ByRef zz As Double, _
    ByRef Color As Integer, ByRef Info As String, ByRef Symbol As Integer, ByRef PrintValue As Boolean, ByVal TextColor As Integer, _
    ByVal ws As SAP2000Form.WINDOWSTATEARRAY)


        Dim childForm As ChildForm
        Dim AL As Double
        Dim x1 As Double, x2 As Double, y1 As Double, y2 As Double, Z1 As Double, Z2 As Double, X3DN As Double, Y3DN As Double, ZN As Double
        Dim eldum1 As Double, eldum2 As Double

        childForm = xMdi.GetChildForm(ipw)
        If childForm Is Nothing Then Exit Sub

        AL = 5 * childForm.PerFontDim
        If Force < 0 Then AL = -AL
        x1 = xx - AL * FontDC(1, 1)
        y1 = yy - AL * FontDC(2, 1)
        Z1 = zz - AL * FontDC(3, 1)

        DXDrawPersStickSymbol(ipw, Symbol, xx, yy, zz, FontDC, AL / 3, 0, Color, False, False, ws, False)

        Dim PerpDC(3, 2) As Double
        PerpDC = PerpendicularVector(FontDC)
        DXDrawPersStickSymbol(ipw, Symbol, xx, yy, zz, PerpDC, AL / 3, 0, Color, False, False, ws, False)

        If ws.Display.Orthoview <> 0 Then
            c2D.SetProjectedCoor(ipw, x1, y1, Z1, x2, y2, Z2, eldum1, ws)
            c2D.SetProjectedCoor(ipw, xx, yy, zz, X3DN, Y3DN, ZN, eldum2, ws)
            childForm.DrawObjectModel.DrawLine(ipw, X3DN, Y3DN, ZN, x2, y2, Z2, Color, 1, 1.0F, 0)
        Else
            childForm.DrawObjectModel.DrawLine(ipw, xx, yy, zz, x1, y1, Z1, Color, 1, 1.0F, 0)
            x2 = x1
            y2 = y1
            Z2 = Z1
            X3DN = xx
            Y3DN = yy
            ZN = zz
        End If

        If Not PrintValue Then Exit Sub

        ' The label is anchored from the tail end with "R" and "B" alignment, the reverse of the
        ' end order DrawFromArrow uses.
        childForm.DrawObjectModel.DrawText(Info, x2, y2, Z2, X3DN, Y3DN, ZN, childForm.PerFontDim, TextColor, 0, "R"c, "B"c)

    End Sub

    Public Shared Sub DrawToArrowWithSize(ByRef pw As Integer, ByRef AL As Double, ByRef xx As Double, ByRef yy As Double, ByRef zz As Double, ByRef Color As Integer, ByRef Force As Double, ByRef Symbol As Integer, ByRef PrintValue As Boolean, ByVal textColor As Integer)

    End Sub

    ''' <summary>
    ''' Sets the shared FontDC to signed global unit axes; i1 = 3 and i2 = -1 give column 1 = (0, 0,
    ''' 1) and column 2 = (-1, 0, 0).
    ''' </summary>
    Public Shared Sub FontDCForGlobal(ByRef i1 As Integer, ByRef i2 As Integer)
        Dim a1 As Double, a2 As Double, s1 As Double, s2 As Double

        s1 = 1
        s2 = 1
        If i1 < 0 Then s1 = -s1
        If i2 < 0 Then s2 = -s2
        a1 = Math.Abs(i1)
        a2 = Math.Abs(i2)
        FontDC(1, 1) = 0
        FontDC(2, 1) = 0
        FontDC(3, 1) = 0
        FontDC(CInt(a1), 1) = s1
        FontDC(1, 2) = 0
        FontDC(2, 2) = 0
        FontDC(3, 2) = 0
        FontDC(CInt(a2), 2) = s2
    End Sub

    ''' <summary>
    ''' Removes the decimal part when everything after the last "." is "0": "12.00" becomes "12",
    ''' while "12.50" comes back unchanged.
    ''' </summary>
    Public Shared Function NoTrailZero(ByRef txt As String) As String
        Dim i As Integer, dum As String
        Dim a As Integer, temp As String
        NoTrailZero = txt
        a = 0
        For i = 1 To Len(txt)
            dum = Mid(txt, i, 1)
            ' Keeps overwriting a, so it ends at the last ".", or stays 0 when there is none.
            If dum = "." Then a = i
        Next i
        ' With no ".", this scans the whole text, so "120" comes back unchanged because its first
        ' character is not "0".
        For i = a + 1 To Len(txt)
            dum = Mid(txt, i, 1)
            If dum <> "0" Then Exit Function
        Next i
        temp = ""
        For i = 1 To a - 1
            dum = Mid(txt, i, 1)
            temp = temp & dum
        Next i
        NoTrailZero = temp
        Exit Function
    End Function

    ''' <summary>
    ''' Works like FloatNum with three significant figures fixed, but it uses optional "#" decimals
    ''' so trailing zeros drop. As FloatTxt calls it (width 10, 4 decimals), 2.5 gives "2.5" and
    ''' 0.001 gives "1.000E-03", each padded to 10 characters.
    ''' </summary>
    Public Shared Function FloatNoZero(ByRef ZeroTol As Double, ByRef xx As Double, ByRef nchar As Integer, ByRef NDEC As Integer) As String
        Dim small As Double, Big As Double, BigNoExpo As Double, FF As String, LF As Integer, mode_Renamed As Integer, FMT As String, i As Integer
        Dim Temp As String, Ls As Integer, Blank As String, Num As Double
        Dim NsigFig As Integer, Bigger As Double, maxDEC As Integer

        NsigFig = 3
        Num = xx
        If Math.Abs(Num) < ZeroTol Then Num = 0

        small = 10 ^ (NsigFig - NDEC - 1)
        Big = (10 ^ (nchar - 2)) - 1
        BigNoExpo = Big / 10 ^ (NDEC + 1)
        ' For nchar 10 and NDEC 4: Big = 99999999, BigNoExpo = Big / 10^5 ≈ 999.99999 and Bigger =
        ' Big / 100 ≈ 999999.99, each raised tenfold for values that are not negative.
        Bigger = Big / 100
        If Num >= 0 Then BigNoExpo = BigNoExpo * 10 : Bigger = Bigger * 10

        mode_Renamed = 1
        If (Math.Abs(Num) < small) And (Math.Abs(Num) <> 0) Then mode_Renamed = 3
        ' Only values above Bigger lose their decimals entirely, which leaves room for the graded
        ' decimal reduction below.
        If (Math.Abs(Num) > (Bigger)) And (Math.Abs(Num) < Big) Then mode_Renamed = 2
        If Math.Abs(Num) >= Big Then mode_Renamed = 3
        Select Case mode_Renamed
            Case 1 ' Decimal Format
                maxDEC = NDEC
                ' Each power of ten above BigNoExpo costs one decimal; 12345.6 against about
                ' 9999.9999 gives CInt(0.09 + 1) = 1, so 3 decimals stay and the result is
                ' "12345.6".
                If Math.Abs(Num) > BigNoExpo Then
                    maxDEC = CInt(Math.Log(Math.Abs(Num) / BigNoExpo) / Math.Log(10) + 1)
                    maxDEC = NDEC - maxDEC
                    If maxDEC < 0 Then maxDEC = 0
                End If
                FMT = "0."
                ' The "#" placeholders print a digit only when it is needed, so trailing zeros are
                ' dropped.
                For i = 1 To maxDEC
                    FMT = FMT & "#"
                Next i

                Temp = VB6.Format(Num, FMT)
            Case 2 ' Longest Format
                FMT = "0"
                Temp = VB6.Format(Num, FMT)
            Case 3 ' Scientific Format
                ' The mantissa keeps NsigFig = 3 decimals, cut to nchar - 7 when the field is
                ' narrow.
                LF = NsigFig
                If LF > nchar - 7 Then LF = nchar - 7
                FMT = "0."
                For i = 1 To LF
                    FMT = FMT & "0"
                Next i
                FMT = FMT & "E+00"
                Temp = VB6.Format(Num, FMT)
        End Select

        Ls = Len(Temp)
        If Ls > nchar Then
            LF = nchar
            Blank = ""
            For i = 1 To LF
                Blank = Blank & "*"

            Next i
        Else
            LF = nchar - Ls
            Blank = ""
            For i = 1 To LF
                Blank = Blank & " "
            Next i
        End If
        FF = Blank & Temp
        FloatNoZero = FF
        Exit Function
    End Function

    ''' <summary>
    ''' Formats x in a 10-wide field with up to 4 decimals, treating anything below 1e-22 as zero,
    ''' then trims the padding.
    ''' </summary>
    Public Shared Function FloatTxt(ByRef x As Double) As String
        Dim dummy As String
        dummy = Trim(FloatNoZero(1.0E-22, x, 10, 4))
        FloatTxt = dummy
    End Function

    Public Shared Sub DrawStringonLineETABS(ByRef i As Integer, ByRef Info As String, ByRef X3DI As Double, ByRef Y3DI As Double, ByRef hi As Double, ByRef X3DJ As Double, ByRef Y3DJ As Double, ByRef hj As Double, ByRef align1 As String, ByRef align2 As String, ByRef Color As Integer, Optional ByRef ReverseInfo As String = "")

    End Sub
    Public Shared Sub DrawFraction(ByRef i As Integer, ByRef Feet As Integer, ByRef Inches As Integer, ByRef Numerator As Integer, ByRef Denominator As Integer, ByRef X3DI As Double, ByRef Y3DI As Double, ByRef hi As Double, ByRef X3DJ As Double, ByRef Y3DJ As Double, ByRef hj As Double, ByRef Color As Integer, ByVal gx1 As Double, ByVal gy1 As Double, ByVal gz1 As Double, ByVal gx2 As Double, ByVal gy2 As Double, ByVal gz2 As Double)


    End Sub

    Public Shared Sub DrawFDLArrow(ByRef i As Integer, ByRef AL As Double, ByRef xx As Double, ByRef yy As Double, ByRef zz As Double, ByRef Color As Integer, ByRef Info As String, ByRef Symbol As Integer, ByRef PrintValue As Boolean, ByRef TextColor As Integer)

    End Sub
    Public Shared Sub DrawStringonLineEnds(ByRef i As Integer, ByRef Info As String, ByRef X3DI As Double, ByRef Y3DI As Double, ByRef hi As Double, ByRef X3DJ As Double, ByRef Y3DJ As Double, ByRef hj As Double, ByRef align1 As String, ByRef align2 As String, ByRef color As Integer)

    End Sub

    ''' <summary>
    ''' Returns the character codes of a in positions 1 to Len(a); position 0 stays 0, and
    ''' VB6.CopyArray hands back a copy of the local array.
    ''' </summary>
    Public Shared Function PlusConvertStringtoArray(ByRef a As String) As Short()
        Dim i As Integer
        Dim b(Len(a)) As Short

        For i = 1 To Len(a)
            b(i) = Asc(Mid(a, i, 1))
        Next i
        PlusConvertStringtoArray = VB6.CopyArray(b)
        Exit Function
    End Function

    Public Shared Sub DrawStickFontNewForSnap(ByVal ipw As Integer, ByRef msg As String, ByRef xx As Double, ByRef yy As Double, ByRef CHeight As Double, ByRef Symbol As Integer, ByRef Angle As Double, ByRef Align As String, ByRef c As Integer)
    End Sub
End Class
