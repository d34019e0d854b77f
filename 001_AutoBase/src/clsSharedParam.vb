Imports SAP2000v16
''' <summary>
''' Holds the profile catalogue and the analysis-program connection. Everything the lookups use is
''' Shared, so one copy serves the whole process. Any change a caller makes through the public
''' arrays is seen by every later lookup.
''' </summary>
Public Class clsSharedParam

    ''' <summary>
    ''' Shared, so every caller works against the same SAP2000 object. Nothing in this class assigns
    ''' it.
    ''' </summary>
    Public Shared SapObject As SapObject
    ''' <summary>
    ''' Shared model handle used alongside SapObject. Nothing in this class assigns it.
    ''' </summary>
    Public Shared SapModel As cSapModel
    ''' <summary>
    ''' An upper bound of 98 gives 99 elements, indices 0 to 98.
    ''' </summary>
    Public Shared Sections(98) As Auto_Base.SSection
    ''' <summary>
    ''' Number of Sections entries that frmSection searches. It must not exceed 99, the length of
    ''' Sections, or the search loop indexes past the array and throws.
    ''' </summary>
    Public Shared SectionNumber As Integer = 99
    ''' <summary>
    ''' Number of LSections entries that LSection and tBBasedAngle search, so only indices 0 to 54
    ''' are visited. It must not exceed 94, the length of LSections. It must be above zero, or the
    ''' fallback index in tBBasedAngle is invalid.
    ''' </summary>
    Public Shared LNumber As Integer = 55
    ''' <summary>
    ''' An upper bound of 93 gives 94 elements. Slots that CreateLSectionList does not fill keep
    ''' default field values.
    ''' </summary>
    Public Shared LSections(93) As Auto_Base.SSection
    ''' <summary>
    ''' Instance member, unlike the Shared catalogue members around it, so calling it needs a
    ''' clsSharedParam object. It reads none of the shared tables or the SAP2000 handles, and its
    ''' result depends on the Time argument alone.
    ''' </summary>
    Public Function Life(ByVal Time As Double) As Boolean
        ' Time arrives ByVal, so the caller's variable is untouched whatever happens to this
        ' local.
        Dim value As Double = Time
        ' The comparison is exact, with no tolerance. A tiny nonzero argument such as 1E-12 is not
        ' treated as zero, and it returns False.
        Return value.Equals(0)
    End Function

    ''' <summary>
    ''' Fills every slot of Sections by fixed index. It must run before frmSection is used, or the
    ''' lookup compares against unfilled entries. Running it again restores these values and
    ''' overwrites any change a caller made. The index layout is: 0 to 16 IPE and 17 to 40 IPB with
    ''' type I; 41 to 57 2IPE and 58 to 81 2IPB with type II; 82 to 97 2UNP with type UU; and 98
    ''' Box.
    ''' </summary>
    Public Shared Sub CreateSectionList()
        ' For every named profile, H equals the number in the name, for example IPE100 has H 100.
        ' Keep this when adding rows.
        Sections(0).Name = "IPE100"
        ' Each row sets the same nine fields in the same order. Here s times half the depth gives
        ' a round figure: 34200 × 50 = 1,710,000. The same holds for most rows in the IPE and IPB
        ' blocks, which helps when checking a new row by hand.
        Sections(0).H = 100
        Sections(0).B = 55
        Sections(0).tf = 5.7
        Sections(0).tw = 4.1
        Sections(0).k = 13
        Sections(0).s = 34200
        Sections(0).W = 39400
        Sections(0).A = 1030
        Sections(0).type = Sectype.I

        ' The same check works here: 53000 × 60 = 3,180,000, with 60 being half of H 120.
        Sections(1).Name = "IPE120"
        Sections(1).H = 120
        Sections(1).B = 64
        Sections(1).tf = 6.3
        Sections(1).tw = 4.4
        Sections(1).k = 13.5
        Sections(1).s = 53000
        Sections(1).W = 60700
        Sections(1).A = 1320
        Sections(1).type = Sectype.I

        Sections(2).Name = "IPE140"
        Sections(2).H = 140
        Sections(2).B = 73
        Sections(2).tf = 6.9
        Sections(2).tw = 4.7
        Sections(2).k = 14
        ' The long decimal comes from that division: 77285.7142857143 × 70 = 5,410,000. A
        ' replacement value should keep full precision so this product stays round.
        Sections(2).s = 77285.7142857143
        Sections(2).W = 88300
        Sections(2).A = 1640
        Sections(2).type = Sectype.I

        Sections(3).Name = "IPE160"
        Sections(3).H = 160
        Sections(3).B = 82
        Sections(3).tf = 7.4
        Sections(3).tw = 5
        Sections(3).k = 16.5
        Sections(3).s = 108625
        Sections(3).W = 124000
        Sections(3).A = 2010
        Sections(3).type = Sectype.I

        Sections(4).Name = "IPE180"
        Sections(4).H = 180
        Sections(4).B = 91
        Sections(4).tf = 8
        Sections(4).tw = 5.3
        Sections(4).k = 17
        Sections(4).s = 146333.333333333
        Sections(4).W = 166000
        Sections(4).A = 2390
        Sections(4).type = Sectype.I

        Sections(5).Name = "IPE200"
        Sections(5).H = 200
        Sections(5).B = 100
        Sections(5).tf = 8.5
        Sections(5).tw = 5.6
        Sections(5).k = 20.5
        Sections(5).s = 194300
        Sections(5).W = 221000
        Sections(5).A = 2850
        Sections(5).type = Sectype.I

        Sections(6).Name = "IPE220"
        Sections(6).H = 220
        Sections(6).B = 110
        Sections(6).tf = 9.2
        Sections(6).tw = 5.9
        Sections(6).k = 21.5
        Sections(6).s = 252000
        Sections(6).W = 285000
        Sections(6).A = 3340
        Sections(6).type = Sectype.I

        Sections(7).Name = "IPE240"
        Sections(7).H = 240
        Sections(7).B = 120
        Sections(7).tf = 9.8
        Sections(7).tw = 6.2
        Sections(7).k = 25
        ' Check: 324333.333333333 × 120 = 38,920,000, so s again equals a round figure divided by
        ' half of H 240.
        Sections(7).s = 324333.333333333
        Sections(7).W = 367000
        Sections(7).A = 3910
        Sections(7).type = Sectype.I

        Sections(8).Name = "IPE270"
        Sections(8).H = 270
        Sections(8).B = 135
        Sections(8).tf = 10.2
        Sections(8).tw = 6.6
        Sections(8).k = 25.5
        Sections(8).s = 428888.888888889
        Sections(8).W = 484000
        Sections(8).A = 4590
        Sections(8).type = Sectype.I

        Sections(9).Name = "IPE300"
        Sections(9).H = 300
        Sections(9).B = 150
        Sections(9).tf = 10.7
        Sections(9).tw = 7.1
        Sections(9).k = 26
        Sections(9).s = 557066.666666667
        Sections(9).W = 628000
        Sections(9).A = 5380
        Sections(9).type = Sectype.I

        Sections(10).Name = "IPE330"
        Sections(10).H = 330
        Sections(10).B = 160
        Sections(10).tf = 11.5
        Sections(10).tw = 7.5
        Sections(10).k = 29.5
        ' Check: 713333.333333333 × 165 = 117,700,000, with 165 being half of H 330.
        Sections(10).s = 713333.333333333
        Sections(10).W = 804000
        Sections(10).A = 6260
        Sections(10).type = Sectype.I

        Sections(11).Name = "IPE360"
        Sections(11).H = 360
        Sections(11).B = 170
        Sections(11).tf = 12.7
        Sections(11).tw = 8
        Sections(11).k = 31
        Sections(11).s = 903888.888888889
        Sections(11).W = 1019000
        Sections(11).A = 7270
        Sections(11).type = Sectype.I

        Sections(12).Name = "IPE400"
        Sections(12).H = 400
        Sections(12).B = 180
        Sections(12).tf = 13.5
        Sections(12).tw = 8.6
        Sections(12).k = 34.5
        Sections(12).s = 1156500
        Sections(12).W = 1307000
        Sections(12).A = 8450
        Sections(12).type = Sectype.I

        Sections(13).Name = "IPE450"
        Sections(13).H = 450
        Sections(13).B = 190
        Sections(13).tf = 14.6
        Sections(13).tw = 9.4
        Sections(13).k = 36
        ' Check: 1499555.55555556 × 225 = 337,400,000, with 225 being half of H 450.
        Sections(13).s = 1499555.55555556
        Sections(13).W = 1702000
        Sections(13).A = 9880
        Sections(13).type = Sectype.I

        Sections(14).Name = "IPE500"
        Sections(14).H = 500
        Sections(14).B = 200
        Sections(14).tf = 16
        Sections(14).tw = 10.2
        Sections(14).k = 37
        Sections(14).s = 1928000
        Sections(14).W = 2194000
        Sections(14).A = 11600
        Sections(14).type = Sectype.I

        Sections(15).Name = "IPE550"
        Sections(15).H = 550
        Sections(15).B = 210
        Sections(15).tf = 17.2
        Sections(15).tw = 11.1
        Sections(15).k = 41.5
        ' Check: 2440727.27272727 × 275 = 671,200,000, with 275 being half of H 550.
        Sections(15).s = 2440727.27272727
        Sections(15).W = 2787000
        Sections(15).A = 13400
        Sections(15).type = Sectype.I

        Sections(16).Name = "IPE600"
        Sections(16).H = 600
        Sections(16).B = 220
        Sections(16).tf = 19
        Sections(16).tw = 12
        Sections(16).k = 43
        Sections(16).s = 3069333.33333333
        Sections(16).W = 3512000
        Sections(16).A = 15600
        ' Index 16 is the last IPE row. The IPB block starts at index 17, so inserting a row
        ' anywhere shifts every later fixed index that callers or the summary layout depend on.
        Sections(16).type = Sectype.I

        ' In the IPB block, B equals H from IPB100 at index 17 to IPB300 at index 27. From IPB320
        ' at index 28 to IPB1000 at index 40, B stays at 300 while H keeps growing.
        Sections(17).Name = "IPB100"
        Sections(17).H = 100
        Sections(17).B = 100
        Sections(17).tf = 10
        Sections(17).tw = 6
        Sections(17).k = 22
        Sections(17).s = 90000
        Sections(17).W = 104000
        Sections(17).A = 2600
        Sections(17).type = Sectype.I


        Sections(18).Name = "IPB120"
        Sections(18).H = 120
        Sections(18).B = 120
        Sections(18).tf = 11
        Sections(18).tw = 6.5
        Sections(18).k = 23
        Sections(18).s = 144000
        Sections(18).W = 165000
        Sections(18).A = 3400
        Sections(18).type = Sectype.I

        Sections(19).Name = "IPB140"
        Sections(19).H = 140
        Sections(19).B = 140
        Sections(19).tf = 12
        Sections(19).tw = 7
        Sections(19).k = 24
        ' Check: 215571.428571429 × 70 = 15,090,000, with 70 being half of H 140.
        Sections(19).s = 215571.428571429
        Sections(19).W = 245000
        Sections(19).A = 4300
        Sections(19).type = Sectype.I

        Sections(20).Name = "IPB160"
        Sections(20).H = 160
        Sections(20).B = 160
        Sections(20).tf = 13
        Sections(20).tw = 8
        Sections(20).k = 28
        Sections(20).s = 311500
        Sections(20).W = 354000
        Sections(20).A = 5430
        Sections(20).type = Sectype.I

        Sections(21).Name = "IPB180"
        Sections(21).H = 180
        Sections(21).B = 180
        Sections(21).tf = 14
        Sections(21).tw = 8.5
        Sections(21).k = 29
        Sections(21).s = 425666.666666667
        Sections(21).W = 481000
        Sections(21).A = 6530
        Sections(21).type = Sectype.I

        Sections(22).Name = "IPB200"
        Sections(22).H = 200
        Sections(22).B = 200
        Sections(22).tf = 15
        Sections(22).tw = 9
        Sections(22).k = 33
        Sections(22).s = 569600
        Sections(22).W = 643000
        Sections(22).A = 7810
        Sections(22).type = Sectype.I

        Sections(23).Name = "IPB220"
        Sections(23).H = 220
        Sections(23).B = 220
        Sections(23).tf = 16
        Sections(23).tw = 9.5
        Sections(23).k = 34
        ' Check: 735545.454545455 × 110 = 80,910,000, with 110 being half of H 220.
        Sections(23).s = 735545.454545455
        Sections(23).W = 827000
        Sections(23).A = 9100
        Sections(23).type = Sectype.I

        Sections(24).Name = "IPB240"
        Sections(24).H = 240
        Sections(24).B = 240
        Sections(24).tf = 17
        Sections(24).tw = 10
        Sections(24).k = 38
        Sections(24).s = 938333.333333333
        Sections(24).W = 1053000
        Sections(24).A = 10600
        Sections(24).type = Sectype.I

        Sections(25).Name = "IPB260"
        Sections(25).H = 260
        Sections(25).B = 260
        Sections(25).tf = 17.5
        Sections(25).tw = 10
        Sections(25).k = 41.5
        ' Check: 1147692.30769231 × 130 = 149,200,000, with 130 being half of H 260.
        Sections(25).s = 1147692.30769231
        Sections(25).W = 1283000
        Sections(25).A = 11800
        Sections(25).type = Sectype.I

        Sections(26).Name = "IPB280"
        Sections(26).H = 280
        Sections(26).B = 280
        Sections(26).tf = 18
        Sections(26).tw = 10.5
        Sections(26).k = 42
        ' Check: 1376428.57142857 × 140 = 192,700,000, with 140 being half of H 280.
        Sections(26).s = 1376428.57142857
        Sections(26).W = 1534000
        Sections(26).A = 13100
        Sections(26).type = Sectype.I

        Sections(27).Name = "IPB300"
        Sections(27).H = 300
        Sections(27).B = 300
        Sections(27).tf = 19
        Sections(27).tw = 11
        Sections(27).k = 46
        Sections(27).s = 1678000
        Sections(27).W = 1869000
        Sections(27).A = 14900
        Sections(27).type = Sectype.I

        Sections(28).Name = "IPB320"
        Sections(28).H = 320
        ' This is the first IPB row whose B, 300, is smaller than its H, 320. Every later IPB row
        ' keeps B at 300.
        Sections(28).B = 300
        Sections(28).tf = 20.5
        Sections(28).tw = 11.5
        Sections(28).k = 47.5
        Sections(28).s = 1926250
        Sections(28).W = 2149000
        Sections(28).A = 16100
        Sections(28).type = Sectype.I

        Sections(29).Name = "IPB340"
        Sections(29).H = 340
        Sections(29).B = 300
        Sections(29).tf = 21.5
        Sections(29).tw = 12
        Sections(29).k = 48.5
        ' Check: 2156470.58823529 × 170 = 366,600,000, with 170 being half of H 340.
        Sections(29).s = 2156470.58823529
        Sections(29).W = 2408000
        Sections(29).A = 17100
        Sections(29).type = Sectype.I

        Sections(30).Name = "IPB360"
        Sections(30).H = 360
        Sections(30).B = 300
        Sections(30).tf = 22.5
        Sections(30).tw = 12.5
        Sections(30).k = 49.5
        Sections(30).s = 2399444.44444444
        Sections(30).W = 2683000
        Sections(30).A = 18100
        Sections(30).type = Sectype.I

        Sections(31).Name = "IPB400"
        Sections(31).H = 400
        Sections(31).B = 300
        Sections(31).tf = 24
        Sections(31).tw = 13.5
        Sections(31).k = 51
        Sections(31).s = 2884000
        Sections(31).W = 3232000
        Sections(31).A = 19800
        Sections(31).type = Sectype.I

        Sections(32).Name = "IPB450"
        Sections(32).H = 450
        Sections(32).B = 300
        Sections(32).tf = 26
        Sections(32).tw = 14
        Sections(32).k = 53
        Sections(32).s = 3550666.52444444
        Sections(32).W = 3982000
        Sections(32).A = 21800
        Sections(32).type = Sectype.I

        Sections(33).Name = "IPB500"
        Sections(33).H = 500
        Sections(33).B = 300
        Sections(33).tf = 28
        Sections(33).tw = 14.5
        Sections(33).k = 55
        Sections(33).s = 4288000
        Sections(33).W = 4815000
        Sections(33).A = 23900
        Sections(33).type = Sectype.I

        Sections(34).Name = "IPB550"
        Sections(34).H = 550
        Sections(34).B = 300
        Sections(34).tf = 29
        Sections(34).tw = 15
        Sections(34).k = 56
        Sections(34).s = 4970909.32363636
        Sections(34).W = 5591000
        Sections(34).A = 25400
        Sections(34).type = Sectype.I

        Sections(35).Name = "IPB600"
        Sections(35).H = 600
        Sections(35).B = 300
        Sections(35).tf = 30
        Sections(35).tw = 15.5
        Sections(35).k = 57
        Sections(35).s = 5700000
        Sections(35).W = 6425000
        Sections(35).A = 27000
        Sections(35).type = Sectype.I

        Sections(36).Name = "IPB650"
        Sections(36).H = 650
        Sections(36).B = 300
        Sections(36).tf = 31
        Sections(36).tw = 16
        Sections(36).k = 58
        Sections(36).s = 6480000
        Sections(36).W = 7320000
        Sections(36).A = 28600
        Sections(36).type = Sectype.I

        Sections(37).Name = "IPB700"
        Sections(37).H = 700
        Sections(37).B = 300
        Sections(37).tf = 32
        Sections(37).tw = 17
        Sections(37).k = 59
        Sections(37).s = 7339999.81714286
        Sections(37).W = 8327000
        Sections(37).A = 30600
        Sections(37).type = Sectype.I

        Sections(38).Name = "IPB800"
        Sections(38).H = 800
        Sections(38).B = 300
        Sections(38).tf = 33
        Sections(38).tw = 17.5
        Sections(38).k = 63
        Sections(38).s = 8977500.16
        Sections(38).W = 10230000
        Sections(38).A = 33400
        Sections(38).type = Sectype.I

        Sections(39).Name = "IPB900"
        Sections(39).H = 900
        Sections(39).B = 300
        Sections(39).tf = 35
        Sections(39).tw = 18.5
        Sections(39).k = 65
        Sections(39).s = 10980000.4266667
        Sections(39).W = 12580000
        Sections(39).A = 37100
        Sections(39).type = Sectype.I

        ' Index 40 is the last row of type I. Index 41 begins the doubled rows, so
        ' frmSection("IPB1000") and frmSection("2IPB1000") return rows 41 apart.
        Sections(40).Name = "IPB1000"
        Sections(40).H = 1000
        Sections(40).B = 300
        Sections(40).tf = 36
        Sections(40).tw = 19
        Sections(40).k = 68.5
        Sections(40).s = 12894000.128
        Sections(40).W = 14860000
        Sections(40).A = 40000
        Sections(40).type = Sectype.I

        ' Each 2IPE row copies H, tf, tw and k from the single IPE row of the same size and
        ' doubles B, s, W and A. For example, 2IPE100 has B 110 = 2 × 55, s 68400 = 2 × 34200, W
        ' 78800 = 2 × 39400 and A 2060 = 2 × 1030, while H stays 100.
        Sections(41).Name = "2IPE100"
        Sections(41).H = 100
        Sections(41).B = 110
        Sections(41).tf = 5.7
        Sections(41).tw = 4.1
        Sections(41).k = 13
        Sections(41).s = 68400
        Sections(41).W = 78800
        Sections(41).A = 2060
        ' Type II marks the doubled rows. It covers both the 2IPE block at indices 41 to 57 and
        ' the 2IPB block at indices 58 to 81.
        Sections(41).type = Sectype.II

        Sections(42).Name = "2IPE120"
        Sections(42).H = 120
        Sections(42).B = 128
        Sections(42).tf = 6.3
        Sections(42).tw = 4.4
        Sections(42).k = 13.5
        Sections(42).s = 106000
        Sections(42).W = 121400
        Sections(42).A = 2640
        Sections(42).type = Sectype.II

        Sections(43).Name = "2IPE140"
        Sections(43).H = 140
        Sections(43).B = 146
        Sections(43).tf = 6.9
        Sections(43).tw = 4.7
        Sections(43).k = 14
        ' Here s is the single IPE140 value doubled and rounded to four decimals: 2 ×
        ' 77285.7142857143 = 154571.4285714286, stored as 154571.4286. Doubled rows therefore
        ' carry fewer digits than their single rows.
        Sections(43).s = 154571.4286
        Sections(43).W = 176600
        Sections(43).A = 3280
        Sections(43).type = Sectype.II

        Sections(44).Name = "2IPE160"
        Sections(44).H = 160
        Sections(44).B = 164
        Sections(44).tf = 7.4
        Sections(44).tw = 5
        Sections(44).k = 16.5
        Sections(44).s = 217250
        Sections(44).W = 248000
        Sections(44).A = 4020
        Sections(44).type = Sectype.II

        Sections(45).Name = "2IPE180"
        Sections(45).H = 180
        Sections(45).B = 182
        Sections(45).tf = 8
        Sections(45).tw = 5.3
        Sections(45).k = 17
        Sections(45).s = 292666.6667
        Sections(45).W = 332000
        Sections(45).A = 4780
        Sections(45).type = Sectype.II

        Sections(46).Name = "2IPE200"
        Sections(46).H = 200
        ' B 200 = 2 × 100 and A 5700 = 2 × 2850 from IPE200 at index 5. H, tf, tw and k match that
        ' row.
        Sections(46).B = 200
        Sections(46).tf = 8.5
        Sections(46).tw = 5.6
        Sections(46).k = 20.5
        Sections(46).s = 388600
        Sections(46).W = 442000
        Sections(46).A = 5700
        Sections(46).type = Sectype.II

        Sections(47).Name = "2IPE220"
        Sections(47).H = 220
        Sections(47).B = 220
        Sections(47).tf = 9.2
        Sections(47).tw = 5.9
        Sections(47).k = 21.5
        Sections(47).s = 504000
        Sections(47).W = 570000
        Sections(47).A = 6680
        Sections(47).type = Sectype.II

        Sections(48).Name = "2IPE240"
        Sections(48).H = 240
        Sections(48).B = 240
        Sections(48).tf = 9.8
        Sections(48).tw = 6.2
        Sections(48).k = 25
        Sections(48).s = 648666.6667
        Sections(48).W = 734000
        Sections(48).A = 7820
        Sections(48).type = Sectype.II

        Sections(49).Name = "2IPE270"
        Sections(49).H = 270
        Sections(49).B = 270
        Sections(49).tf = 10.2
        Sections(49).tw = 6.6
        Sections(49).k = 25.5
        Sections(49).s = 857777.7778
        Sections(49).W = 968000
        Sections(49).A = 9180
        Sections(49).type = Sectype.II

        Sections(50).Name = "2IPE300"
        Sections(50).H = 300
        Sections(50).B = 300
        Sections(50).tf = 10.7
        Sections(50).tw = 7.1
        Sections(50).k = 26
        Sections(50).s = 1114133.333
        Sections(50).W = 1256000
        Sections(50).A = 10760
        Sections(50).type = Sectype.II

        Sections(51).Name = "2IPE330"
        Sections(51).H = 330
        ' B 320 = 2 × 160 and A 12520 = 2 × 6260 from IPE330 at index 10, so the doubling rule
        ' holds past the point where B and H stop being equal.
        Sections(51).B = 320
        Sections(51).tf = 11.5
        Sections(51).tw = 7.5
        Sections(51).k = 29.5
        Sections(51).s = 1426666.667
        Sections(51).W = 1608000
        Sections(51).A = 12520
        Sections(51).type = Sectype.II

        Sections(52).Name = "2IPE360"
        Sections(52).H = 360
        Sections(52).B = 340
        Sections(52).tf = 12.7
        Sections(52).tw = 8
        Sections(52).k = 31
        Sections(52).s = 1807777.778
        Sections(52).W = 2038000
        Sections(52).A = 14540
        Sections(52).type = Sectype.II

        Sections(53).Name = "2IPE400"
        Sections(53).H = 400
        Sections(53).B = 360
        Sections(53).tf = 13.5
        Sections(53).tw = 8.6
        Sections(53).k = 34.5
        Sections(53).s = 2313000
        Sections(53).W = 2614000
        Sections(53).A = 16900
        Sections(53).type = Sectype.II

        Sections(54).Name = "2IPE450"
        Sections(54).H = 450
        Sections(54).B = 380
        Sections(54).tf = 14.6
        Sections(54).tw = 9.4
        Sections(54).k = 36
        Sections(54).s = 2999111.111
        Sections(54).W = 3404000
        Sections(54).A = 19760
        Sections(54).type = Sectype.II

        Sections(55).Name = "2IPE500"
        Sections(55).H = 500
        Sections(55).B = 400
        Sections(55).tf = 16
        Sections(55).tw = 10.2
        Sections(55).k = 37
        Sections(55).s = 3856000
        Sections(55).W = 4388000
        Sections(55).A = 23200
        Sections(55).type = Sectype.II

        Sections(56).Name = "2IPE550"
        Sections(56).H = 550
        Sections(56).B = 420
        Sections(56).tf = 17.2
        Sections(56).tw = 11.1
        Sections(56).k = 41.5
        Sections(56).s = 4881454.545
        Sections(56).W = 5574000
        Sections(56).A = 26800
        Sections(56).type = Sectype.II

        Sections(57).Name = "2IPE600"
        Sections(57).H = 600
        Sections(57).B = 440
        Sections(57).tf = 19
        Sections(57).tw = 12
        Sections(57).k = 43
        Sections(57).s = 6138666.667
        Sections(57).W = 7024000
        Sections(57).A = 31200
        Sections(57).type = Sectype.II

        ' Same doubling rule for the double IPB rows, for example 2IPB100 has B 200 = 2 × 100 and
        ' A 5200 = 2 × 2600.
        Sections(58).Name = "2IPB100"
        Sections(58).H = 100
        Sections(58).B = 200
        Sections(58).tf = 10
        Sections(58).tw = 6
        Sections(58).k = 22
        Sections(58).s = 180000
        Sections(58).W = 208000
        Sections(58).A = 5200
        Sections(58).type = Sectype.II

        Sections(59).Name = "2IPB120"
        Sections(59).H = 120
        Sections(59).B = 240
        Sections(59).tf = 11
        Sections(59).tw = 6.5
        Sections(59).k = 23
        Sections(59).s = 288000
        Sections(59).W = 330000
        Sections(59).A = 6800
        Sections(59).type = Sectype.II

        Sections(60).Name = "2IPB140"
        Sections(60).H = 140
        Sections(60).B = 280
        Sections(60).tf = 12
        Sections(60).tw = 7
        Sections(60).k = 24
        Sections(60).s = 431142.8571
        Sections(60).W = 490000
        Sections(60).A = 8600
        Sections(60).type = Sectype.II

        Sections(61).Name = "2IPB160"
        Sections(61).H = 160
        Sections(61).B = 320
        Sections(61).tf = 13
        Sections(61).tw = 8
        Sections(61).k = 28
        Sections(61).s = 623000
        Sections(61).W = 708000
        Sections(61).A = 10860
        Sections(61).type = Sectype.II

        Sections(62).Name = "2IPB180"
        Sections(62).H = 180
        Sections(62).B = 360
        Sections(62).tf = 14
        Sections(62).tw = 8.5
        Sections(62).k = 29
        ' s is 2 × 425666.666666667 from IPB180 at index 21, rounded to four decimals.
        Sections(62).s = 851333.3333
        Sections(62).W = 962000
        Sections(62).A = 13060
        Sections(62).type = Sectype.II

        Sections(63).Name = "2IPB200"
        Sections(63).H = 200
        Sections(63).B = 400
        Sections(63).tf = 15
        Sections(63).tw = 9
        Sections(63).k = 33
        Sections(63).s = 1139200
        Sections(63).W = 1286000
        Sections(63).A = 15620
        Sections(63).type = Sectype.II

        Sections(64).Name = "2IPB220"
        Sections(64).H = 220
        Sections(64).B = 440
        Sections(64).tf = 16
        Sections(64).tw = 9.5
        Sections(64).k = 34
        Sections(64).s = 1471090.909
        Sections(64).W = 1654000
        Sections(64).A = 18200
        Sections(64).type = Sectype.II

        Sections(65).Name = "2IPB240"
        Sections(65).H = 240
        Sections(65).B = 480
        Sections(65).tf = 17
        Sections(65).tw = 10
        Sections(65).k = 38
        Sections(65).s = 1876666.667
        Sections(65).W = 2106000
        Sections(65).A = 21200
        Sections(65).type = Sectype.II

        Sections(66).Name = "2IPB260"
        Sections(66).H = 260
        Sections(66).B = 520
        Sections(66).tf = 17.5
        Sections(66).tw = 10
        Sections(66).k = 41.5
        Sections(66).s = 2295384.615
        Sections(66).W = 2566000
        Sections(66).A = 23600
        Sections(66).type = Sectype.II

        Sections(67).Name = "2IPB280"
        Sections(67).H = 280
        Sections(67).B = 560
        Sections(67).tf = 18
        Sections(67).tw = 10.5
        Sections(67).k = 42
        Sections(67).s = 2752857.143
        Sections(67).W = 3068000
        Sections(67).A = 26200
        Sections(67).type = Sectype.II

        Sections(68).Name = "2IPB300"
        Sections(68).H = 300
        Sections(68).B = 600
        Sections(68).tf = 19
        Sections(68).tw = 11
        Sections(68).k = 46
        ' s 3356000 = 2 × 1678000 and A 29800 = 2 × 14900 from IPB300 at index 27.
        Sections(68).s = 3356000
        Sections(68).W = 3738000
        Sections(68).A = 29800
        Sections(68).type = Sectype.II

        Sections(69).Name = "2IPB320"
        Sections(69).H = 320
        ' B 600 = 2 × 300 from IPB320. Because single IPB widths stay at 300 from here on, every
        ' later 2IPB row has B 600.
        Sections(69).B = 600
        Sections(69).tf = 20.5
        Sections(69).tw = 11.5
        Sections(69).k = 47.5
        Sections(69).s = 3852500
        Sections(69).W = 4298000
        Sections(69).A = 32200
        Sections(69).type = Sectype.II

        Sections(70).Name = "2IPB340"
        Sections(70).H = 340
        Sections(70).B = 600
        Sections(70).tf = 21.5
        Sections(70).tw = 12
        Sections(70).k = 48.5
        Sections(70).s = 4312941.176
        Sections(70).W = 4816000
        Sections(70).A = 34200
        Sections(70).type = Sectype.II

        Sections(71).Name = "2IPB360"
        Sections(71).H = 360
        Sections(71).B = 600
        Sections(71).tf = 22.5
        Sections(71).tw = 12.5
        Sections(71).k = 49.5
        Sections(71).s = 4798888.889
        Sections(71).W = 5366000
        Sections(71).A = 36200
        Sections(71).type = Sectype.II

        Sections(72).Name = "2IPB400"
        Sections(72).H = 400
        Sections(72).B = 600
        Sections(72).tf = 24
        Sections(72).tw = 13.5
        Sections(72).k = 51
        Sections(72).s = 5768000
        Sections(72).W = 6464000
        Sections(72).A = 39600
        Sections(72).type = Sectype.II

        Sections(73).Name = "2IPB450"
        Sections(73).H = 450
        Sections(73).B = 600
        Sections(73).tf = 26
        Sections(73).tw = 14
        Sections(73).k = 53
        Sections(73).s = 7101333.049
        Sections(73).W = 7964000
        Sections(73).A = 43600
        Sections(73).type = Sectype.II

        Sections(74).Name = "2IPB500"
        Sections(74).H = 500
        Sections(74).B = 600
        Sections(74).tf = 28
        Sections(74).tw = 14.5
        Sections(74).k = 55
        Sections(74).s = 8576000
        Sections(74).W = 9630000
        Sections(74).A = 47800
        Sections(74).type = Sectype.II

        Sections(75).Name = "2IPB550"
        Sections(75).H = 550
        Sections(75).B = 600
        Sections(75).tf = 29
        Sections(75).tw = 15
        Sections(75).k = 56
        Sections(75).s = 9941818.647
        Sections(75).W = 11182000
        Sections(75).A = 50800
        Sections(75).type = Sectype.II

        Sections(76).Name = "2IPB600"
        Sections(76).H = 600
        Sections(76).B = 600
        Sections(76).tf = 30
        Sections(76).tw = 15.5
        Sections(76).k = 57
        Sections(76).s = 11400000
        Sections(76).W = 12850000
        Sections(76).A = 54000
        Sections(76).type = Sectype.II

        Sections(77).Name = "2IPB650"
        Sections(77).H = 650
        Sections(77).B = 600
        Sections(77).tf = 31
        Sections(77).tw = 16
        Sections(77).k = 58
        Sections(77).s = 12960000
        Sections(77).W = 14640000
        Sections(77).A = 57200
        Sections(77).type = Sectype.II

        Sections(78).Name = "2IPB700"
        Sections(78).H = 700
        Sections(78).B = 600
        Sections(78).tf = 32
        Sections(78).tw = 17
        Sections(78).k = 59
        Sections(78).s = 14679999.63
        Sections(78).W = 16654000
        Sections(78).A = 61200
        Sections(78).type = Sectype.II

        Sections(79).Name = "2IPB800"
        Sections(79).H = 800
        Sections(79).B = 600
        Sections(79).tf = 33
        Sections(79).tw = 17.5
        Sections(79).k = 63
        Sections(79).s = 17955000.32
        Sections(79).W = 20460000
        Sections(79).A = 66800
        Sections(79).type = Sectype.II

        Sections(80).Name = "2IPB900"
        Sections(80).H = 900
        Sections(80).B = 600
        Sections(80).tf = 35
        Sections(80).tw = 18.5
        Sections(80).k = 65
        Sections(80).s = 21960000.85
        Sections(80).W = 25160000
        Sections(80).A = 74200
        Sections(80).type = Sectype.II

        Sections(81).Name = "2IPB1000"
        Sections(81).H = 1000
        Sections(81).B = 600
        Sections(81).tf = 36
        Sections(81).tw = 19
        Sections(81).k = 68.5
        Sections(81).s = 25788000.26
        Sections(81).W = 29720000
        Sections(81).A = 80000
        ' Index 81 is the last row of type II. The channel block that follows uses its own values
        ' rather than doubling a row of this table.
        Sections(81).type = Sectype.II

        ' Double channel rows carry type UU and have no single channel counterpart in this table.
        Sections(82).Name = "2UNP80"
        ' In the channel block, s times half the depth is also round: 52900 × 40 = 2,116,000. The
        ' same check, 121366.6667 × 60 = 7,282,000, confirms the 2UNP120 row.
        Sections(82).H = 80
        Sections(82).B = 90
        Sections(82).tf = 8
        Sections(82).tw = 6
        Sections(82).k = 16.5
        Sections(82).s = 52900
        Sections(82).W = 65620
        Sections(82).A = 2204
        Sections(82).type = Sectype.UU

        Sections(83).Name = "2UNP100"
        Sections(83).H = 100
        Sections(83).B = 100
        Sections(83).tf = 8.5
        Sections(83).tw = 6
        Sections(83).k = 18
        Sections(83).s = 82120
        Sections(83).W = 100660
        Sections(83).A = 2692
        Sections(83).type = Sectype.UU

        Sections(84).Name = "2UNP120"
        Sections(84).H = 120
        Sections(84).B = 110
        Sections(84).tf = 9
        Sections(84).tw = 7
        Sections(84).k = 19
        Sections(84).s = 121366.6667
        Sections(84).W = 149380
        Sections(84).A = 3396
        Sections(84).type = Sectype.UU

        Sections(85).Name = "2UNP140"
        Sections(85).H = 140
        Sections(85).B = 120
        Sections(85).tf = 10
        Sections(85).tw = 7
        Sections(85).k = 21.5
        Sections(85).s = 172685.7143
        Sections(85).W = 210800
        Sections(85).A = 4072
        Sections(85).type = Sectype.UU

        Sections(86).Name = "2UNP160"
        Sections(86).H = 160
        Sections(86).B = 130
        Sections(86).tf = 10.5
        Sections(86).tw = 7.5
        Sections(86).k = 22
        Sections(86).s = 231150
        Sections(86).W = 282200
        Sections(86).A = 4804
        Sections(86).type = Sectype.UU

        Sections(87).Name = "2UNP180"
        Sections(87).H = 180
        Sections(87).B = 140
        Sections(87).tf = 11
        Sections(87).tw = 8
        Sections(87).k = 23.5
        Sections(87).s = 300666.6667
        Sections(87).W = 367200
        Sections(87).A = 5592
        Sections(87).type = Sectype.UU

        Sections(88).Name = "2UNP200"
        Sections(88).H = 200
        Sections(88).B = 150
        Sections(88).tf = 11.5
        Sections(88).tw = 8.5
        Sections(88).k = 24.5
        Sections(88).s = 382200
        Sections(88).W = 467000
        Sections(88).A = 6438
        Sections(88).type = Sectype.UU

        Sections(89).Name = "2UNP220"
        Sections(89).H = 220
        Sections(89).B = 160
        Sections(89).tf = 12.5
        Sections(89).tw = 9
        Sections(89).k = 27
        Sections(89).s = 489272.7273
        Sections(89).W = 597600
        Sections(89).A = 7488
        Sections(89).type = Sectype.UU

        Sections(90).Name = "2UNP240"
        Sections(90).H = 240
        Sections(90).B = 170
        Sections(90).tf = 13
        Sections(90).tw = 9.5
        Sections(90).k = 27.5
        Sections(90).s = 599500
        Sections(90).W = 732800
        Sections(90).A = 8458
        Sections(90).type = Sectype.UU

        Sections(91).Name = "2UNP260"
        Sections(91).H = 260
        Sections(91).B = 180
        Sections(91).tf = 14
        Sections(91).tw = 10
        Sections(91).k = 29.5
        Sections(91).s = 741692.3077
        Sections(91).W = 906200
        Sections(91).A = 9654
        Sections(91).type = Sectype.UU

        Sections(92).Name = "2UNP280"
        Sections(92).H = 280
        Sections(92).B = 190
        Sections(92).tf = 15
        Sections(92).tw = 10
        Sections(92).k = 32
        Sections(92).s = 896000
        Sections(92).W = 1089000
        Sections(92).A = 10680
        Sections(92).type = Sectype.UU

        Sections(93).Name = "2UNP300"
        Sections(93).H = 300
        Sections(93).B = 200
        Sections(93).tf = 16
        Sections(93).tw = 10
        Sections(93).k = 34
        Sections(93).s = 1069600
        Sections(93).W = 1293800
        Sections(93).A = 11748
        Sections(93).type = Sectype.UU

        ' From 2UNP320 on, tw stays at 13.5 or 14 while tf varies. These rows do not grow every
        ' field steadily, so don't assume monotonic columns when searching this block.
        Sections(94).Name = "2UNP320"
        Sections(94).H = 320
        Sections(94).B = 200
        Sections(94).tf = 17.5
        Sections(94).tw = 14
        Sections(94).k = 36.5
        Sections(94).s = 1358750
        Sections(94).W = 1664200
        Sections(94).A = 15160
        Sections(94).type = Sectype.UU

        Sections(95).Name = "2UNP350"
        Sections(95).H = 350
        Sections(95).B = 200
        Sections(95).tf = 16
        Sections(95).tw = 14
        Sections(95).k = 33.5
        Sections(95).s = 1467428.571
        Sections(95).W = 1810800
        Sections(95).A = 15460
        Sections(95).type = Sectype.UU

        Sections(96).Name = "2UNP380"
        Sections(96).H = 380
        Sections(96).B = 204
        Sections(96).tf = 16
        Sections(96).tw = 13.5
        Sections(96).k = 33.5
        Sections(96).s = 1658947.368
        Sections(96).W = 2042000
        Sections(96).A = 16080
        Sections(96).type = Sectype.UU

        Sections(97).Name = "2UNP400"
        Sections(97).H = 400
        Sections(97).B = 220
        Sections(97).tf = 18
        Sections(97).tw = 14
        Sections(97).k = 37.5
        Sections(97).s = 2035000
        Sections(97).W = 2490000
        Sections(97).A = 18300
        Sections(97).type = Sectype.UU

        ' The only entry whose name carries no size. frmSection("Box") returns the fixed
        ' dimensions set here.
        Sections(98).Name = "Box"
        ' H, tf, tw, s and W repeat the 2UNP400 values at index 97, while k is 18 instead of 37.5.
        ' A is never assigned for this row, so it keeps whatever value the slot already held.
        Sections(98).H = 400
        Sections(98).B = 400
        Sections(98).tf = 18
        Sections(98).tw = 14
        Sections(98).k = 18
        Sections(98).s = 2035000
        Sections(98).W = 2490000
        ' Sectype.Box appears on this row only, so a caller testing for Box can only ever receive
        ' index 98.
        Sections(98).type = Sectype.Box
    End Sub

    ''' <summary>
    ''' Fills the start of LSections, setting only Name, H, tw and k. Other SSection fields keep
    ''' their defaults. Row order is the preference order for tBBasedAngle, which returns the first
    ''' row that fits. Inserting or moving a row can therefore change which angle it picks.
    ''' </summary>
    Public Shared Sub CreateLSectionList()

        ' In each angle name, the first number is H and the second is tw. Rows are not sorted by
        ' either field; for example, L25X4 at index 3 comes after L30X3 at index 2. This order is
        ' what tBBasedAngle scans.
        LSections(0).Name = "L20X3"
        LSections(0).H = 20
        LSections(0).tw = 3
        LSections(0).k = 6.5

        LSections(1).Name = "L25X3"
        LSections(1).H = 25
        LSections(1).tw = 3
        LSections(1).k = 6.5

        LSections(2).Name = "L30X3"
        LSections(2).H = 30
        LSections(2).tw = 3
        LSections(2).k = 8

        ' Order decides the result. With t_min 4 and B_min 25, indices 0 to 2 fail on tw 3, and
        ' this row (tw 4, H 25) is returned before any larger angle.
        LSections(3).Name = "L25X4"
        LSections(3).H = 25
        LSections(3).tw = 4
        LSections(3).k = 7.5

        LSections(4).Name = "L30X4"
        LSections(4).H = 30
        LSections(4).tw = 4
        LSections(4).k = 9

        LSections(5).Name = "L35X4"
        LSections(5).H = 35
        LSections(5).tw = 4
        LSections(5).k = 10

        LSections(6).Name = "L30X5"
        LSections(6).H = 30
        LSections(6).tw = 5
        LSections(6).k = 10

        LSections(7).Name = "L40X4"
        LSections(7).H = 40
        LSections(7).tw = 4
        LSections(7).k = 10

        LSections(8).Name = "L30X6"
        LSections(8).H = 30
        LSections(8).tw = 6
        LSections(8).k = 11

        LSections(9).Name = "L35X5"
        LSections(9).H = 35
        LSections(9).tw = 5
        LSections(9).k = 10

        LSections(10).Name = "L45X4"
        LSections(10).H = 45
        LSections(10).tw = 4
        LSections(10).k = 11

        LSections(11).Name = "L40X5"
        LSections(11).H = 40
        LSections(11).tw = 5
        LSections(11).k = 11

        LSections(12).Name = "L35X6"
        LSections(12).H = 35
        LSections(12).tw = 6
        LSections(12).k = 11

        LSections(13).Name = "L50X4"
        LSections(13).H = 50
        LSections(13).tw = 4
        LSections(13).k = 11

        ' This is the only row with a fractional thickness, and its Name carries the decimal. A
        ' lookup must pass "L45X4.5" exactly.
        LSections(14).Name = "L45X4.5"
        LSections(14).H = 45
        LSections(14).tw = 4.5
        LSections(14).k = 11.5

        LSections(15).Name = "L45X5"
        LSections(15).H = 45
        LSections(15).tw = 5
        LSections(15).k = 12

        ' For t_min 5 and B_min 50, no earlier row has both tw of at least 5 and H of at least 50.
        ' L30X5, L35X5, L40X5 and L45X5 fail on H, and L50X4 fails on tw, so tBBasedAngle returns
        ' index 16.
        LSections(16).Name = "L50X5"
        LSections(16).H = 50
        LSections(16).tw = 5
        LSections(16).k = 12

        LSections(17).Name = "L50X6"
        LSections(17).H = 50
        LSections(17).tw = 6
        LSections(17).k = 13

        LSections(18).Name = "L60X5"
        LSections(18).H = 60
        LSections(18).tw = 5
        LSections(18).k = 13

        LSections(19).Name = "L50X7"
        LSections(19).H = 50
        LSections(19).tw = 7
        LSections(19).k = 14

        LSections(20).Name = "L60X6"
        LSections(20).H = 60
        LSections(20).tw = 6
        LSections(20).k = 14

        LSections(21).Name = "L70X6"
        LSections(21).H = 70
        LSections(21).tw = 6
        LSections(21).k = 15

        LSections(22).Name = "L65X7"
        LSections(22).H = 65
        LSections(22).tw = 7
        LSections(22).k = 16

        LSections(23).Name = "L75X6"
        LSections(23).H = 75
        LSections(23).tw = 6
        LSections(23).k = 15

        LSections(24).Name = "L60X8"
        LSections(24).H = 60
        LSections(24).tw = 8
        LSections(24).k = 16

        LSections(25).Name = "L80X6"
        LSections(25).H = 80
        LSections(25).tw = 6
        LSections(25).k = 16

        LSections(26).Name = "L70X7"
        LSections(26).H = 70
        LSections(26).tw = 7
        LSections(26).k = 16

        LSections(27).Name = "L75X7"
        LSections(27).H = 75
        LSections(27).tw = 7
        LSections(27).k = 17

        ' For t_min 6 and B_min 100, every earlier row has H of 80 or less, so this row at index
        ' 28 is the first fit.
        LSections(28).Name = "L100X6"
        LSections(28).H = 100
        LSections(28).tw = 6
        LSections(28).k = 18

        LSections(29).Name = "L90X7"
        LSections(29).H = 90
        LSections(29).tw = 7
        LSections(29).k = 18

        LSections(30).Name = "L80X8"
        LSections(30).H = 80
        LSections(30).tw = 8
        LSections(30).k = 18

        LSections(31).Name = "L110X6"
        LSections(31).H = 110
        LSections(31).tw = 6
        LSections(31).k = 16

        LSections(32).Name = "L90X8"
        LSections(32).H = 90
        LSections(32).tw = 8
        LSections(32).k = 19

        LSections(33).Name = "L80X10"
        LSections(33).H = 80
        LSections(33).tw = 10
        LSections(33).k = 20

        LSections(34).Name = "L100X8"
        LSections(34).H = 100
        LSections(34).tw = 8
        LSections(34).k = 20

        LSections(35).Name = "L90X9"
        LSections(35).H = 90
        LSections(35).tw = 9
        LSections(35).k = 20

        LSections(36).Name = "L90X10"
        LSections(36).H = 90
        LSections(36).tw = 10
        LSections(36).k = 21

        LSections(37).Name = "L110X10"
        LSections(37).H = 110
        LSections(37).tw = 10
        LSections(37).k = 22

        LSections(38).Name = "L100X12"
        LSections(38).H = 100
        LSections(38).tw = 12
        LSections(38).k = 24

        LSections(39).Name = "L120X10"
        LSections(39).H = 120
        LSections(39).tw = 10
        LSections(39).k = 23

        ' Holds the same values as index 39. Name lookups stop at the first match, so "L120X10"
        ' always resolves to index 39.
        LSections(40).Name = "L120X10"
        LSections(40).H = 120
        LSections(40).tw = 10
        LSections(40).k = 23

        LSections(41).Name = "L110X12"
        LSections(41).H = 110
        LSections(41).tw = 12
        LSections(41).k = 25

        LSections(42).Name = "L120X11"
        LSections(42).H = 120
        LSections(42).tw = 11
        LSections(42).k = 24

        LSections(43).Name = "L100X14"
        LSections(43).H = 100
        LSections(43).tw = 14
        LSections(43).k = 26

        LSections(44).Name = "L120X12"
        LSections(44).H = 120
        LSections(44).tw = 12
        LSections(44).k = 25

        LSections(45).Name = "L120X13"
        LSections(45).H = 120
        LSections(45).tw = 13
        LSections(45).k = 26

        LSections(46).Name = "L120X15"
        LSections(46).H = 120
        LSections(46).tw = 15
        LSections(46).k = 28

        LSections(47).Name = "L150X12"
        LSections(47).H = 150
        LSections(47).tw = 12
        LSections(47).k = 28

        LSections(48).Name = "L150X15"
        LSections(48).H = 150
        LSections(48).tw = 15
        LSections(48).k = 31

        LSections(49).Name = "L150X18"
        LSections(49).H = 150
        LSections(49).tw = 18
        LSections(49).k = 34

        LSections(50).Name = "L200X16"
        LSections(50).H = 200
        LSections(50).tw = 16
        LSections(50).k = 34

        LSections(51).Name = "L180X18"
        LSections(51).H = 180
        LSections(51).tw = 18
        LSections(51).k = 36

        LSections(52).Name = "L180X20"
        LSections(52).H = 180
        LSections(52).tw = 20
        LSections(52).k = 38

        LSections(53).Name = "L200X18"
        LSections(53).H = 200
        LSections(53).tw = 18
        LSections(53).k = 36

        ' Index 54 is the last row searched while LNumber is 55, and it is the row tBBasedAngle
        ' falls back to when nothing fits.
        LSections(54).Name = "L200X20"
        LSections(54).H = 200
        LSections(54).tw = 20
        LSections(54).k = 38

        ' Index 55 is filled but lies past LNumber - 1, so neither LSection nor tBBasedAngle can
        ' reach it unless LNumber is raised to 56. Raising it would also make this row the
        ' fallback.
        LSections(55).Name = "L200X24"
        LSections(55).H = 200
        LSections(55).tw = 24
        LSections(55).k = 42


    End Sub

    ''' <summary>
    ''' Returns the first of the first LNumber LSections entries whose Name equals the argument. The
    ''' match is on exact text with the = operator. When nothing matches, it returns a new default
    ''' SSection and raises no error.
    ''' </summary>
    Public Shared ReadOnly Property LSection(ByVal Name As String) As SSection
        Get
            ' Default result, kept when no entry matches.
            LSection = New SSection

            ' Declared before the For statement rather than in it, so the loop counter keeps its
            ' final value after Next and the test below can read it.
            Dim i As Integer
            ' Stops at the first match, so a name that appears twice resolves to the lower index.
            For i = 0 To LNumber - 1
                ' Example: LSection("L50X5") stops at index 16 and returns H 50, tw 5 and k 12.
                ' LSection("L200X24") finds nothing, because index 55 is never visited.
                If (LSections(i).Name = Name) Then
                    Exit For
                End If
            Next

            ' A For loop that runs to completion leaves i one past the end, that is, equal to
            ' LNumber. Exit For leaves i at the matching index. So i = LNumber means no match.
            If Not i = LNumber Then
                ' CreateLSectionList must have run first. Until then, no slot carries a real name,
                ' and every lookup ends on the default branch.
                LSection = LSections(i)
            Else
                ' The return value is still the default SSection assigned above.
                Exit Property
            End If


        End Get
    End Property


    ''' <summary>
    ''' Same search as LSection, but over Sections and bounded by SectionNumber. An unknown name
    ''' returns a default SSection rather than throwing, so callers cannot rely on an exception to
    ''' detect a bad name.
    ''' </summary>
    Public Shared ReadOnly Property frmSection(ByVal Name As String) As SSection
        Get
            ' A miss returns this fresh value, so a caller can detect an unknown name by checking
            ' whether the returned Name equals the one it asked for.
            frmSection = New SSection

            ' Kept outside the loop for the same reason as in LSection: the index after the loop
            ' encodes both hit and miss.
            Dim i As Integer
            ' The first match wins, so the lowest index with that name is returned.
            For i = 0 To SectionNumber - 1
                ' The comparison is on the whole string. For example, "IPE100" matches index 0 and
                ' never the "2IPE100" row at index 41, and "2UNP400" lands on index 97.
                If (Sections(i).Name = Name) Then
                    ' Leaving here keeps i at the matching index, which the branch below reads.
                    Exit For
                End If
            Next

            ' i equals SectionNumber only when the loop ran to the end without a match.
            If Not i = SectionNumber Then
                ' With SectionNumber at 99, every index from 0 to 98 is reachable, including the
                ' Box row. A smaller SectionNumber hides the rows at the end of the table first.
                frmSection = Sections(i)
            Else
                ' Leaving without assigning again keeps the default SSection set at the top of the
                ' getter.
                Exit Property
            End If


        End Get

    End Property

    ''' <summary>
    ''' Returns the first angle in table order whose tw is at least t_min and whose H is at least
    ''' B_min. This is the first fit, not the lightest or smallest. For example, with t_min 8 and
    ''' B_min 70, L35X6 at index 12 (H 35) and L60X8 at index 24 (H 60) fail, and L80X8 at index 30
    ''' is returned. With t_min 10 and B_min 100, L80X10 (H 80) and L90X10 (H 90) fail, and L110X10
    ''' at index 37 is returned.
    ''' </summary>
    Public Shared ReadOnly Property tBBasedAngle(ByVal t_min As Double, ByVal B_min As Double) As SSection
        Get
            ' Unlike LSection, no default result is set before the loop. Both branches below
            ' assign the return value, so the property never returns an unset result.
            Dim i As Integer
            ' Limits at or below the smallest row always hit index 0. For example, t_min 0 and
            ' B_min 0 return L20X3, as does t_min 3 with B_min 20.
            For i = 0 To LNumber - 1
                ' Both limits are inclusive, so a tw of 8 satisfies a t_min of 8, and an H of 80
                ' satisfies a B_min of 80.
                If t_min <= LSections(i).tw And B_min <= LSections(i).H Then
                    ' Leaving here keeps i at the first row that passed both tests. Later rows are
                    ' never compared, even if they fit more closely.
                    Exit For
                End If
            Next

            ' i equals LNumber only when no row passed both tests.
            If Not i = LNumber Then
                ' The row is returned as stored. Only Name, H, tw and k were filled, so callers
                ' should read only those fields from the result.
                tBBasedAngle = LSections(i)
            Else
                ' When no row meets both limits, this returns LSections(LNumber - 1) anyway, which
                ' is L200X20 while LNumber is 55. That row need not meet the limits: for example,
                ' a t_min of 25 yields a tw of 20. Callers must compare the result's tw and H with
                ' their limits to tell this fallback from a real fit. With an LNumber of 0 the
                ' index would be -1 and the array access throws.
                tBBasedAngle = LSections(LNumber - 1)
                ' Both branches end the getter, and this Exit Property only makes the early return
                ' explicit.
                Exit Property
            End If

        End Get
    End Property

    ''' <summary>
    ''' The fields from here to the end are instance members, not Shared. Each clsSharedParam object
    ''' gets its own copy, separate from the catalogue and SAP2000 handles above, and nothing in
    ''' this class reads or assigns them.
    ''' </summary>
    Public Secrets As System.Windows.Forms.AccessibleStates

    ''' <summary>
    ''' Reference-type field, so it holds Nothing until some caller assigns an image.
    ''' </summary>
    Public Images As System.Drawing.Image

    ''' <summary>
    ''' A control reference; it stays Nothing until assigned, and code that uses it must allow for
    ''' that.
    ''' </summary>
    Public Notes As System.Windows.Forms.RichTextBox

    Public Dreams As System.Drawing.ImageAnimator

    Public Love As System.ActivationContext

    ''' <summary>
    ''' Also a control reference that starts as Nothing. Nothing here creates or sizes the control.
    ''' </summary>
    Public Passwords As System.Windows.Forms.NumericUpDown

    Public Facemoush As System.Diagnostics.MonitoringDescriptionAttribute

    ''' <summary>
    ''' Enum field; as a value type it starts at the enum's zero value rather than Nothing.
    ''' </summary>
    Public Speaks As Microsoft.VisualBasic.AudioPlayMode

    Public Events As System.Windows.Forms.ControlEventArgs

    ''' <summary>
    ''' Another enum field, which also starts at the zero value of its type.
    ''' </summary>
    Public emmmm As System.Windows.Forms.AutoScaleMode

    ''' <summary>
    ''' Private, so only code inside clsSharedParam can reach it. Declared as ValueType, it can hold
    ''' any boxed value type and starts as Nothing.
    ''' </summary>
    Private YesPlease As System.ValueType


End Class
