''' <summary>
''' Holds the working state of one column base connection and fills parts of it from Excel, from
''' form controls and from the chosen column section. Each of the three LoadForce loaders replaces
''' Force with rows read from the workbook opened through frmMain. Each then closes that workbook
''' and quits Excel even on error, so a workbook must be opened again before the next load.
''' CheckLoadIsSpecial then copies per-row flags from the loads grid into the loaded Force, while
''' SetHandyForce builds a separate one-item Force_Handy from text boxes. SetMaterial derives
''' concrete moduli from the typed strengths, and CreateDrawingColumn turns ColSec and the Base
''' plate sizes into line segments in ColPointLists for a ZedGraph plot.
''' </summary>
Public Class clsConnection
    ''                  Variable
    Public ColSec As SSection

    Public Base As New clsBase
    Public Bolts As New clsBolts
    Public Stiffners As New clsStiffner
    ''' <summary>
    ''' Column outline as separate line segments, each list holding exactly two points;
    ''' CreateDrawingColumn rebuilds it from scratch on each call for a recognised section type.
    ''' </summary>
    Public ColPointLists As SPoint
    ''' <summary>
    ''' Offsets added to every outline point, so the column, built around its own center, lands at
    ''' the plate center shifted by the eccentricities.
    ''' </summary>
    Public ColDeltaX As Double, ColDeltaY As Double


    ''' <summary>
    ''' Loads used for design, replaced whole by each loader; its arrays are parallel and valid from
    ''' 0 to NumberItems - 1.
    ''' </summary>
    Public Force As SForce
    ''' <summary>
    ''' One-item load set typed by hand, kept apart from Force so loading from Excel does not
    ''' overwrite it.
    ''' </summary>
    Public Force_Handy As SForce
    Public Force_Analysis As SForce
    Public IsAutoForce As Boolean

    ''' <summary>
    ''' Filled by SetMaterial from the form, which must run before anything reads Ec, GC or
    ''' KCFactor.
    ''' </summary>
    Public Material As SMaterial

    Public DesignType As DsignType
    Public SAPModelling As New clsGeneratSAPModel
    Public Hcol As Double
    Public PTashdid As Double, VTashdid As Double, M1Tashdid As Double

    Public IsShearConsidered As Boolean
    
