Imports ZedGraph
Public Class clsBolts
    ''' <summary>
    ''' Distance from each plate edge to the outermost ring of bolt centres; the inner rings are
    ''' placed at 1.3 and 1.6 times this value.
    ''' </summary>
    Public Cover As Double
    ''' <summary>
    ''' Bolt diameter; within this class it is used only to derive Area.
    ''' </summary>
    Public Diam As Double
    Public H As Double
    ''' <summary>
    ''' Bolts along each edge parallel to x, corners included; the spacing divides by Nx − 1, so
    ''' coordinates stay finite only when Nx is at least 2.
    ''' </summary>
    Public Nx As Integer
    ''' <summary>
    ''' Bolts along each edge parallel to y, corners included; with Ny = 2 the side loops do not run
    ''' and each ring holds only its two x-parallel rows.
    ''' </summary>
    Public Ny As Integer
    Public Coord As SPoint
    ''' <summary>
    ''' Set only by CreateBoltCenters, so it keeps its earlier value until that method runs again.
    ''' </summary>
    Public Number As Integer
    Public Area As Double
    ''' <summary>
    ''' Selects how many concentric rings CreateBoltCenters builds, from one to three.
    ''' </summary>
    Public RowNumbers As Integer

    ''' <summary>
    ''' Each row is a rectangular ring of bolts, inset from the plate edge.
    ''' </summary>
    Public Sub CreateBoltCenters()
        ' Starts at zero on each call and counts every point added, so it matches the list length.
        Dim bCount As Integer
        Dim Itr As Integer
        Dim Jtr As Integer
        Dim Ktr As Integer
        Dim Ltr As Integer
        Dim Xco As Double
        Dim Yco As Double

        Dim CN As Double
        Dim CW As Double
        ' With Cover = 50, the second ring sits at 65 and the third at 80.
        CN = 1.3 * Cover
        CW = 1.6 * Cover
        ' Replacing the list on each call keeps bolts from earlier calls out of the layout.
        Coord.List = New ZedGraph.PointPairList(0) {}
        Coord.List(0) = New PointPairList
        ' A RowNumbers value other than 1, 2 or 3 leaves the list empty, and Number becomes 0.
        Select Case RowNumbers
            Case 1
                ' Places the two rows parallel to x, with coordinates measured from the plate
                ' corner; the plate size comes from frmMain.Connection.Base, which must be set
                ' before this call.
                For Itr = 0 To Nx - 1
                    For Jtr = 0 To 1
                        ' With Bx = 400, Cover = 50 and Nx = 3 the step is (400 − 100) / 2 = 150,
                        ' giving x = 50, 200 and 350.
                        Xco = Cover + (frmMain.Connection.Base.Bx - 2 * Cover) / (Nx - 1) * (Itr)
                        ' Jtr = 0 puts the row at y = Cover and Jtr = 1 puts it at y = By − Cover.
                        Yco = Cover + (frmMain.Connection.Base.By - 2 * Cover) * (Jtr)
                        Coord.List(0).Add(Xco, Yco)
                        bCount += 1
                    Next
                Next
                ' Running from 1 to Ny−2 skips the corner bolts already placed by the Nx loop.
                For Ktr = 1 To Ny - 2
                    For Ltr = 0 To 1
                        Xco = Cover + (frmMain.Connection.Base.Bx - 2 * Cover) * (Ltr)
                        Yco = Cover + (frmMain.Connection.Base.By - 2 * Cover) / (Ny - 1) * (Ktr)
                        Coord.List(0).Add(Xco, Yco)
                        bCount += 1
                    Next
                Next
            ' Repeats the outer ring, then adds a second ring inset by CN with the same Nx and Ny,
            ' so its bolts sit closer together.
            Case 2
                For Itr = 0 To Nx - 1
                    For Jtr = 0 To 1
                        Xco = Cover + (frmMain.Connection.Base.Bx - 2 * Cover) / (Nx - 1) * (Itr)
                        Yco = Cover + (frmMain.Connection.Base.By - 2 * Cover) * (Jtr)
                        Coord.List(0).Add(Xco, Yco)
                        bCount += 1
                    Next
                Next
                For Ktr = 1 To Ny - 2
                    For Ltr = 0 To 1
                        Xco = Cover + (frmMain.Connection.Base.Bx - 2 * Cover) * (Ltr)
                        Yco = Cover + (frmMain.Connection.Base.By - 2 * Cover) / (Ny - 1) * (Ktr)
                        Coord.List(0).Add(Xco, Yco)
                        bCount += 1
                    Next
                Next
                For Itr = 0 To Nx - 1
                    For Ltr = 0 To 1
                        ' With Bx = 400 and CN = 65 the step is (400 − 130) / 2 = 135, giving x =
                        ' 65, 200 and 335.
                        Xco = CN + (frmMain.Connection.Base.Bx - 2 * CN) / (Nx - 1) * (Itr)
                        Yco = CN + (frmMain.Connection.Base.By - 2 * CN) * (Ltr)
                        Coord.List(0).Add(Xco, Yco)
                        bCount += 1
                    Next
                Next
                For Jtr = 1 To Ny - 2
                    For Ltr = 0 To 1
                        Xco = CN + (frmMain.Connection.Base.Bx - 2 * CN) * (Ltr)
                        Yco = CN + (frmMain.Connection.Base.By - 2 * CN) / (Ny - 1) * (Jtr)
                        Coord.List(0).Add(Xco, Yco)
                        bCount += 1
                    Next
                Next

            ' Builds the same two rings as case 2 and adds a third ring inset by CW.
            Case 3
                For Itr = 0 To Nx - 1
                    For Jtr = 0 To 1
                        Xco = Cover + (frmMain.Connection.Base.Bx - 2 * Cover) / (Nx - 1) * (Itr)
                        Yco = Cover + (frmMain.Connection.Base.By - 2 * Cover) * (Jtr)
                        Coord.List(0).Add(Xco, Yco)
                        bCount += 1
                    Next
                Next
                For Ktr = 1 To Ny - 2
                    For Ltr = 0 To 1
                        Xco = Cover + (frmMain.Connection.Base.Bx - 2 * Cover) * (Ltr)
                        Yco = Cover + (frmMain.Connection.Base.By - 2 * Cover) / (Ny - 1) * (Ktr)
                        Coord.List(0).Add(Xco, Yco)
                        bCount += 1
                    Next
                Next
                For Itr = 0 To Nx - 1
                    For Jtr = 0 To 1
                        Xco = CN + (frmMain.Connection.Base.Bx - 2 * CN) / (Nx - 1) * (Itr)
                        Yco = CN + (frmMain.Connection.Base.By - 2 * CN) * (Jtr)
                        Coord.List(0).Add(Xco, Yco)
                        bCount += 1
                    Next
                Next
                For Ktr = 1 To Ny - 2
                    For Ltr = 0 To 1
                        Xco = CN + (frmMain.Connection.Base.Bx - 2 * CN) * (Ltr)
                        Yco = CN + (frmMain.Connection.Base.By - 2 * CN) / (Ny - 1) * (Ktr)
                        Coord.List(0).Add(Xco, Yco)
                        bCount += 1
                    Next
                Next
                For Itr = 0 To Nx - 1
                    For Jtr = 0 To 1
                        Xco = CW + (frmMain.Connection.Base.Bx - 2 * CW) / (Nx - 1) * (Itr)
                        Yco = CW + (frmMain.Connection.Base.By - 2 * CW) * (Jtr)
                        Coord.List(0).Add(Xco, Yco)
                        bCount += 1
                    Next
                Next
                For Ktr = 1 To Ny - 2
                    For Ltr = 0 To 1
                        Xco = CW + (frmMain.Connection.Base.Bx - 2 * CW) * (Ltr)
                        Yco = CW + (frmMain.Connection.Base.By - 2 * CW) / (Ny - 1) * (Ktr)
                        Coord.List(0).Add(Xco, Yco)
                        bCount += 1
                    Next
                Next
        End Select
        ' Each ring adds 2·Nx + 2·(Ny − 2) points; for example, Nx = 3 and Ny = 4 give 6 + 4 = 10
        ' per ring, so three rings give Number = 30.
        Number = bCount
        ' Area holds the area of one bolt, not the total. For example, Diam = 20 gives about
        ' 314.16.
        Area = System.Math.PI * Diam ^ 2 / 4
    End Sub
End Class
