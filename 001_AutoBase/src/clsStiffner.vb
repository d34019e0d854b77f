''' <summary>
''' Builds stiffener line segments for a plate drawing from guide lines the user enters in the main
''' form's grid. CreateGudeLines reads the grid into GuideLines and sorts each distance into the X
''' list (lines at that y, running along x) or the Y list (lines at that x, running along y).
''' CreateMainGuideLines takes two X and two Y values from the column's point lists. CreateStiffners
''' then walks the guides, and a split routine picked by section type and ColumnIsZero appends
''' two-point ZedGraph lists to Stiffners, spanning 0 to Base.Bx or Base.By and leaving a gap across
''' the column band. Both guide builders must run before CreateStiffners, and ClearStiffners empties
''' the grid and the stored guides and stiffeners.
''' </summary>
Public Class clsStiffner
    ''' <summary>
    ''' Guide lines read from the grid: NumberItem must be set before CreateGudeLines, Distance and
    ''' IsParallelX hold the rows in grid order, and X and Y hold the same distances split by
    ''' direction with XNumber and YNumber as their counts.
    ''' </summary>
    Public GuideLines As SGuideLine
    ''' <summary>
    ''' Two X and two Y coordinates taken from the column's point lists; the split routines use
    ''' Y(0)..Y(1) as an x band and X(0)..X(1) as a y band to cut stiffeners around.
    ''' </summary>
    Public MainGuideLines As SMainGuidLine

    ''' <summary>
    ''' Result of CreateStiffners: ListX holds segments at constant y, ListY segments at constant x,
    ''' each a PointPairList of exactly two points, with XNumber and YNumber as the counts.
    ''' </summary>
    Public Stiffners As SStiffner
    Public ts, Hs As Double

    ''' <summary>
    ''' Needs GuideLines.NumberItem set and at least that many rows in DataGrid1; column 2 gives the
    ''' distance and column 1 the direction.
    ''' </summary>
    Public Sub CreateGudeLines()
        ' ReDim without Preserve drops earlier distances; with NumberItem = 0 both arrays are
        ' empty and the loops are skipped.
        ReDim GuideLines.Distance(GuideLines.NumberItem - 1)
        ReDim GuideLines.IsParallelX(GuideLines.NumberItem - 1)
        For i = 0 To GuideLines.NumberItem - 1
            GuideLines.Distance(i) = frmMain.DataGrid1.Rows(i).Cells(2).Value
            ' Only a direction cell equal to the text X marks a guide parallel to X; any other
            ' value, including a blank cell, makes it a Y guide.
            If frmMain.DataGrid1.Rows(i).Cells(1).Value = "X" Then
                GuideLines.IsParallelX(i) = True
            Else
                GuideLines.IsParallelX(i) = False
            End If
        Next
        ' Counts restart at zero on each call and the arrays grow by one per match, so X and Y
        ' keep grid order. Example: rows (X,50), (Y,120), (X,200) give X = {50, 200} and Y =
        ' {120}.
        GuideLines.XNumber = 0
        GuideLines.YNumber = 0
        For i = 0 To GuideLines.NumberItem - 1
            If GuideLines.IsParallelX(i) Then
                GuideLines.XNumber = GuideLines.XNumber + 1
                ' Preserve keeps the entries already stored while the array grows by one slot.
                ReDim Preserve GuideLines.X(GuideLines.XNumber - 1)
                GuideLines.X(GuideLines.XNumber - 1) = GuideLines.Distance(i)
            Else
                GuideLines.YNumber = GuideLines.YNumber + 1
                ReDim Preserve GuideLines.Y(GuideLines.YNumber - 1)
                GuideLines.Y(GuideLines.YNumber - 1) = GuideLines.Distance(i)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Empties the grid and resets the stored guide lines and stiffeners; MainGuideLines is left as
    ''' it is.
    ''' </summary>
    Public Sub ClearStiffners()
        frmMain.DataGrid1.Rows.Clear()
        Stiffners = Nothing
        GuideLines = Nothing
    End Sub
    ''' <summary>
    ''' Fills the two-element MainGuideLines arrays from ColPointLists; Y values come from point X
    ''' coordinates and X values from point Y coordinates, matching how the split routines use Y as
    ''' an x position and X as a y position.
    ''' </summary>
    Public Sub CreateMainGuideLines()
        ' ReDim discards previous values, so each call rebuilds both pairs from the current
        ' connection. The split routines' between tests only match when X(0) < X(1) and Y(0) <
        ' Y(1), so the point order in these lists decides whether middle guides get cut.
        ReDim MainGuideLines.X(1)
        ReDim MainGuideLines.Y(1)
        If frmMain.Connection.ColSec.type = Sectype.I Then
            If frmMain.Connection.Base.ColumnIsZero Then
                MainGuideLines.Y(0) = frmMain.Connection.ColPointLists.List(0)(0).X
                MainGuideLines.Y(1) = frmMain.Connection.ColPointLists.List(0)(1).X
                MainGuideLines.X(0) = frmMain.Connection.ColPointLists.List(2)(0).Y
                MainGuideLines.X(1) = frmMain.Connection.ColPointLists.List(0)(0).Y
            Else
                MainGuideLines.Y(0) = frmMain.Connection.ColPointLists.List(0)(0).X
                MainGuideLines.Y(1) = frmMain.Connection.ColPointLists.List(2)(1).X
                MainGuideLines.X(0) = frmMain.Connection.ColPointLists.List(0)(0).Y
                MainGuideLines.X(1) = frmMain.Connection.ColPointLists.List(0)(1).Y
            End If
        Else
            MainGuideLines.Y(0) = frmMain.Connection.ColPointLists.List(0)(0).X
            MainGuideLines.Y(1) = frmMain.Connection.ColPointLists.List(0)(1).X
            MainGuideLines.X(0) = frmMain.Connection.ColPointLists.List(2)(0).Y
            MainGuideLines.X(1) = frmMain.Connection.ColPointLists.List(0)(0).Y
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the whole result on each call: every X guide is processed before any Y guide, so
    ''' ListX and ListY follow the order set by CreateGudeLines. GuideLines and MainGuideLines must
    ''' already be filled; the shape and ColumnIsZero flags are read once here and passed down.
    ''' </summary>
    Public Sub CreateStiffners()
        Dim IsIshape, IsZero As Boolean
        ' The split routines only append, so the result is reset first and their counts start
        ' again from zero.
        Stiffners = Nothing
        If frmMain.Connection.Base.ColumnIsZero Then
            IsZero = True
        End If
        If frmMain.Connection.ColSec.type = Sectype.I Then IsIshape = True
        ' Each X guide appends one or two entries to ListX, depending on where it lies against the
        ' column band.
        For i = 0 To GuideLines.XNumber - 1
            Create_X_Stiff_FirstStep(IsIshape, IsZero, i)
        Next i
        For i = 0 To GuideLines.YNumber - 1
            Create_Y_Stiff_FirstStep(IsIshape, IsZero, i)
        Next
    End Sub
    ''' <summary>
    ''' Chooses the split routine for one X guide; with no X guides it does nothing, and box
    ''' sections use SplitForBox_X whatever ColumnIsZero is.
    ''' </summary>
    Public Sub Create_X_Stiff_FirstStep(ByVal IsIshape As Boolean, ByVal IsZero As Boolean,
                                        ByVal Index As Integer)
        If GuideLines.XNumber > 0 Then
            If IsIshape Then
                If IsZero Then
                    SplitForIShapeZero_X(Index)
                Else
                    SplitForIShapeNotZero_X(Index)
                End If
            Else
                SplitForBox_X(Index)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Chooses the split routine for one Y guide; with no Y guides it does nothing, and box
    ''' sections use SplitForBox_Y whatever ColumnIsZero is.
    ''' </summary>
    Public Sub Create_Y_Stiff_FirstStep(ByVal IsIshape As Boolean, ByVal IsZero As Boolean,
                                        ByVal Index As Integer)
        If GuideLines.YNumber > 0 Then
            If IsIshape Then
                If IsZero Then
                    SplitForIShapeZero_Y(Index)
                Else
                    SplitForIShapeNotZero_Y(Index)
                End If
            Else
                SplitForBox_Y(Index)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends the pieces of one horizontal guide at y = X(Index). A guide exactly on X(0) or X(1),
    ''' or strictly between them, is cut into 0..Y(0) and Y(1)..Bx, leaving the column band open;
    ''' any other guide spans 0..Bx. Example: Y = {100, 300}, X = {120, 400}, Bx = 500, guide 150
    ''' gives (0,150)-(100,150) and (300,150)-(500,150).
    ''' </summary>
    Private Sub SplitForIShapeZero_X(ByVal Index As Integer)
        ' Equality is exact on Doubles, so a distance that differs from the column value by
        ' rounding falls through to the range test or to the full-width case.
        If GuideLines.X(Index) = MainGuideLines.X(0) Then
            Stiffners.XNumber = Stiffners.XNumber + 1
            ReDim Preserve Stiffners.ListX(Stiffners.XNumber - 1)
            ' Each stiffener is a new two-point list whose points are added as (x, y).
            Stiffners.ListX(Stiffners.XNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListX(Stiffners.XNumber - 1).Add(0, MainGuideLines.X(0))
            Stiffners.ListX(Stiffners.XNumber - 1).Add(MainGuideLines.Y(0), MainGuideLines.X(0))
            Stiffners.XNumber = Stiffners.XNumber + 1
            ReDim Preserve Stiffners.ListX(Stiffners.XNumber - 1)
            Stiffners.ListX(Stiffners.XNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListX(Stiffners.XNumber - 1).Add(MainGuideLines.Y(1), MainGuideLines.X(0))
            Stiffners.ListX(Stiffners.XNumber - 1).Add(frmMain.Connection.Base.Bx, MainGuideLines.X(0))

        ElseIf GuideLines.X(Index) = MainGuideLines.X(1) Then
            Stiffners.XNumber = Stiffners.XNumber + 1
            ReDim Preserve Stiffners.ListX(Stiffners.XNumber - 1)
            Stiffners.ListX(Stiffners.XNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListX(Stiffners.XNumber - 1).Add(0, MainGuideLines.X(1))
            Stiffners.ListX(Stiffners.XNumber - 1).Add(MainGuideLines.Y(0), MainGuideLines.X(1))
            Stiffners.XNumber = Stiffners.XNumber + 1
            ReDim Preserve Stiffners.ListX(Stiffners.XNumber - 1)
            Stiffners.ListX(Stiffners.XNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListX(Stiffners.XNumber - 1).Add(MainGuideLines.Y(1), MainGuideLines.X(1))
            Stiffners.ListX(Stiffners.XNumber - 1).Add(frmMain.Connection.Base.Bx, MainGuideLines.X(1))

        ElseIf GuideLines.X(Index) > MainGuideLines.X(0) And GuideLines.X(Index) < MainGuideLines.X(1) Then
            Stiffners.XNumber = Stiffners.XNumber + 1
            ReDim Preserve Stiffners.ListX(Stiffners.XNumber - 1)
            Stiffners.ListX(Stiffners.XNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListX(Stiffners.XNumber - 1).Add(0, GuideLines.X(Index))
            Stiffners.ListX(Stiffners.XNumber - 1).Add(MainGuideLines.Y(0), GuideLines.X(Index))
            Stiffners.XNumber = Stiffners.XNumber + 1
            ReDim Preserve Stiffners.ListX(Stiffners.XNumber - 1)
            Stiffners.ListX(Stiffners.XNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListX(Stiffners.XNumber - 1).Add(MainGuideLines.Y(1), GuideLines.X(Index))
            Stiffners.ListX(Stiffners.XNumber - 1).Add(frmMain.Connection.Base.Bx, GuideLines.X(Index))
        Else
            ' Guides below X(0) or above X(1) miss the column and run the full width from 0 to Bx.
            Stiffners.XNumber = Stiffners.XNumber + 1
            ReDim Preserve Stiffners.ListX(Stiffners.XNumber - 1)
            Stiffners.ListX(Stiffners.XNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListX(Stiffners.XNumber - 1).Add(0, GuideLines.X(Index))
            Stiffners.ListX(Stiffners.XNumber - 1).Add(frmMain.Connection.Base.Bx, GuideLines.X(Index))
        End If
    End Sub
    ''' <summary>
    ''' Guides strictly between X(0) and X(1) are cut as in the ColumnIsZero case, but a guide
    ''' exactly on X(0) or X(1) gets one unbroken segment from 0 to Bx.
    ''' </summary>
    Private Sub SplitForIShapeNotZero_X(ByVal Index As Integer)
        If GuideLines.X(Index) = MainGuideLines.X(0) Then
            Stiffners.XNumber = Stiffners.XNumber + 1
            ReDim Preserve Stiffners.ListX(Stiffners.XNumber - 1)
            Stiffners.ListX(Stiffners.XNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListX(Stiffners.XNumber - 1).Add(0, MainGuideLines.X(0))
            Stiffners.ListX(Stiffners.XNumber - 1).Add(frmMain.Connection.Base.Bx, MainGuideLines.X(0))
        ElseIf GuideLines.X(Index) = MainGuideLines.X(1) Then
            Stiffners.XNumber = Stiffners.XNumber + 1
            ReDim Preserve Stiffners.ListX(Stiffners.XNumber - 1)
            Stiffners.ListX(Stiffners.XNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListX(Stiffners.XNumber - 1).Add(0, MainGuideLines.X(1))
            Stiffners.ListX(Stiffners.XNumber - 1).Add(frmMain.Connection.Base.Bx, MainGuideLines.X(1))
        ElseIf GuideLines.X(Index) > MainGuideLines.X(0) And GuideLines.X(Index) < MainGuideLines.X(1) Then
            ' Example: Y = {80, 260}, Bx = 400, guide 200 gives (0,200)-(80,200) and
            ' (260,200)-(400,200).
            Stiffners.XNumber = Stiffners.XNumber + 1
            ReDim Preserve Stiffners.ListX(Stiffners.XNumber - 1)
            Stiffners.ListX(Stiffners.XNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListX(Stiffners.XNumber - 1).Add(0, GuideLines.X(Index))
            Stiffners.ListX(Stiffners.XNumber - 1).Add(MainGuideLines.Y(0), GuideLines.X(Index))
            Stiffners.XNumber = Stiffners.XNumber + 1
            ReDim Preserve Stiffners.ListX(Stiffners.XNumber - 1)
            Stiffners.ListX(Stiffners.XNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListX(Stiffners.XNumber - 1).Add(MainGuideLines.Y(1), GuideLines.X(Index))
            Stiffners.ListX(Stiffners.XNumber - 1).Add(frmMain.Connection.Base.Bx, GuideLines.X(Index))
        Else
            ' Guides outside the X(0)..X(1) range produce a single full-width segment.
            Stiffners.XNumber = Stiffners.XNumber + 1
            ReDim Preserve Stiffners.ListX(Stiffners.XNumber - 1)
            Stiffners.ListX(Stiffners.XNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListX(Stiffners.XNumber - 1).Add(0, GuideLines.X(Index))
            Stiffners.ListX(Stiffners.XNumber - 1).Add(frmMain.Connection.Base.Bx, GuideLines.X(Index))
        End If
    End Sub
    ''' <summary>
    ''' Cuts horizontal guides the same way as SplitForIShapeZero_X: a guide on or strictly between
    ''' X(0) and X(1) is split into 0..Y(0) and Y(1)..Bx, and any other guide spans 0..Bx.
    ''' </summary>
    Private Sub SplitForBox_X(ByVal Index As Integer)
        If GuideLines.X(Index) = MainGuideLines.X(0) Then
            Stiffners.XNumber = Stiffners.XNumber + 1
            ReDim Preserve Stiffners.ListX(Stiffners.XNumber - 1)
            Stiffners.ListX(Stiffners.XNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListX(Stiffners.XNumber - 1).Add(0, MainGuideLines.X(0))
            Stiffners.ListX(Stiffners.XNumber - 1).Add(MainGuideLines.Y(0), MainGuideLines.X(0))
            Stiffners.XNumber = Stiffners.XNumber + 1
            ReDim Preserve Stiffners.ListX(Stiffners.XNumber - 1)
            Stiffners.ListX(Stiffners.XNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListX(Stiffners.XNumber - 1).Add(MainGuideLines.Y(1), MainGuideLines.X(0))
            Stiffners.ListX(Stiffners.XNumber - 1).Add(frmMain.Connection.Base.Bx, MainGuideLines.X(0))

        ElseIf GuideLines.X(Index) = MainGuideLines.X(1) Then
            Stiffners.XNumber = Stiffners.XNumber + 1
            ReDim Preserve Stiffners.ListX(Stiffners.XNumber - 1)
            Stiffners.ListX(Stiffners.XNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListX(Stiffners.XNumber - 1).Add(0, MainGuideLines.X(1))
            Stiffners.ListX(Stiffners.XNumber - 1).Add(MainGuideLines.Y(0), MainGuideLines.X(1))
            Stiffners.XNumber = Stiffners.XNumber + 1
            ReDim Preserve Stiffners.ListX(Stiffners.XNumber - 1)
            Stiffners.ListX(Stiffners.XNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListX(Stiffners.XNumber - 1).Add(MainGuideLines.Y(1), MainGuideLines.X(1))
            Stiffners.ListX(Stiffners.XNumber - 1).Add(frmMain.Connection.Base.Bx, MainGuideLines.X(1))

        ElseIf GuideLines.X(Index) > MainGuideLines.X(0) And GuideLines.X(Index) < MainGuideLines.X(1) Then
            Stiffners.XNumber = Stiffners.XNumber + 1
            ReDim Preserve Stiffners.ListX(Stiffners.XNumber - 1)
            Stiffners.ListX(Stiffners.XNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListX(Stiffners.XNumber - 1).Add(0, GuideLines.X(Index))
            Stiffners.ListX(Stiffners.XNumber - 1).Add(MainGuideLines.Y(0), GuideLines.X(Index))
            Stiffners.XNumber = Stiffners.XNumber + 1
            ReDim Preserve Stiffners.ListX(Stiffners.XNumber - 1)
            Stiffners.ListX(Stiffners.XNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListX(Stiffners.XNumber - 1).Add(MainGuideLines.Y(1), GuideLines.X(Index))
            Stiffners.ListX(Stiffners.XNumber - 1).Add(frmMain.Connection.Base.Bx, GuideLines.X(Index))
        Else
            ' Only guides outside the closed range X(0)..X(1) reach this branch.
            Stiffners.XNumber = Stiffners.XNumber + 1
            ReDim Preserve Stiffners.ListX(Stiffners.XNumber - 1)
            Stiffners.ListX(Stiffners.XNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListX(Stiffners.XNumber - 1).Add(0, GuideLines.X(Index))
            Stiffners.ListX(Stiffners.XNumber - 1).Add(frmMain.Connection.Base.Bx, GuideLines.X(Index))
        End If
    End Sub

    ''' <summary>
    ''' Appends the pieces of one vertical guide at x = Y(Index), with X(0) and X(1) as the y band.
    ''' Unlike the X case, a guide exactly on Y(0) or Y(1) runs unbroken from 0 to By; only guides
    ''' strictly between them are cut into 0..X(0) and X(1)..By.
    ''' </summary>
    Private Sub SplitForIShapeZero_Y(ByVal Index As Integer)
        ' Exact Double equality, as in the X routines.
        If GuideLines.Y(Index) = MainGuideLines.Y(0) Then
            Stiffners.YNumber = Stiffners.YNumber + 1
            ReDim Preserve Stiffners.ListY(Stiffners.YNumber - 1)
            Stiffners.ListY(Stiffners.YNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListY(Stiffners.YNumber - 1).Add(MainGuideLines.Y(0), 0)
            Stiffners.ListY(Stiffners.YNumber - 1).Add(MainGuideLines.Y(0), frmMain.Connection.Base.By)
        ElseIf GuideLines.Y(Index) = MainGuideLines.Y(1) Then
            Stiffners.YNumber = Stiffners.YNumber + 1
            ReDim Preserve Stiffners.ListY(Stiffners.YNumber - 1)
            Stiffners.ListY(Stiffners.YNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListY(Stiffners.YNumber - 1).Add(MainGuideLines.Y(1), 0)
            Stiffners.ListY(Stiffners.YNumber - 1).Add(MainGuideLines.Y(1), frmMain.Connection.Base.By)
        ElseIf GuideLines.Y(Index) > MainGuideLines.Y(0) And GuideLines.Y(Index) < MainGuideLines.Y(1) Then
            ' Example: X = {50, 250}, Y = {100, 300}, By = 600, guide 180 gives (180,0)-(180,50)
            ' and (180,250)-(180,600).
            Stiffners.YNumber = Stiffners.YNumber + 1
            ReDim Preserve Stiffners.ListY(Stiffners.YNumber - 1)
            Stiffners.ListY(Stiffners.YNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListY(Stiffners.YNumber - 1).Add(GuideLines.Y(Index), 0)
            Stiffners.ListY(Stiffners.YNumber - 1).Add(GuideLines.Y(Index), MainGuideLines.X(0))
            Stiffners.YNumber = Stiffners.YNumber + 1
            ReDim Preserve Stiffners.ListY(Stiffners.YNumber - 1)
            Stiffners.ListY(Stiffners.YNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListY(Stiffners.YNumber - 1).Add(GuideLines.Y(Index), MainGuideLines.X(1))
            Stiffners.ListY(Stiffners.YNumber - 1).Add(GuideLines.Y(Index), frmMain.Connection.Base.By)
        Else
            ' Guides outside the Y(0)..Y(1) range run the full height 0..By.
            Stiffners.YNumber = Stiffners.YNumber + 1
            ReDim Preserve Stiffners.ListY(Stiffners.YNumber - 1)
            Stiffners.ListY(Stiffners.YNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListY(Stiffners.YNumber - 1).Add(GuideLines.Y(Index), 0)
            Stiffners.ListY(Stiffners.YNumber - 1).Add(GuideLines.Y(Index), frmMain.Connection.Base.By)
        End If
    End Sub
    ''' <summary>
    ''' A guide on Y(0) or Y(1) yields two segments that meet at X(0), 0..X(0) and X(0)..By, so
    ''' together they cover the full height but are broken at that point; X(1) is not used in these
    ''' two cases.
    ''' </summary>
    Private Sub SplitForIShapeNotZero_Y(ByVal Index As Integer)
        If GuideLines.Y(Index) = MainGuideLines.Y(0) Then
            Stiffners.YNumber = Stiffners.YNumber + 1
            ReDim Preserve Stiffners.ListY(Stiffners.YNumber - 1)
            Stiffners.ListY(Stiffners.YNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListY(Stiffners.YNumber - 1).Add(MainGuideLines.Y(0), 0)
            Stiffners.ListY(Stiffners.YNumber - 1).Add(MainGuideLines.Y(0), MainGuideLines.X(0))
            ' The second piece starts where the first ends, so the pair is continuous. Example:
            ' Y(0) = 90, X(0) = 40, By = 500 gives (90,0)-(90,40) and (90,40)-(90,500).
            Stiffners.YNumber = Stiffners.YNumber + 1
            ReDim Preserve Stiffners.ListY(Stiffners.YNumber - 1)
            Stiffners.ListY(Stiffners.YNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListY(Stiffners.YNumber - 1).Add(MainGuideLines.Y(0), MainGuideLines.X(0))
            Stiffners.ListY(Stiffners.YNumber - 1).Add(MainGuideLines.Y(0), frmMain.Connection.Base.By)
        ElseIf GuideLines.Y(Index) = MainGuideLines.Y(1) Then
            Stiffners.YNumber = Stiffners.YNumber + 1
            ReDim Preserve Stiffners.ListY(Stiffners.YNumber - 1)
            Stiffners.ListY(Stiffners.YNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListY(Stiffners.YNumber - 1).Add(MainGuideLines.Y(1), 0)
            Stiffners.ListY(Stiffners.YNumber - 1).Add(MainGuideLines.Y(1), MainGuideLines.X(0))
            Stiffners.YNumber = Stiffners.YNumber + 1
            ReDim Preserve Stiffners.ListY(Stiffners.YNumber - 1)
            Stiffners.ListY(Stiffners.YNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListY(Stiffners.YNumber - 1).Add(MainGuideLines.Y(1), MainGuideLines.X(0))
            Stiffners.ListY(Stiffners.YNumber - 1).Add(MainGuideLines.Y(1), frmMain.Connection.Base.By)
        ElseIf GuideLines.Y(Index) > MainGuideLines.Y(0) And GuideLines.Y(Index) < MainGuideLines.Y(1) Then
            ' Guides strictly between Y(0) and Y(1) leave the gap X(0)..X(1) open, as in the other
            ' Y routines.
            Stiffners.YNumber = Stiffners.YNumber + 1
            ReDim Preserve Stiffners.ListY(Stiffners.YNumber - 1)
            Stiffners.ListY(Stiffners.YNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListY(Stiffners.YNumber - 1).Add(GuideLines.Y(Index), 0)
            Stiffners.ListY(Stiffners.YNumber - 1).Add(GuideLines.Y(Index), MainGuideLines.X(0))
            Stiffners.YNumber = Stiffners.YNumber + 1
            ReDim Preserve Stiffners.ListY(Stiffners.YNumber - 1)
            Stiffners.ListY(Stiffners.YNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListY(Stiffners.YNumber - 1).Add(GuideLines.Y(Index), MainGuideLines.X(1))
            Stiffners.ListY(Stiffners.YNumber - 1).Add(GuideLines.Y(Index), frmMain.Connection.Base.By)
        Else
            ' Guides outside the Y(0)..Y(1) range produce a single full-height segment.
            Stiffners.YNumber = Stiffners.YNumber + 1
            ReDim Preserve Stiffners.ListY(Stiffners.YNumber - 1)
            Stiffners.ListY(Stiffners.YNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListY(Stiffners.YNumber - 1).Add(GuideLines.Y(Index), 0)
            Stiffners.ListY(Stiffners.YNumber - 1).Add(GuideLines.Y(Index), frmMain.Connection.Base.By)
        End If
    End Sub
    ''' <summary>
    ''' Handles vertical guides the same way as SplitForIShapeNotZero_Y: on Y(0) or Y(1) the line is
    ''' broken at X(0) into two touching pieces, strictly between them it is cut around X(0)..X(1),
    ''' and otherwise it spans 0..By.
    ''' </summary>
    Private Sub SplitForBox_Y(ByVal Index As Integer)

        If GuideLines.Y(Index) = MainGuideLines.Y(0) Then
            Stiffners.YNumber = Stiffners.YNumber + 1
            ReDim Preserve Stiffners.ListY(Stiffners.YNumber - 1)
            Stiffners.ListY(Stiffners.YNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListY(Stiffners.YNumber - 1).Add(MainGuideLines.Y(0), 0)
            Stiffners.ListY(Stiffners.YNumber - 1).Add(MainGuideLines.Y(0), MainGuideLines.X(0))
            Stiffners.YNumber = Stiffners.YNumber + 1
            ReDim Preserve Stiffners.ListY(Stiffners.YNumber - 1)
            Stiffners.ListY(Stiffners.YNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListY(Stiffners.YNumber - 1).Add(MainGuideLines.Y(0), MainGuideLines.X(0))
            Stiffners.ListY(Stiffners.YNumber - 1).Add(MainGuideLines.Y(0), frmMain.Connection.Base.By)
        ElseIf GuideLines.Y(Index) = MainGuideLines.Y(1) Then
            Stiffners.YNumber = Stiffners.YNumber + 1
            ReDim Preserve Stiffners.ListY(Stiffners.YNumber - 1)
            Stiffners.ListY(Stiffners.YNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListY(Stiffners.YNumber - 1).Add(MainGuideLines.Y(1), 0)
            Stiffners.ListY(Stiffners.YNumber - 1).Add(MainGuideLines.Y(1), MainGuideLines.X(0))
            Stiffners.YNumber = Stiffners.YNumber + 1
            ReDim Preserve Stiffners.ListY(Stiffners.YNumber - 1)
            Stiffners.ListY(Stiffners.YNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListY(Stiffners.YNumber - 1).Add(MainGuideLines.Y(1), MainGuideLines.X(0))
            Stiffners.ListY(Stiffners.YNumber - 1).Add(MainGuideLines.Y(1), frmMain.Connection.Base.By)
        ElseIf GuideLines.Y(Index) > MainGuideLines.Y(0) And GuideLines.Y(Index) < MainGuideLines.Y(1) Then
            ' Example: X = {60, 240}, By = 400, guide 150 between Y(0) and Y(1) gives
            ' (150,0)-(150,60) and (150,240)-(150,400).
            Stiffners.YNumber = Stiffners.YNumber + 1
            ReDim Preserve Stiffners.ListY(Stiffners.YNumber - 1)
            Stiffners.ListY(Stiffners.YNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListY(Stiffners.YNumber - 1).Add(GuideLines.Y(Index), 0)
            Stiffners.ListY(Stiffners.YNumber - 1).Add(GuideLines.Y(Index), MainGuideLines.X(0))
            Stiffners.YNumber = Stiffners.YNumber + 1
            ReDim Preserve Stiffners.ListY(Stiffners.YNumber - 1)
            Stiffners.ListY(Stiffners.YNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListY(Stiffners.YNumber - 1).Add(GuideLines.Y(Index), MainGuideLines.X(1))
            Stiffners.ListY(Stiffners.YNumber - 1).Add(GuideLines.Y(Index), frmMain.Connection.Base.By)
        Else
            ' Only guides outside the closed range Y(0)..Y(1) reach this full-height case.
            Stiffners.YNumber = Stiffners.YNumber + 1
            ReDim Preserve Stiffners.ListY(Stiffners.YNumber - 1)
            Stiffners.ListY(Stiffners.YNumber - 1) = New ZedGraph.PointPairList
            Stiffners.ListY(Stiffners.YNumber - 1).Add(GuideLines.Y(Index), 0)
            Stiffners.ListY(Stiffners.YNumber - 1).Add(GuideLines.Y(Index), frmMain.Connection.Base.By)
        End If
    End Sub

End Class