#Region "LaoadFileFromExcel"
    ''' <summary>
    ''' Reads one row per load from the "Joint Reactions" sheet, starting at row 4, until column 1
    ''' is blank. Columns map as joint 1, combo 2, step 4, V1 5, V2 6, P 7, M1 8, M2 9.
    ''' </summary>
    Public Sub LoadForce_SAP2000()
        Force = New SForce
        Try
        frmMain.xlWorkSheet = frmMain.xlWorkBook.Worksheets("Joint Reactions") ' نام ورق اکسل
        ' The test looks at row NumberItems + 4 before the increment and the reads use NumberItems
        ' + 3 after it, so both address the same row: the first pass tests and reads row 4.
        Do Until frmMain.xlWorkSheet.Cells(Force.NumberItems + 4, 1).value = Nothing
            Force.NumberItems = Force.NumberItems + 1
            ' Each row grows every parallel array by one with ReDim Preserve. IsSpecial gets a
            ' slot but stays False until CheckLoadIsSpecial runs.
            ReDim Preserve Force.JointName(Force.NumberItems - 1)
            ReDim Preserve Force.CmbName(Force.NumberItems - 1)
            ReDim Preserve Force.StepType(Force.NumberItems - 1)
            ReDim Preserve Force.IsSpecial(Force.NumberItems - 1)
            ReDim Preserve Force.P(Force.NumberItems - 1)
            ReDim Preserve Force.M1(Force.NumberItems - 1)
            ReDim Preserve Force.M2(Force.NumberItems - 1)
            ReDim Preserve Force.V1(Force.NumberItems - 1)
            ReDim Preserve Force.V2(Force.NumberItems - 1)
            ReDim Preserve Force.CmbGenerateName(Force.NumberItems - 1)
            Force.JointName(Force.NumberItems - 1) = frmMain.xlWorkSheet.Cells(Force.NumberItems + 3, 1).value
            Force.CmbName(Force.NumberItems - 1) = frmMain.xlWorkSheet.Cells(Force.NumberItems + 3, 2).value
            Force.StepType(Force.NumberItems - 1) = frmMain.xlWorkSheet.Cells(Force.NumberItems + 3, 4).value
            ' Every force and moment is stored with its sign flipped, so later code sees the
            ' reaction reversed.
            Force.P(Force.NumberItems - 1) = -frmMain.xlWorkSheet.Cells(Force.NumberItems + 3, 7).value
            Force.M1(Force.NumberItems - 1) = -frmMain.xlWorkSheet.Cells(Force.NumberItems + 3, 8).value
            Force.M2(Force.NumberItems - 1) = -frmMain.xlWorkSheet.Cells(Force.NumberItems + 3, 9).value
            Force.V1(Force.NumberItems - 1) = -frmMain.xlWorkSheet.Cells(Force.NumberItems + 3, 5).value
            Force.V2(Force.NumberItems - 1) = -frmMain.xlWorkSheet.Cells(Force.NumberItems + 3, 6).value

            ' Key that tells rows apart, e.g. joint 12, combo COMB1, step Max gives
            ' "12-COMB1-Max".
            Force.CmbGenerateName(Force.NumberItems - 1) = Force.JointName(Force.NumberItems - 1) & "-" & Force.CmbName(Force.NumberItems - 1) & "-" & Force.StepType(Force.NumberItems - 1)
        Loop
        Finally
        ' Runs on success or failure, so Excel never stays open, but the workbook is gone for any
        ' later loader call.
        frmMain.xlWorkBook.Close()
        frmMain.xlApp.Quit()
        End Try
    End Sub
    ''' <summary>
    ''' Same sheet name and first row as LoadForce_SAP2000, but the step is read from column 1, the
    ''' joint from column 2 and the combo from column 4. The loop still stops at the first blank
    ''' column 1, which here is the step column.
    ''' </summary>
    Public Sub LoadForce_ETABS()
        Force = New SForce
        Try
        frmMain.xlWorkSheet = frmMain.xlWorkBook.Worksheets("Joint Reactions") ' نام ورق اکسل
        Do Until frmMain.xlWorkSheet.Cells(Force.NumberItems + 4, 1).value = Nothing
            Force.NumberItems = Force.NumberItems + 1
            ReDim Preserve Force.JointName(Force.NumberItems - 1)
            ReDim Preserve Force.CmbName(Force.NumberItems - 1)
            ReDim Preserve Force.StepType(Force.NumberItems - 1)
            ReDim Preserve Force.IsSpecial(Force.NumberItems - 1)
            ReDim Preserve Force.P(Force.NumberItems - 1)
            ReDim Preserve Force.M1(Force.NumberItems - 1)
            ReDim Preserve Force.M2(Force.NumberItems - 1)
            ReDim Preserve Force.V1(Force.NumberItems - 1)
            ReDim Preserve Force.V2(Force.NumberItems - 1)
            ReDim Preserve Force.CmbGenerateName(Force.NumberItems - 1)

            Force.JointName(Force.NumberItems - 1) = frmMain.xlWorkSheet.Cells(Force.NumberItems + 3, 2).value
            Force.CmbName(Force.NumberItems - 1) = frmMain.xlWorkSheet.Cells(Force.NumberItems + 3, 4).value
            Force.StepType(Force.NumberItems - 1) = frmMain.xlWorkSheet.Cells(Force.NumberItems + 3, 1).value
            Force.P(Force.NumberItems - 1) = -frmMain.xlWorkSheet.Cells(Force.NumberItems + 3, 7).value
            Force.M1(Force.NumberItems - 1) = -frmMain.xlWorkSheet.Cells(Force.NumberItems + 3, 8).value
            Force.M2(Force.NumberItems - 1) = -frmMain.xlWorkSheet.Cells(Force.NumberItems + 3, 9).value
            Force.V1(Force.NumberItems - 1) = -frmMain.xlWorkSheet.Cells(Force.NumberItems + 3, 5).value
            Force.V2(Force.NumberItems - 1) = -frmMain.xlWorkSheet.Cells(Force.NumberItems + 3, 6).value
            ' The key leaves out the step, so two rows of the same joint and combo get the same
            ' name.
            Force.CmbGenerateName(Force.NumberItems - 1) = Force.JointName(Force.NumberItems - 1) & "-" & Force.CmbName(Force.NumberItems - 1)
        Loop
        Finally
        frmMain.xlWorkBook.Close()
        frmMain.xlApp.Quit()
        End Try
    End Sub
    ''' <summary>
    ''' Reads "Sheet1" with the joint in column 2, the combo in 3, V1 in 4, V2 in 5, P in 6, M1 in 7
    ''' and M2 in 8.
    ''' </summary>
    Public Sub LoadForce_ETABS9()
        Force = New SForce
        Try
        frmMain.xlWorkSheet = frmMain.xlWorkBook.Worksheets("Sheet1") ' نام ورق اکسل
        ' The test checks row NumberItems + 1 before the increment while the reads use NumberItems
        ' + 1 after it, so pass k tests row k and reads row k + 1. With rows 1 to 5 filled, it
        ' reads rows 2 to 6, and row 6 is blank.
        Do Until frmMain.xlWorkSheet.Cells(Force.NumberItems + 1, 1).value = Nothing
            Force.NumberItems = Force.NumberItems + 1
            ReDim Preserve Force.JointName(Force.NumberItems - 1)
            ReDim Preserve Force.CmbName(Force.NumberItems - 1)
            ReDim Preserve Force.StepType(Force.NumberItems - 1)
            ReDim Preserve Force.IsSpecial(Force.NumberItems - 1)
            ReDim Preserve Force.P(Force.NumberItems - 1)
            ReDim Preserve Force.M1(Force.NumberItems - 1)
            ReDim Preserve Force.M2(Force.NumberItems - 1)
            ReDim Preserve Force.V1(Force.NumberItems - 1)
            ReDim Preserve Force.V2(Force.NumberItems - 1)
            ReDim Preserve Force.CmbGenerateName(Force.NumberItems - 1)

            Force.JointName(Force.NumberItems - 1) = frmMain.xlWorkSheet.Cells(Force.NumberItems + 1, 2).value
            Force.CmbName(Force.NumberItems - 1) = frmMain.xlWorkSheet.Cells(Force.NumberItems + 1, 3).value
            Force.P(Force.NumberItems - 1) = -frmMain.xlWorkSheet.Cells(Force.NumberItems + 1, 6).value
            Force.M1(Force.NumberItems - 1) = -frmMain.xlWorkSheet.Cells(Force.NumberItems + 1, 7).value
            Force.M2(Force.NumberItems - 1) = -frmMain.xlWorkSheet.Cells(Force.NumberItems + 1, 8).value
            Force.V1(Force.NumberItems - 1) = -frmMain.xlWorkSheet.Cells(Force.NumberItems + 1, 4).value
            Force.V2(Force.NumberItems - 1) = -frmMain.xlWorkSheet.Cells(Force.NumberItems + 1, 5).value
            Force.CmbGenerateName(Force.NumberItems - 1) = Force.JointName(Force.NumberItems - 1) & "-" & Force.CmbName(Force.NumberItems - 1)
        Loop
        ' Drops the blank item read last, so in that example NumberItems ends at 4 for data rows 2
        ' to 5. The arrays keep one extra trailing slot, and only NumberItems bounds the valid
        ' items.
        Force.NumberItems = Force.NumberItems - 1
        Finally
        frmMain.xlWorkBook.Close()
        frmMain.xlApp.Quit()
        End Try
    End Sub
#End Region

#Region "LoadForce"
    ''' <summary>
    ''' Grid row i is matched to force item i, so the grid must list the items in the same order
    ''' with at least NumberItems rows. Column 3 is the special flag. Each flag is set or cleared
    ''' from the grid on every call.
    ''' </summary>
    Public Sub CheckLoadIsSpecial()
        Dim i As Integer
        ' Runs on the Force currently loaded; with zero items the loop body never runs.
        For i = 0 To Force.NumberItems - 1
            If frmMain.DataGridLoads.Rows(i).Cells(3).Value = True Then
                Force.IsSpecial(i) = True
            Else
                Force.IsSpecial(i) = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Builds a single load from the text boxes. CDbl throws if a box holds text that is not a
    ''' number.
    ''' </summary>
    Public Sub SetHandyForce()
        Force_Handy = New SForce
        Force_Handy.NumberItems = Force_Handy.NumberItems + 1
        ' On a new SForce these ReDims give every array exactly one element at index 0.
        ReDim Preserve Force_Handy.JointName(0)
        ReDim Preserve Force_Handy.CmbName(0)
        ReDim Preserve Force_Handy.StepType(0)
        ReDim Preserve Force_Handy.IsSpecial(0)
        ReDim Preserve Force_Handy.P(0)
        ReDim Preserve Force_Handy.M1(0)
        ReDim Preserve Force_Handy.M2(0)
        ReDim Preserve Force_Handy.V1(0)
        ReDim Preserve Force_Handy.V2(0)
        ReDim Preserve Force_Handy.CmbGenerateName(0)
        Force_Handy.JointName(0) = "1"
        Force_Handy.CmbName(0) = frmMain.txtCombo.Text
        Force_Handy.StepType(0) = ""
        ' Only P is negated here, while the loaders negate all five values, so typed moments and
        ' shears keep the sign the user enters.
        Force_Handy.P(0) = -CDbl(frmMain.txtP.Text)
        Force_Handy.M1(0) = CDbl(frmMain.txtM1.Text)
        Force_Handy.M2(0) = CDbl(frmMain.txtM2.Text)
        Force_Handy.V1(0) = CDbl(frmMain.txtV1.Text)
        Force_Handy.V2(0) = CDbl(frmMain.txtV2.Text)
        If frmMain.chkSpecial.Checked = True Then
            Force_Handy.IsSpecial(0) = True
        Else
            Force_Handy.IsSpecial(0) = False
        End If
        ' StepType is empty, so the key ends with a dash, e.g. combo C1 gives "1-C1-".
        Force_Handy.CmbGenerateName(0) = Force_Handy.JointName(0) & "-" & Force_Handy.CmbName(0) & "-" & Force_Handy.StepType(0)
    End Sub

#End Region

#Region "LoadDesignCriteria"
    ''' <summary>
    ''' Reads the three strengths and derives the concrete stiffness values from fc with fixed
    ''' ratios of 0.2 and 0.3.
    ''' </summary>
    Public Sub SetMaterial()
        Material.fc = CDbl(frmMain.txtfc.Text)
        Material.Fy = CDbl(frmMain.txtFy.Text)
        Material.Fu = CDbl(frmMain.txtFu.Text)

        Material.NooC = 0.2
        Material.NooS = 0.3
        ' Worked example: fc = 25 gives Ec = 5000 * 5 = 25000.
        Material.Ec = 5000 * Math.Pow(Material.fc, 0.5)
        ' G = E / (2 * (1 + ratio)) with the concrete ratio, so Ec = 25000 gives GC = 25000 / 2.4,
        ' about 10417.
        Material.GC = Material.Ec / (2 * (1 + Material.NooC))

        ' 1.3 / (1 - 0.2) = 1.625, so GC of about 10417 gives KCFactor of about 16927.
        Material.KCFactor = 1.3 * Material.GC / (1 - Material.NooC)
    End Sub
#End Region

    ''' <summary>
    ''' Builds the column outline as line segments centered on the column and shifted onto the base
    ''' plate. The section type picks the segments, and Base.ColumnIsZero picks one of two
    ''' orientations 90 degrees apart. For any other type, ColPointLists keeps whatever it held
    ''' before.
    ''' </summary>
    Public Sub CreateDrawingColumn()
        ' Example: Bx = 400 and eX = 20 give ColDeltaX = 220, the plate center moved 20 along x.
        ColDeltaX = Base.eX + Base.Bx / 2
        ColDeltaY = Base.ey + Base.By / 2
        ' Three segments: two flange lines and the web line between their midpoints.
        If ColSec.type = Sectype.I Then
            ReDim ColPointLists.List(2)
            ColPointLists.List(0) = New ZedGraph.PointPairList()
            ColPointLists.List(1) = New ZedGraph.PointPairList()
            ColPointLists.List(2) = New ZedGraph.PointPairList()
            ' In this orientation B runs along x and H along y. In the other branch the same shape
            ' is rotated, with H along x and B along y.
            If Base.ColumnIsZero Then
                ColPointLists.List(0).Add(-ColSec.B / 2 + ColDeltaX, ColSec.H / 2 + ColDeltaY)
                ColPointLists.List(0).Add(ColSec.B / 2 + ColDeltaX, ColSec.H / 2 + ColDeltaY)
                ColPointLists.List(1).Add(0 + ColDeltaX, ColSec.H / 2 + ColDeltaY)
                ColPointLists.List(1).Add(0 + ColDeltaX, -ColSec.H / 2 + ColDeltaY)
                ColPointLists.List(2).Add(-ColSec.B / 2 + ColDeltaX, -ColSec.H / 2 + ColDeltaY)
                ColPointLists.List(2).Add(ColSec.B / 2 + ColDeltaX, -ColSec.H / 2 + ColDeltaY)
            Else
                ColPointLists.List(0).Add(-ColSec.H / 2 + ColDeltaX, -ColSec.B / 2 + ColDeltaY)
                ColPointLists.List(0).Add(-ColSec.H / 2 + ColDeltaX, ColSec.B / 2 + ColDeltaY)
                ColPointLists.List(1).Add(-ColSec.H / 2 + ColDeltaX, 0 + ColDeltaY)
                ColPointLists.List(1).Add(ColSec.H / 2 + ColDeltaX, 0 + ColDeltaY)
                ColPointLists.List(2).Add(ColSec.H / 2 + ColDeltaX, -ColSec.B / 2 + ColDeltaY)
                ColPointLists.List(2).Add(ColSec.H / 2 + ColDeltaX, ColSec.B / 2 + ColDeltaY)
            End If
            
        ElseIf ColSec.type = Sectype.II Then
            ' Four segments forming a closed rectangle of width B / 2 + e and height H. Lists 0
            ' and 2 are the top and bottom, and lists 1 and 3 are the sides.
            ReDim ColPointLists.List(3)
            ColPointLists.List(0) = New ZedGraph.PointPairList()
            ColPointLists.List(1) = New ZedGraph.PointPairList()
            ColPointLists.List(2) = New ZedGraph.PointPairList()
            ColPointLists.List(3) = New ZedGraph.PointPairList()
            If Base.ColumnIsZero Then
                ' Half-width is B / 4 + e / 2. For example, B = 200 and e = 100 give 100, so the
                ' box spans 200 across.
                ColPointLists.List(0).Add(-ColSec.B / 4 - ColSec.e / 2 + ColDeltaX, ColSec.H / 2 + ColDeltaY)
                ColPointLists.List(0).Add(ColSec.B / 4 + ColSec.e / 2 + ColDeltaX, ColSec.H / 2 + ColDeltaY)
                ColPointLists.List(3).Add(-ColSec.B / 4 - ColSec.e / 2 + ColDeltaX, -ColSec.H / 2 + ColDeltaY)
                ColPointLists.List(3).Add(-ColSec.B / 4 - ColSec.e / 2 + ColDeltaX, ColSec.H / 2 + ColDeltaY)
                ColPointLists.List(1).Add(ColSec.B / 4 + ColSec.e / 2 + ColDeltaX, -ColSec.H / 2 + ColDeltaY)
                ColPointLists.List(1).Add(ColSec.B / 4 + ColSec.e / 2 + ColDeltaX, ColSec.H / 2 + ColDeltaY)
                ColPointLists.List(2).Add(-ColSec.B / 4 - ColSec.e / 2 + ColDeltaX, -ColSec.H / 2 + ColDeltaY)
                ColPointLists.List(2).Add(ColSec.B / 4 + ColSec.e / 2 + ColDeltaX, -ColSec.H / 2 + ColDeltaY)
            Else
                ' Rotated case: the same rectangle with H along x and B / 2 + e along y, traced in
                ' order from top to right, bottom and left.
                ColPointLists.List(0).Add(-ColSec.H / 2 + ColDeltaX, ColSec.B / 4 + ColSec.e / 2 + ColDeltaY)
                ColPointLists.List(0).Add(ColSec.H / 2 + ColDeltaX, ColSec.B / 4 + ColSec.e / 2 + ColDeltaY)
                ColPointLists.List(1).Add(ColSec.H / 2 + ColDeltaX, ColSec.B / 4 + ColSec.e / 2 + ColDeltaY)
                ColPointLists.List(1).Add(ColSec.H / 2 + ColDeltaX, -ColSec.B / 4 - ColSec.e / 2 + ColDeltaY)
                ColPointLists.List(2).Add(ColSec.H / 2 + ColDeltaX, -ColSec.B / 4 - ColSec.e / 2 + ColDeltaY)
                ColPointLists.List(2).Add(-ColSec.H / 2 + ColDeltaX, -ColSec.B / 4 - ColSec.e / 2 + ColDeltaY)
                ColPointLists.List(3).Add(-ColSec.H / 2 + ColDeltaX, -ColSec.B / 4 - ColSec.e / 2 + ColDeltaY)
                ColPointLists.List(3).Add(-ColSec.H / 2 + ColDeltaX, ColSec.B / 4 + ColSec.e / 2 + ColDeltaY)
            End If
            
        ElseIf ColSec.type = Sectype.UU Then
            ' Four segments forming a closed rectangle of width B + e and height H. For example, B
            ' = 100 and e = 50 give a half-width of 75.
            ReDim ColPointLists.List(3)
            ColPointLists.List(0) = New ZedGraph.PointPairList()
            ColPointLists.List(1) = New ZedGraph.PointPairList()
            ColPointLists.List(2) = New ZedGraph.PointPairList()
            ColPointLists.List(3) = New ZedGraph.PointPairList()
            If Base.ColumnIsZero Then
                ColPointLists.List(0).Add(-ColSec.B / 2 - ColSec.e / 2 + ColDeltaX, ColSec.H / 2 + ColDeltaY)
                ColPointLists.List(0).Add(ColSec.B / 2 + ColSec.e / 2 + ColDeltaX, ColSec.H / 2 + ColDeltaY)
                ColPointLists.List(1).Add(ColSec.B / 2 + ColSec.e / 2 + ColDeltaX, ColSec.H / 2 + ColDeltaY)
                ColPointLists.List(1).Add(ColSec.B / 2 + ColSec.e / 2 + ColDeltaX, -ColSec.H / 2 + ColDeltaY)
                ColPointLists.List(2).Add(ColSec.B / 2 + ColSec.e / 2 + ColDeltaX, -ColSec.H / 2 + ColDeltaY)
                ColPointLists.List(2).Add(-ColSec.B / 2 - ColSec.e / 2 + ColDeltaX, -ColSec.H / 2 + ColDeltaY)
                ColPointLists.List(3).Add(-ColSec.B / 2 - ColSec.e / 2 + ColDeltaX, -ColSec.H / 2 + ColDeltaY)
                ColPointLists.List(3).Add(-ColSec.B / 2 - ColSec.e / 2 + ColDeltaX, ColSec.H / 2 + ColDeltaY)

            Else
                ' Rotated case: H along x and B + e along y, with the segments in the same order
                ' as the first branch.
                ColPointLists.List(0).Add(-ColSec.H / 2 + ColDeltaX, ColSec.B / 2 + ColSec.e / 2 + ColDeltaY)
                ColPointLists.List(0).Add(ColSec.H / 2 + ColDeltaX, ColSec.B / 2 + ColSec.e / 2 + ColDeltaY)
                ColPointLists.List(1).Add(ColSec.H / 2 + ColDeltaX, ColSec.B / 2 + ColSec.e / 2 + ColDeltaY)
                ColPointLists.List(1).Add(ColSec.H / 2 + ColDeltaX, -ColSec.B / 2 - ColSec.e / 2 + ColDeltaY)
                ColPointLists.List(2).Add(ColSec.H / 2 + ColDeltaX, -ColSec.B / 2 - ColSec.e / 2 + ColDeltaY)
                ColPointLists.List(2).Add(-ColSec.H / 2 + ColDeltaX, -ColSec.B / 2 - ColSec.e / 2 + ColDeltaY)
                ColPointLists.List(3).Add(-ColSec.H / 2 + ColDeltaX, -ColSec.B / 2 - ColSec.e / 2 + ColDeltaY)
                ColPointLists.List(3).Add(-ColSec.H / 2 + ColDeltaX, ColSec.B / 2 + ColSec.e / 2 + ColDeltaY)
            End If

        ElseIf ColSec.type = Sectype.Box Then
            ' Four segments forming the B by H outer rectangle, with no inner wall drawn.
            ReDim ColPointLists.List(3)
            ColPointLists.List(0) = New ZedGraph.PointPairList()
            ColPointLists.List(1) = New ZedGraph.PointPairList()
            ColPointLists.List(2) = New ZedGraph.PointPairList()
            ColPointLists.List(3) = New ZedGraph.PointPairList()
            If Base.ColumnIsZero Then
                ColPointLists.List(0).Add(-ColSec.B / 2 + ColDeltaX, ColSec.H / 2 + ColDeltaY)
                ColPointLists.List(0).Add(ColSec.B / 2 + ColDeltaX, ColSec.H / 2 + ColDeltaY)
                ColPointLists.List(1).Add(ColSec.B / 2 + ColDeltaX, ColSec.H / 2 + ColDeltaY)
                ColPointLists.List(1).Add(ColSec.B / 2 + ColDeltaX, -ColSec.H / 2 + ColDeltaY)
                ColPointLists.List(2).Add(ColSec.B / 2 + ColDeltaX, -ColSec.H / 2 + ColDeltaY)
                ColPointLists.List(2).Add(-ColSec.B / 2 + ColDeltaX, -ColSec.H / 2 + ColDeltaY)
                ColPointLists.List(3).Add(-ColSec.B / 2 + ColDeltaX, -ColSec.H / 2 + ColDeltaY)
                ColPointLists.List(3).Add(-ColSec.B / 2 + ColDeltaX, ColSec.H / 2 + ColDeltaY)
            Else

                ' Rotated case: H along x and B along y.
                ColPointLists.List(0).Add(-ColSec.H / 2 + ColDeltaX, ColSec.B / 2 + ColDeltaY)
                ColPointLists.List(0).Add(ColSec.H / 2 + ColDeltaX, ColSec.B / 2 + ColDeltaY)
                ColPointLists.List(1).Add(ColSec.H / 2 + ColDeltaX, ColSec.B / 2 + ColDeltaY)
                ColPointLists.List(1).Add(ColSec.H / 2 + ColDeltaX, -ColSec.B / 2 + ColDeltaY)
                ColPointLists.List(2).Add(ColSec.H / 2 + ColDeltaX, -ColSec.B / 2 + ColDeltaY)
                ColPointLists.List(2).Add(-ColSec.H / 2 + ColDeltaX, -ColSec.B / 2 + ColDeltaY)
                ColPointLists.List(3).Add(-ColSec.H / 2 + ColDeltaX, -ColSec.B / 2 + ColDeltaY)
                ColPointLists.List(3).Add(-ColSec.H / 2 + ColDeltaX, ColSec.B / 2 + ColDeltaY)
            End If


        End If
    End Sub

    
End Class
