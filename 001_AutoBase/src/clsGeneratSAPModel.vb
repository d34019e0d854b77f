' Builds a SAP2000 shell model of a column base connection from frmMain.Connection, analyses it
' for every load combination, and turns the results into plate, stiffener, anchor bolt and bearing
' checks shown in frmMain's grids. Generate runs the steps in a fixed order: materials and
' sections, then base, column and stiffener areas and bolt links, then modifiers and the area
' spring, meshing, load cases, loads on the column top, analysis and result reading. Later steps
' find objects by creation-order names, such as area "1" and links "1" to "n", and by shell
' property names, so adding or reordering geometry changes what they pick. Results are kept in
' BaseStress, StiffnerStress and BoltStress, and the grid fillers read them from there.
Imports SAP2000v16
Public Class clsGeneratSAPModel
    ''' <summary>
    ''' Initializing sets SapObject and SapModel and also publishes them through clsSharedParam.
    ''' Every other method calls the API through SapModel, so Initializing has to run first.
    ''' </summary>
    Public SapObject As Sap2000v16.SapObject
    Public SapModel As Sap2000v16.cSapModel
    ''' <summary>
    ''' TopPoints holds the distinct joint names at the column top (z = 1000) that GetTopPoint
    ''' collects after meshing. SetLoads splits each combination's forces equally among these
    ''' TopPointNumber joints.
    ''' </summary>
    Public TopPoints() As String
    Public TopPointNumber As Integer
    ''' <summary>
    ''' BaseStress also carries the bearing (Fp) results from GetBaseReactions. Its AllowdStress is
    ''' the divisor that GetStiffnerStress uses for stiffener ratios, so GetBaseStress must run
    ''' before GetStiffnerStress.
    ''' </summary>
    Public BaseStress As SAreaStress
    Public StiffnerStress As SAreaStress
    Public BoltStress As SBoltStress
    ''' <summary>
    ''' ret receives the status code of each SAP call and is overwritten by the next call.
    ''' </summary>
    Private ret As Long
    Public MeshStep As Integer
    ''' <summary>
    ''' FrmMesh is a progress window that is created anew for each stage and closed when that stage
    ''' ends. GenerateMesh writes to its progress bar, so the window must exist before that call.
    ''' </summary>
    Dim FrmMesh As frmMeshing

    ''' <summary>
    ''' Each call starts a new SAP2000 instance through Initializing and rebuilds the model from
    ''' scratch. Stage windows 1, 2 and 3 bracket meshing, analysis and result reading. SAP stays
    ''' hidden from Hide until the Unhide at the end, so an exception in between leaves it hidden.
    ''' </summary>
    Public Sub Generate()
        Initializing()
        SetUnit()
        SetMaterial()
        SetSection()
        CreateBase()
        CreateColumn()
        CreateStiffners()
        CreateBolts()
        SetColumnModifier()
        SetAreaSpring()
        ret = SapObject.Hide()
        FrmMesh = New frmMeshing(1)
        FrmMesh.Show()
        ' SetAreaSpring refers to the base plate by the name "1" it had when created, and
        ' SetColumnModifier selects areas by property, so both run before the areas are divided
        ' here.
        GenerateMesh()
        FrmMesh.Close()
        CreateLoadCase()
        ' Because GetTopPoint runs after meshing, it includes the joints that the division creates
        ' along the column's top edges. SetLoads needs the list it builds.
        GetTopPoint()
        SetLoads()
        FrmMesh = New frmMeshing(2)
        FrmMesh.Show()
        RunAnalysis()
        FrmMesh.Close()
        FrmMesh = New frmMeshing(3)
        FrmMesh.Show()
        FrmMesh.lblMeshing.Text = "درحال طراحی صفحه ستون"
        '*****محاسبه تنش و نسبت تنش صفحه ستون************
        GetBaseStress()
        '*****محاسبه تنش و نسبت تنش سخت کننده ها***************
        FrmMesh.lblMeshing.Text = "درحال طراحی سخت کننده ها"
        GetStiffnerStress()
        ' Each grid filler reads arrays that the Get method before it sized and filled, so a
        ' filler must not move ahead of its Get call.
        FillDataGridBase1()
        FillDataGridStiffner1()
        '***************
        FrmMesh.lblMeshing.Text = "در حال طراحی انکربولت ها"
        GetLinkForces()
        FillDataGridBolt()
        '***************
        FrmMesh.lblMeshing.Text = "در حال محاسبه Fp"
        '**********GetBaseReactions**************
        GetBaseReactions()
        ' The Fp grid is filled per support joint from the arrays that GetBaseReactions builds.
        FillDataGridFpBySupport()
        FillComboList()
        FrmMesh.Close()
        ret = SapObject.Unhide()
        ret = SapModel.View.RefreshView()
    End Sub
    Private Sub Initializing()
        SapObject = New Sap2000v16.SapObject
        ' The model is started and initialised in kip-in units. SetUnit then switches the present
        ' units to N, mm and °C, and every later coordinate, thickness and stress uses those units
        ' except during SetLoads.
        SapObject.ApplicationStart(Sap2000v16.eUnits.kip_in_F, True)
        SapModel = SapObject.SapModel
        ret = SapModel.InitializeNewModel(Sap2000v16.eUnits.kip_in_F)
        ret = SapModel.File.NewBlank
        clsSharedParam.SapObject = Me.SapObject
        clsSharedParam.SapModel = Me.SapModel
    End Sub
    Private Sub SetUnit()
        ' From here on, input dimensions and the fixed column height of 1000 are taken as
        ' millimetres, and stresses come back in N/mm².
        ret = SapModel.SetPresentUnits(Sap2000v16.eUnits.N_mm_C)
    End Sub
    Private Sub SetMaterial()
        ret = SapModel.PropMaterial.SetMaterial("Steel", Sap2000v16.eMatType.MATERIAL_STEEL)
        ' Sets E = 196133, Poisson's ratio 0.3 and a thermal coefficient of 0.000006 in N-mm
        ' units. The same 196133 reappears as the modulus in CreateBolts' stiffness and in the
        ' LRFD buckling limit of SetLoads.
        ret = SapModel.PropMaterial.SetMPIsotropic("Steel", 196133, 0.3, 0.000006, 0)
        With frmMain.Connection
            ' Fy and Fu from the connection input are passed twice, once as the nominal and once
            ' as the expected strengths. The trailing numbers set the steel's stress-strain
            ' options.
            ret = SapModel.PropMaterial.SetOSteel_1("Steel", _
                                                    .Material.Fy, _
                                                    .Material.Fu, _
                                                    .Material.Fy, _
                                                    .Material.Fu, _
                                                    1, 2, 0.02, 0.1, 0.2, -0.1)
            ret = SapModel.PropMaterial.SetWeightAndMass("Steel", 1, 0, 0)
        End With
    End Sub
    Private Sub SetSection()
        With frmMain.Connection
            ' Defines four shell properties, each with membrane and bending thickness equal to a
            ' single input thickness: BaseSec uses Base.tB, StiffnerSec uses Stiffners.ts, FSec
            ' uses ColSec.tf and WSec uses ColSec.tw. These names later act as keys for modifiers,
            ' top-point search, stress reading and support connectivity.
            ret = SapModel.PropArea.SetShell_1("BaseSec", 1, True, "Steel", 0, _
                                             .Base.tB, .Base.tB)
            ret = SapModel.PropArea.SetShell_1("StiffnerSec", 1, True, "Steel", 0, _
                                             .Stiffners.ts, .Stiffners.ts)
            ret = SapModel.PropArea.SetShell_1("FSec", 1, True, "Steel", 0, _
                                             .ColSec.tf, .ColSec.tf)
            ret = SapModel.PropArea.SetShell_1("WSec", 1, True, "Steel", 0, _
                                             .ColSec.tw, .ColSec.tw)
        End With
    End Sub
    Private Sub CreateBase()
        ' In array order the corners are (Bx,0), (Bx,By), (0,By) and (0,0) at z = 0, so the plate
        ' lies in the first quadrant with one corner at the origin. For Bx = 400 and By = 300 it
        ' covers 400 × 300. It is the first area created, and SetAreaSpring addresses it as area
        ' "1".
        Dim Name As String
        Dim X(3) As Double
        Dim Y(3) As Double
        Dim Z(3) As Double
        With frmMain.Connection.Base
            X(3) = 0
            Y(0) = 0
            Z(0) = 0

            X(2) = 0
            Y(1) = .By
            Z(1) = 0

            X(1) = .Bx
            Y(2) = .By
            Z(2) = 0

            X(0) = .Bx
            Y(3) = 0
            Z(3) = 0
        End With
        ret = SapModel.AreaObj.AddByCoord(4, X, Y, Z, Name)
        ret = SapModel.AreaObj.SetProperty(Name, "BaseSec")
        ret = SapModel.View.RefreshView()
    End Sub

    Private Sub CreateColumn()
        Dim Name As String
        Dim X(3) As Double
        Dim Y(3) As Double
        Dim Z(3) As Double
        If frmMain.Connection.ColSec.type = Sectype.I Then
            With frmMain.Connection
                X(0) = .ColPointLists.List(0)(0).X
                Y(0) = .ColPointLists.List(0)(0).Y
                Z(0) = 0

                X(1) = .ColPointLists.List(0)(0).X
                Y(1) = .ColPointLists.List(0)(0).Y
                Z(1) = 1000

                X(2) = .ColPointLists.List(0)(1).X
                Y(2) = .ColPointLists.List(0)(1).Y
                Z(2) = 1000

                X(3) = .ColPointLists.List(0)(1).X
                Y(3) = .ColPointLists.List(0)(1).Y
                Z(3) = 0
            End With
            ' Name is reused. Each AddByCoord returns the new area's name into it, and SetProperty
            ' uses that name immediately.
            ret = SapModel.AreaObj.AddByCoord(4, X, Y, Z, Name)
            ret = SapModel.AreaObj.SetProperty(Name, "FSec")

            With frmMain.Connection
                X(0) = .ColPointLists.List(1)(0).X
                Y(0) = .ColPointLists.List(1)(0).Y
                Z(0) = 0

                X(1) = .ColPointLists.List(1)(0).X
                Y(1) = .ColPointLists.List(1)(0).Y
                Z(1) = 1000

                X(2) = .ColPointLists.List(1)(1).X
                Y(2) = .ColPointLists.List(1)(1).Y
                Z(2) = 1000

                X(3) = .ColPointLists.List(1)(1).X
                Y(3) = .ColPointLists.List(1)(1).Y
                Z(3) = 0
            End With
            ret = SapModel.AreaObj.AddByCoord(4, X, Y, Z, Name)
            ret = SapModel.AreaObj.SetProperty(Name, "WSec")

            With frmMain.Connection
                X(0) = .ColPointLists.List(2)(0).X
                Y(0) = .ColPointLists.List(2)(0).Y
                Z(0) = 0

                X(1) = .ColPointLists.List(2)(0).X
                Y(1) = .ColPointLists.List(2)(0).Y
                Z(1) = 1000

                X(2) = .ColPointLists.List(2)(1).X
                Y(2) = .ColPointLists.List(2)(1).Y
                Z(2) = 1000

                X(3) = .ColPointLists.List(2)(1).X
                Y(3) = .ColPointLists.List(2)(1).Y
                Z(3) = 0
            End With
            ret = SapModel.AreaObj.AddByCoord(4, X, Y, Z, Name)
            ret = SapModel.AreaObj.SetProperty(Name, "FSec")

        Else
            With frmMain.Connection
                X(0) = .ColPointLists.List(0)(0).X
                Y(0) = .ColPointLists.List(0)(0).Y
                Z(0) = 0

                X(1) = .ColPointLists.List(0)(0).X
                Y(1) = .ColPointLists.List(0)(0).Y
                Z(1) = 1000

                X(2) = .ColPointLists.List(0)(1).X
                Y(2) = .ColPointLists.List(0)(1).Y
                Z(2) = 1000

                X(3) = .ColPointLists.List(0)(1).X
                Y(3) = .ColPointLists.List(0)(1).Y
                Z(3) = 0
            End With
            ret = SapModel.AreaObj.AddByCoord(4, X, Y, Z, Name)
            ret = SapModel.AreaObj.SetProperty(Name, "FSec")

            With frmMain.Connection
                X(0) = .ColPointLists.List(1)(0).X
                Y(0) = .ColPointLists.List(1)(0).Y
                Z(0) = 0

                X(1) = .ColPointLists.List(1)(0).X
                Y(1) = .ColPointLists.List(1)(0).Y
                Z(1) = 1000

                X(2) = .ColPointLists.List(1)(1).X
                Y(2) = .ColPointLists.List(1)(1).Y
                Z(2) = 1000

                X(3) = .ColPointLists.List(1)(1).X
                Y(3) = .ColPointLists.List(1)(1).Y
                Z(3) = 0
            End With
            ret = SapModel.AreaObj.AddByCoord(4, X, Y, Z, Name)
            ret = SapModel.AreaObj.SetProperty(Name, "WSec")



            With frmMain.Connection
                X(0) = .ColPointLists.List(2)(0).X
                Y(0) = .ColPointLists.List(2)(0).Y
                Z(0) = 0

                X(1) = .ColPointLists.List(2)(0).X
                Y(1) = .ColPointLists.List(2)(0).Y
                Z(1) = 1000

                X(2) = .ColPointLists.List(2)(1).X
                Y(2) = .ColPointLists.List(2)(1).Y
                Z(2) = 1000

                X(3) = .ColPointLists.List(2)(1).X
                Y(3) = .ColPointLists.List(2)(1).Y
                Z(3) = 0
            End With
            ret = SapModel.AreaObj.AddByCoord(4, X, Y, Z, Name)
            ret = SapModel.AreaObj.SetProperty(Name, "FSec")
            With frmMain.Connection
                X(0) = .ColPointLists.List(3)(0).X
                Y(0) = .ColPointLists.List(3)(0).Y
                Z(0) = 0

                X(1) = .ColPointLists.List(3)(0).X
                Y(1) = .ColPointLists.List(3)(0).Y
                Z(1) = 1000

                X(2) = .ColPointLists.List(3)(1).X
                Y(2) = .ColPointLists.List(3)(1).Y
                Z(2) = 1000

                X(3) = .ColPointLists.List(3)(1).X
                Y(3) = .ColPointLists.List(3)(1).Y
                Z(3) = 0
            End With
            ret = SapModel.AreaObj.AddByCoord(4, X, Y, Z, Name)
            ret = SapModel.AreaObj.SetProperty(Name, "WSec")
        End If
        ret = SapModel.View.RefreshView()
    End Sub
    Private Sub CreateStiffners()
        Dim Name As String
        Dim X(3) As Double
        Dim Y(3) As Double
        Dim Z(3) As Double

        ' Each stiffener is a vertical plate from z = 0 up to Hs between the two plan points of
        ' one ListX or ListY entry. XNumber and YNumber set how many entries of each list are
        ' read, so they must not exceed the list lengths. Every stiffener gets StiffnerSec, the
        ' key that GetStiffnerStress selects by.
        For I = 0 To frmMain.Connection.Stiffners.Stiffners.XNumber - 1
            With frmMain.Connection.Stiffners
                X(0) = .Stiffners.ListX(I)(0).X
                Y(0) = .Stiffners.ListX(I)(0).Y
                Z(0) = 0

                X(1) = .Stiffners.ListX(I)(0).X
                Y(1) = .Stiffners.ListX(I)(0).Y
                Z(1) = frmMain.Connection.Stiffners.Hs

                X(2) = .Stiffners.ListX(I)(1).X
                Y(2) = .Stiffners.ListX(I)(1).Y
                Z(2) = frmMain.Connection.Stiffners.Hs

                X(3) = .Stiffners.ListX(I)(1).X
                Y(3) = .Stiffners.ListX(I)(1).Y
                Z(3) = 0
            End With
            ret = SapModel.AreaObj.AddByCoord(4, X, Y, Z, Name)
            ret = SapModel.AreaObj.SetProperty(Name, "StiffnerSec")
        Next

        For I = 0 To frmMain.Connection.Stiffners.Stiffners.YNumber - 1
            With frmMain.Connection.Stiffners
                X(0) = .Stiffners.ListY(I)(0).X
                Y(0) = .Stiffners.ListY(I)(0).Y
                Z(0) = 0

                X(1) = .Stiffners.ListY(I)(0).X
                Y(1) = .Stiffners.ListY(I)(0).Y
                Z(1) = frmMain.Connection.Stiffners.Hs

                X(2) = .Stiffners.ListY(I)(1).X
                Y(2) = .Stiffners.ListY(I)(1).Y
                Z(2) = frmMain.Connection.Stiffners.Hs

                X(3) = .Stiffners.ListY(I)(1).X
                Y(3) = .Stiffners.ListY(I)(1).Y
                Z(3) = 0
            End With
            ret = SapModel.AreaObj.AddByCoord(4, X, Y, Z, Name)
            ret = SapModel.AreaObj.SetProperty(Name, "StiffnerSec")
        Next

        ret = SapModel.View.RefreshView()


    End Sub
    Private Sub CreateBolts()
        Dim Area As Double
        Dim Name() As String
        Dim CoordX As Double
        Dim CoordY As Double
        Dim CoordZ As Double

        Dim Fixed(5) As Boolean
        Dim FixedX(5) As Boolean
        Dim Stiff(5) As Boolean
        Dim StiffX(5) As Double
        Dim DampX(5) As Double

        Dim StiffY(5) As Double
        Dim StiffZ(5) As Double


        ' Despite its name, Area holds one bolt's axial stiffness E·A/L: π·d²/4 times the steel
        ' modulus 196133, divided by the length H. For d = 24 and H = 500 this gives 452.39 ×
        ' 196133 / 500 ≈ 177457.
        Area = Math.PI * (frmMain.Connection.Bolts.Diam ^ 2) / 4 * 196133 / frmMain.Connection.Bolts.H

        ' The six-entry arrays follow the link's six degrees of freedom and are passed to SetHook
        ' by position. Fixed marks all six, FixedX marks entries 1 to 3 and Stiff marks entries 0
        ' to 3. StiffX and StiffZ carry the stiffness Area in entry 0 only, while StiffY and DampX
        ' stay zero.
        Fixed(0) = True
        Fixed(1) = True
        Fixed(2) = True
        Fixed(3) = True
        Fixed(4) = True
        Fixed(5) = True

        FixedX(0) = False
        FixedX(1) = True
        FixedX(2) = True
        FixedX(3) = True
        FixedX(4) = False
        FixedX(5) = False

        Stiff(0) = True
        Stiff(1) = True
        Stiff(2) = True
        Stiff(3) = True
        Stiff(4) = False
        Stiff(5) = False


        StiffX(0) = Area
        StiffX(1) = 0
        StiffX(2) = 0
        StiffX(3) = 0
        StiffX(4) = 0
        StiffX(5) = 0

        StiffY(0) = 0
        StiffY(1) = 0
        StiffY(2) = 0
        StiffY(3) = 0
        StiffY(4) = 0
        StiffY(5) = 0

        StiffZ(0) = Area
        StiffZ(1) = 0
        StiffZ(2) = 0
        StiffZ(3) = 0
        StiffZ(4) = 0
        StiffZ(5) = 0


        DampX(0) = 0
        DampX(1) = 0
        DampX(2) = 0
        DampX(3) = 0
        DampX(4) = 0
        DampX(5) = 0

        ' Defines a single hook link property, NonlinBolt, which every bolt link created below
        ' references.
        ret = SapModel.PropLink.SetHook("NonlinBolt", Fixed, FixedX, Stiff, StiffX, StiffY, StiffZ, DampX, 2, 0)

        ' The second link end lies H below the plate, the same length used in the stiffness above.
        CoordZ = -frmMain.Connection.Bolts.H

        ' With zero bolts this gives an empty array, and the loop below does not run.
        ReDim Name(frmMain.Connection.Bolts.Number - 1)


        For I = 0 To frmMain.Connection.Bolts.Number - 1
            CoordX = frmMain.Connection.Bolts.Coord.List(0)(I).X
            CoordY = frmMain.Connection.Bolts.Coord.List(0)(I).Y
            ' IsSingleJoint is True, so each bolt is a one-joint link from the plate joint at the bolt's
            ' plan position to the ground; the end given at z = -H is not a joint of the plate.
            ' GetLinkForces reads the links back by the names "1" to Bolts.Number, so they must be
            ' added in this order.
            ret = SapModel.LinkObj.AddByCoord(CoordX, CoordY, 0, CoordX, CoordY, CoordZ, Name(I), True, "NonlinBolt", "")
        Next
    End Sub
    Private Sub SetColumnModifier()
        ' Both column shell properties are selected together. The loop sets the first eight
        ' modifier entries (0 to 7) to 10, and entries 8 and 9 stay 0.
        ret = SapModel.SelectObj.PropertyArea("FSec", False)
        ret = SapModel.SelectObj.PropertyArea("WSec", False)
        Dim Modif(9) As Double
        Dim I As Integer
        For I = 0 To 7
            Modif(I) = 10 '--> Less Modifire used for Meshing
        Next
        ' With SelectedObjects the modifiers go to every area selected above and the "ALL" name is
        ' not used. The selection is then cleared so that later selections start empty.
        ret = SapModel.AreaObj.SetModifiers("ALL", Modif, Sap2000v16.eItemType.SelectedObjects)
        ret = SapModel.SelectObj.ClearSelection()
    End Sub
    Private Sub SetAreaSpring()
        Dim Ks22 As Double
        Dim Area, ShortSide As Double
        Dim DirArray(2) As Double 'not used because of ISVAR=False
        'computing liner spring value for AREAsHELL

        ShortSide = Math.Min(frmMain.Connection.Base.Bx, frmMain.Connection.Base.By)
        Area = frmMain.Connection.Base.Bx * frmMain.Connection.Base.By
        ' The stiffness is KCFactor divided by plate area times the shorter side. For Bx = 400, By
        ' = 300 and KCFactor = 1.2e8: 1.2e8 / (120000 × 300) ≈ 3.33. It is assigned only to area
        ' "1", the base plate, before that area is divided.
        Ks22 = frmMain.Connection.Material.KCFactor / (Area * ShortSide)
        ret = SapModel.AreaObj.SetSpring("1", 1, Ks22, 2, "", -1, 1, 3, True, DirArray)
    End Sub
    Private Sub GenerateMesh()
        Dim NewAreaNames() As String
        Dim I As Integer
        Dim NumberAreas As Long
        Dim NumberNames As Integer
        Dim AreaNames() As String
        ret = SapModel.SelectObj.All(False)

        If frmMain.Connection.ColSec.type = Sectype.I Then
            I = 3
        Else
            I = 4
        End If


        'Base Meshing
        ret = SapModel.SelectObj.All(False)
        For K = I + 1 To 1 Step -1
            ret = SapModel.EditArea.Divide(K.ToString, 2, NumberAreas, NewAreaNames, 2, 2, 5, 5, False, False, False, False, 0, 0, False, False, False, False)
        Next

        ret = SapModel.SelectObj.All(False)
        ' Every area present after the first pass is then divided with a second mesh option,
        ' taken from the current name list and counting down.
        ret = SapModel.AreaObj.GetNameList(NumberNames, AreaNames)
        FrmMesh.ProgressBar1.Maximum = NumberNames
        ' Stiffeners are untouched by the first pass and are divided only in this loop, together
        ' with every sub-area the first pass produced.
        For Step1 = NumberNames - 1 To 0 Step -1
            ret = SapModel.SelectObj.All(False)
            ret = SapModel.EditArea.Divide(AreaNames(Step1), 5, NumberAreas, NewAreaNames, 2, 2, 0, 0, False, False, False, False, 0, 0, False, False, False, False)
            ' The bar runs from 0 to NumberNames - 1 as Step1 counts down.
            FrmMesh.ProgressBar1.Value = NumberNames - 1 - Step1
            FrmMesh.Refresh()
        Next
        ret = SapModel.SelectObj.ClearSelection()

    End Sub
    Private Sub CreateLoadCase()
        Dim I As Integer
        Dim ComboName() As String
        Dim LoadPatName() As String
        Dim SF() As Double

        ' Force_Analysis takes either the automatic forces or the hand-entered ones. Every later
        ' step reads combinations only through it, so this must come before SetLoads and every
        ' result reader. SetLoads also limits P, V1, V2, M1 and M2 inside Force_Analysis for
        ' IsSpecial combinations.
        If frmMain.Connection.IsAutoForce = True Then
            frmMain.Connection.Force_Analysis = frmMain.Connection.Force
        Else
            frmMain.Connection.Force_Analysis = frmMain.Connection.Force_Handy
        End If
        For I = 0 To frmMain.Connection.Force_Analysis.NumberItems - 1
            ' Creates one load pattern per combination, named by CmbGenerateName(I), with
            ' self-weight multiplier 0. The same names identify the load cases, the point loads
            ' and every results query.
            ret = SapModel.LoadPatterns.Add(frmMain.Connection.Force_Analysis.CmbGenerateName(I), Sap2000v16.eLoadPatternType.LTYPE_DEAD, 0, True)
        Next

        ' Removes the model's DEAD load case so that only the per-combination cases remain.
        ret = SapModel.LoadCases.Delete("DEAD")

        ReDim LoadPatName(0)
        ReDim ComboName(0)
        ReDim SF(0)
        LoadPatName(0) = "Load"
        SF(0) = 1
        ' Each combination's case is redefined as static nonlinear under the same name and loaded
        ' by its same-named pattern at scale 1. For example, case "Comb1" carries only pattern
        ' "Comb1". The one-element arrays are reused on every pass.
        For I = 0 To frmMain.Connection.Force_Analysis.NumberItems - 1
            ret = SapModel.LoadCases.StaticNonlinear.SetCase(frmMain.Connection.Force_Analysis.CmbGenerateName(I))
            ComboName(0) = frmMain.Connection.Force_Analysis.CmbGenerateName(I)
            ret = SapModel.LoadCases.StaticNonlinear.SetLoads(frmMain.Connection.Force_Analysis.CmbGenerateName(I), 1, LoadPatName, ComboName, SF)
        Next
    End Sub
    ''' <summary>
    ''' Gathers the corner joints of every FSec and WSec area, keeps those whose z is exactly 1000
    ''' and drops repeats, since neighbouring mesh cells share joints. Only four joints are read per
    ''' area. The z test is an exact Double comparison in millimetres, which are the present units
    ''' at this point.
    ''' </summary>
    Private Sub GetTopPoint()
        Dim i1, i2, NumberItems, NumberPoints As Integer
        Dim ObjectType() As Integer
        Dim Elm() As String
        Dim Name(,) As String
        Dim PointName() As String
        Dim TopPoint() As String
        Dim UniquePoint() As String
        Dim TopCount As Integer
        ret = SapModel.SelectObj.PropertyArea("FSec", False)
        ret = SapModel.SelectObj.PropertyArea("WSec", False)
        ret = SapModel.SelectObj.GetSelected(NumberItems, ObjectType, Elm)
        ' Name(i, 0 to 3) holds the four corner joints of each selected column area. The selection
        ' includes every sub-area created by meshing.
        ReDim Name(NumberItems - 1, 3)
        For i1 = 0 To NumberItems - 1
            ret = SapModel.AreaObj.GetPoints(Elm(i1), NumberPoints, PointName)
            For i2 = 0 To 3
                Name(i1, i2) = PointName(i2)
            Next
        Next

        'get point at top
        Dim cx, cy, cz As Double
        For i1 = 0 To NumberItems - 1
            For i2 = 0 To 3
                ret = SapModel.PointObj.GetCoordCartesian(Name(i1, i2), cx, cy, cz)
                If cz = 1000 Then
                    TopCount = TopCount + 1
                    ReDim Preserve TopPoint(TopCount - 1)
                    TopPoint(TopCount - 1) = Name(i1, i2)
                End If
            Next
        Next

        'compare poins for diduplication
        Dim temp(TopCount - 1) As String
        Dim ComparedNumber As Integer

        'out sting array
        For i1 = 0 To (TopCount - 1)
            For i2 = 0 To (TopCount - 1)
                If TopPoint(i1) = temp(i2) Then
                    Exit For
                End If
                If i2 = (TopCount - 1) Then
                    temp(i1) = TopPoint(i1)
                End If
            Next
        Next

        For i1 = 0 To (TopCount - 1)

            ' Entries left as Nothing mark repeats and are skipped. The rest are appended to
            ' UniquePoint in their original order, so the example yields {"5","6","9"} and a count
            ' of 3.
            If temp(i1) <> Nothing Then
                ComparedNumber = ComparedNumber + 1
                ReDim Preserve UniquePoint(ComparedNumber - 1)
                UniquePoint(ComparedNumber - 1) = temp(i1)
            End If
        Next


        ' If no joint lies at z = 1000, TopPointNumber is 0, TopPoints is empty and SetLoads
        ' applies no point loads because its inner loop never runs.
        TopPointNumber = ComparedNumber
        ReDim TopPoints(TopPointNumber - 1)

        'Not duplicated points
        For i1 = 0 To TopPointNumber - 1
            TopPoints(i1) = UniquePoint(i1)
        Next
        ret = SapModel.SelectObj.ClearSelection()
    End Sub
    Private Sub SetLoads()
        Dim I, J As Integer
        Dim Fy As Double
        Dim Total(5) As Double
        Dim N, S, R, Lambda, Criteria, Fcr, FcrNominal, Fcr1 As Double

        ' Loads are entered in kN and m, and units return to N, mm and °C at the end of this
        ' method. Fy comes from the input rather than from SAP, so the unit switch does not change
        ' it.
        ret = SapModel.SetPresentUnits(Sap2000v16.eUnits.kN_m_C)
        Fy = frmMain.Connection.Material.Fy

        ' Buckling Limit
        With frmMain.Connection
            ' Slenderness is N = Hcol / R, where R = sqrt(S / A) and S = s · H / 2 all come from
            ' the section input.
            S = .ColSec.s * .ColSec.H / 2
            R = (S / .ColSec.A) ^ 0.5
        End With
        N = 1 * frmMain.Connection.Hcol / R

        ' In ASD with Fy = 240, Lambda = 2055 / 15.49 ≈ 132.7. N = 100 falls below it, so Criteria
        ' ≈ 1.67 + 0.283 − 0.054 ≈ 1.899 and Fcr = 240 / 1.899 × (1 − 0.5 × 0.754²) ≈ 90.5. From N
        ' = Lambda upward, the 1050000 / N² branch is used instead.
        If frmMain.Connection.DesignType = DsignType.ASD Then
            Lambda = 2055 / Fy ^ 0.5
            Criteria = 1.67 + 0.375 * (N / Lambda) - 0.125 * (N / Lambda) ^ 3
            If N >= Lambda Then
                Fcr = 1050000 / N ^ 2
            Else
                Fcr = Fy / Criteria * (1 - 0.5 * (N / Lambda) ^ 2)
            End If
        Else
            Fcr1 = 60421.63 / N ^ 2
            ' In LRFD the two tests split N at 4.71 · sqrt(196133 / Fy), which is about 134.6 for
            ' Fy = 240. Between them they cover every N, so FcrNominal is always set before Fcr
            ' takes 0.9 of it.
            If N <= 4.71 * ((196133 / Fy) ^ (1 / 2)) Then
                FcrNominal = 0.658 ^ (Fy / Fcr1) * Fy
            End If
            If N > 4.71 * ((196133 / Fy) ^ (1 / 2)) Then
                FcrNominal = 0.877 * Fcr1
            End If
            Fcr = 0.9 * FcrNominal
        End If


        ' Caps are computed per combination. The V and M1 caps depend only on the input. The P cap
        ' uses Fcr when P(I) is negative and otherwise a fraction of A·Fy: 0.6 for ASD, 0.9 for
        ' LRFD. The caps are written into Connection's VTashdid, M1Tashdid and PTashdid, so after
        ' the loop those fields hold the last combination's values.
        For I = 0 To frmMain.Connection.Force_Analysis.NumberItems - 1
        With frmMain.Connection
            If .DesignType = DsignType.ASD Then
                .VTashdid = 1.2 * .ColSec.W * .Material.Fy / .Hcol / 1000
                .M1Tashdid = 0.66 * .ColSec.W * .Material.Fy / 1000000
                If frmMain.Connection.Force_Analysis.P(I) < 0 Then
                    .PTashdid = Fcr * .ColSec.A / 1000
                Else
                    .PTashdid = 0.6 * frmMain.Connection.ColSec.A * _
                                frmMain.Connection.Material.Fy / 1000
                End If
            Else

                .VTashdid = 2 * .ColSec.W * .Material.Fy / .Hcol / 1000
                .M1Tashdid = 1.1 * .ColSec.W * .Material.Fy / 1000000
                If frmMain.Connection.Force_Analysis.P(I) < 0 Then
                    .PTashdid = Fcr * .ColSec.A / 1000
                Else
                    .PTashdid = 0.9 * frmMain.Connection.ColSec.A * _
                                frmMain.Connection.Material.Fy / 1000
                End If

            End If
        End With

        'Checking Dynamic Forces
            ' For combinations flagged IsSpecial, each force is limited to the caps computed
            ' above. P, M1 and M2 keep their sign, while V1 and V2 are set to the positive cap
            ' whatever their sign.
            If frmMain.Connection.Force_Analysis.IsSpecial(I) = True Then
                If frmMain.Connection.PTashdid < Math.Abs(frmMain.Connection.Force_Analysis.P(I)) Then
                    If frmMain.Connection.Force_Analysis.P(I) < 0 Then
                        frmMain.Connection.Force_Analysis.P(I) = -frmMain.Connection.PTashdid
                    Else
                        frmMain.Connection.Force_Analysis.P(I) = frmMain.Connection.PTashdid
                    End If
                End If
                If frmMain.Connection.VTashdid < Math.Abs(frmMain.Connection.Force_Analysis.V1(I)) Then
                    frmMain.Connection.Force_Analysis.V1(I) = frmMain.Connection.VTashdid
                End If
                If frmMain.Connection.VTashdid < Math.Abs(frmMain.Connection.Force_Analysis.V2(I)) Then
                    frmMain.Connection.Force_Analysis.V2(I) = frmMain.Connection.VTashdid
                End If
                If frmMain.Connection.M1Tashdid < Math.Abs(frmMain.Connection.Force_Analysis.M1(I)) Then
                    If frmMain.Connection.Force_Analysis.M1(I) < 0 Then
                        frmMain.Connection.Force_Analysis.M1(I) = -frmMain.Connection.M1Tashdid
                    Else
                        frmMain.Connection.Force_Analysis.M1(I) = frmMain.Connection.M1Tashdid
                    End If
                End If
                ' M2 is limited by the same M1Tashdid cap as M1.
                If frmMain.Connection.M1Tashdid < Math.Abs(frmMain.Connection.Force_Analysis.M2(I)) Then
                    If frmMain.Connection.Force_Analysis.M2(I) < 0 Then
                        frmMain.Connection.Force_Analysis.M2(I) = -frmMain.Connection.M1Tashdid
                    Else
                        frmMain.Connection.Force_Analysis.M2(I) = frmMain.Connection.M1Tashdid
                    End If
                End If
            End If
        Next
        ' Each top joint gets an equal share: P / n as a global Z force, and M1 / n and M2 / n as
        ' moments about global X and Y. With P = −120 and 6 top joints, each joint receives −20.
        ' Shears are not applied here, and GetLinkForces uses V1 and V2 directly.
        For I = 0 To frmMain.Connection.Force_Analysis.NumberItems - 1
            For J = 0 To TopPointNumber - 1
                Total(0) = 0
                Total(1) = 0
                Total(2) = frmMain.Connection.Force_Analysis.P(I) / TopPointNumber
                Total(3) = frmMain.Connection.Force_Analysis.M1(I) / TopPointNumber
                Total(4) = frmMain.Connection.Force_Analysis.M2(I) / TopPointNumber
                Total(5) = 0
                ret = SapModel.PointObj.SetLoadForce(TopPoints(J), frmMain.Connection.Force_Analysis.CmbGenerateName(I), Total, False, "Global", Sap2000v16.eItemType.Object)
            Next
        Next
        ret = SapModel.SetPresentUnits(Sap2000v16.eUnits.N_mm_C)

    End Sub
    Private Sub RunAnalysis()
        ' Builds the analysis model, saves it as temp.sdb in the user's temporary folder (the same
        ' path on every run), then runs all cases. The result readers that follow query this
        ' analysis.
        ret = SapModel.Analyze.CreateAnalysisModel()
        ret = SapModel.File.Save(My.Computer.FileSystem.SpecialDirectories.Temp + "\temp.sdb")
        ret = SapModel.Analyze.RunAnalysis()

    End Sub
    Private Sub GetBaseStress()
        Dim NumberItems As Integer
        Dim Name() As String
        Dim ObjectType() As Integer
        Dim NumberResults As Long
        Dim Obj() As String
        Dim Elm() As String
        Dim PointElm() As String
        Dim ACase() As String
        Dim StepType() As String
        Dim StepNum() As Double
        Dim S11Top() As Double
        Dim S22Top() As Double
        Dim S12Top() As Double
        Dim SMaxTop() As Double
        Dim SMinTop() As Double
        Dim SAngleTop() As Double
        Dim SVMTop() As Double
        Dim S11Bot() As Double
        Dim S22Bot() As Double
        Dim S12Bot() As Double
        Dim SMaxBot() As Double
        Dim SMinBot() As Double
        Dim SAngleBot() As Double
        Dim SVMBot() As Double
        Dim S13Avg() As Double
        Dim S23Avg() As Double
        Dim SMaxAvg() As Double
        Dim SAngleAvg() As Double

        'Get Basic Stress Result Data
        BaseStress.ASDAllowdStress = 0.6 * frmMain.Connection.Material.Fy * 1.5
        BaseStress.LRFDAllowdStress = 0.9 * frmMain.Connection.Material.Fy * 1.5
        If frmMain.Connection.DesignType = DsignType.ASD Then
            BaseStress.AllowdStress = BaseStress.ASDAllowdStress
        Else
            BaseStress.AllowdStress = BaseStress.LRFDAllowdStress
        End If

        ' After meshing, selecting by BaseSec returns every sub-area of the plate. The names are
        ' copied into BaseStress.Name and the selection is cleared.
        ret = SapModel.SelectObj.PropertyArea("BaseSec")
        ret = SapModel.SelectObj.GetSelected(NumberItems, ObjectType, Name)
        ret = SapModel.SelectObj.ClearSelection()
        BaseStress.NumberItems = NumberItems
        ReDim BaseStress.Name(NumberItems - 1)
        Dim i, j, k As Integer
        For i = 0 To NumberItems - 1
            BaseStress.Name(i) = Name(i)
        Next
        ReDim BaseStress.PointNames(frmMain.Connection.Force_Analysis.NumberItems - 1, NumberItems - 1, 3)
        ReDim BaseStress.S11Bot(frmMain.Connection.Force_Analysis.NumberItems - 1, NumberItems - 1, 3)
        ReDim BaseStress.S11Top(frmMain.Connection.Force_Analysis.NumberItems - 1, NumberItems - 1, 3)
        ReDim BaseStress.S22Bot(frmMain.Connection.Force_Analysis.NumberItems - 1, NumberItems - 1, 3)
        ReDim BaseStress.S22Top(frmMain.Connection.Force_Analysis.NumberItems - 1, NumberItems - 1, 3)
        ReDim BaseStress.Ratio11Bot(frmMain.Connection.Force_Analysis.NumberItems - 1, NumberItems - 1, 3)
        ReDim BaseStress.Ratio22Bot(frmMain.Connection.Force_Analysis.NumberItems - 1, NumberItems - 1, 3)
        ReDim BaseStress.Ratio11Top(frmMain.Connection.Force_Analysis.NumberItems - 1, NumberItems - 1, 3)
        ReDim BaseStress.Ratio22Top(frmMain.Connection.Force_Analysis.NumberItems - 1, NumberItems - 1, 3)
        ' For each combination, only its case is selected for output, then AreaStressShell is read
        ' for each area. Only result entries 0 to 3 are stored, as the area's four corner points,
        ' so any later steps of the nonlinear case are ignored. An area returning fewer than four
        ' results raises an index error. Ratios are |S| / AllowdStress for S11 and S22 on both
        ' faces.
        For I = 0 To frmMain.Connection.Force_Analysis.NumberItems - 1

            'Get Stress Data For All Areas
            ret = SapModel.Results.Setup.DeselectAllCasesAndCombosForOutput()
            ret = SapModel.Results.Setup.SetCaseSelectedForOutput(frmMain.Connection.Force_Analysis.CmbGenerateName(I))

            For J = 0 To NumberItems - 1
                ret = SapModel.Results.AreaStressShell(Name(J), Sap2000v16.eItemTypeElm.ObjectElm, NumberResults, _
                                                                Obj, Elm, PointElm, ACase, StepType, StepNum, _
                                                                S11Top, S22Top, S12Top, SMaxTop, SMinTop, SAngleTop, SVMTop, _
                                                                S11Bot, S22Bot, S12Bot, SMaxBot, SMinBot, SAngleBot, SVMBot, _
                                                                S13Avg, S23Avg, SMaxAvg, SAngleAvg)
                For K = 0 To 3
                    BaseStress.PointNames(I, J, K) = PointElm(K)
                    BaseStress.S11Bot(I, J, K) = S11Bot(K)
                    BaseStress.S11Top(I, J, K) = S11Top(K)
                    BaseStress.S22Bot(I, J, K) = S22Bot(K)
                    BaseStress.S22Top(I, J, K) = S22Top(K)
                    BaseStress.Ratio11Bot(I, J, K) = Math.Abs(BaseStress.S11Bot(I, J, K)) / BaseStress.AllowdStress
                    BaseStress.Ratio22Bot(I, J, K) = Math.Abs(BaseStress.S22Bot(I, J, K)) / BaseStress.AllowdStress
                    BaseStress.Ratio11Top(I, J, K) = Math.Abs(BaseStress.S11Top(I, J, K)) / BaseStress.AllowdStress
                    BaseStress.Ratio22Top(I, J, K) = Math.Abs(BaseStress.S22Top(I, J, K)) / BaseStress.AllowdStress
                Next
            Next
        Next


        'Get Max Ratio11 Stress Data
        BaseStress.Ratio11_max = 0
        BaseStress.Ratio22_max = 0
        For I = 0 To frmMain.Connection.Force_Analysis.NumberItems - 1
            For J = 0 To NumberItems - 1
                For K = 0 To 3

                    If BaseStress.Ratio11Bot(I, J, K) > BaseStress.Ratio11_max Then
                        BaseStress.Ratio11_max = BaseStress.Ratio11Bot(I, J, K)
                        BaseStress.Combo11_Max = frmMain.Connection.Force_Analysis.CmbGenerateName(I)
                        BaseStress.AreaName11_Max = BaseStress.Name(J)
                        BaseStress.PointName11_Max = BaseStress.PointNames(I, J, K)
                        BaseStress.S11_Max = BaseStress.S11Bot(I, J, K)
                    End If
                    If BaseStress.Ratio11Top(I, J, K) > BaseStress.Ratio11_max Then
                        BaseStress.Ratio11_max = BaseStress.Ratio11Top(I, J, K)
                        BaseStress.Combo11_Max = frmMain.Connection.Force_Analysis.CmbGenerateName(I)
                        BaseStress.AreaName11_Max = BaseStress.Name(J)
                        BaseStress.PointName11_Max = BaseStress.PointNames(I, J, K)
                        BaseStress.S11_Max = BaseStress.S11Top(I, J, K)
                    End If
                    If BaseStress.Ratio22Bot(I, J, K) > BaseStress.Ratio22_max Then
                        BaseStress.Ratio22_max = BaseStress.Ratio22Bot(I, J, K)
                        BaseStress.Combo22_Max = frmMain.Connection.Force_Analysis.CmbGenerateName(I)
                        BaseStress.AreaName22_Max = BaseStress.Name(J)
                        BaseStress.PointName22_Max = BaseStress.PointNames(I, J, K)
                        BaseStress.S22_Max = BaseStress.S22Bot(I, J, K)
                    End If
                    If BaseStress.Ratio22Top(I, J, K) > BaseStress.Ratio22_max Then
                        BaseStress.Ratio22_max = BaseStress.Ratio22Top(I, J, K)
                        BaseStress.Combo22_Max = frmMain.Connection.Force_Analysis.CmbGenerateName(I)
                        BaseStress.AreaName22_Max = BaseStress.Name(J)
                        BaseStress.PointName22_Max = BaseStress.PointNames(I, J, K)
                        BaseStress.S22_Max = BaseStress.S22Top(I, J, K)
                    End If
                Next
            Next
        Next

        ' A ratio of exactly 1 still passes.
        BaseStress.DesignIsGood11 = False
        BaseStress.DesignIsGood22 = False
        If BaseStress.Ratio11_max <= 1 Then
            BaseStress.DesignIsGood11 = True
        End If
        If BaseStress.Ratio22_max <= 1 Then
            BaseStress.DesignIsGood22 = True
        End If


    End Sub
    Private Sub GetStiffnerStress()
        Dim NumberItems As Integer
        Dim Name() As String
        Dim ObjectType() As Integer
        Dim NumberResults As Long
        Dim Obj() As String
        Dim Elm() As String
        Dim PointElm() As String
        Dim ACase() As String
        Dim StepType() As String
        Dim StepNum() As Double
        Dim S11Top() As Double
        Dim S22Top() As Double
        Dim S12Top() As Double
        Dim SMaxTop() As Double
        Dim SMinTop() As Double
        Dim SAngleTop() As Double
        Dim SVMTop() As Double
        Dim S11Bot() As Double
        Dim S22Bot() As Double
        Dim S12Bot() As Double
        Dim SMaxBot() As Double
        Dim SMinBot() As Double
        Dim SAngleBot() As Double
        Dim SVMBot() As Double
        Dim S13Avg() As Double
        Dim S23Avg() As Double
        Dim SMaxAvg() As Double
        Dim SAngleAvg() As Double
        ' Only the ASD and LRFD values are refreshed here. The ratios below divide by
        ' BaseStress.AllowdStress as GetBaseStress left it, so stiffeners share the plate's
        ' allowable and depend on that call order.
        BaseStress.ASDAllowdStress = 0.6 * frmMain.Connection.Material.Fy * 1.5
        BaseStress.LRFDAllowdStress = 0.9 * frmMain.Connection.Material.Fy * 1.5
        'Get Basic Stress Result Data 
        ret = SapModel.SelectObj.PropertyArea("StiffnerSec")
        ret = SapModel.SelectObj.GetSelected(NumberItems, ObjectType, Name)
        ret = SapModel.SelectObj.ClearSelection()
        StiffnerStress.NumberItems = NumberItems
        ReDim StiffnerStress.Name(NumberItems - 1)
        Dim i, j, k As Integer
        For i = 0 To NumberItems - 1
            StiffnerStress.Name(i) = Name(i)
        Next
        ' The arrays use the same [combination, area, corner] layout as the plate's. They also
        ' store S12 on both faces, which is not part of the ratios or maxima.
        ReDim StiffnerStress.PointNames(frmMain.Connection.Force_Analysis.NumberItems - 1, NumberItems - 1, 3)
        ReDim StiffnerStress.S11Bot(frmMain.Connection.Force_Analysis.NumberItems - 1, NumberItems - 1, 3)
        ReDim StiffnerStress.S11Top(frmMain.Connection.Force_Analysis.NumberItems - 1, NumberItems - 1, 3)
        ReDim StiffnerStress.S22Bot(frmMain.Connection.Force_Analysis.NumberItems - 1, NumberItems - 1, 3)
        ReDim StiffnerStress.S22Top(frmMain.Connection.Force_Analysis.NumberItems - 1, NumberItems - 1, 3)
        ReDim StiffnerStress.S12Bot(frmMain.Connection.Force_Analysis.NumberItems - 1, NumberItems - 1, 3)
        ReDim StiffnerStress.S12Top(frmMain.Connection.Force_Analysis.NumberItems - 1, NumberItems - 1, 3)
        ReDim StiffnerStress.Ratio11Bot(frmMain.Connection.Force_Analysis.NumberItems - 1, NumberItems - 1, 3)
        ReDim StiffnerStress.Ratio22Bot(frmMain.Connection.Force_Analysis.NumberItems - 1, NumberItems - 1, 3)
        ReDim StiffnerStress.Ratio11Top(frmMain.Connection.Force_Analysis.NumberItems - 1, NumberItems - 1, 3)
        ReDim StiffnerStress.Ratio22Top(frmMain.Connection.Force_Analysis.NumberItems - 1, NumberItems - 1, 3)
        For i = 0 To frmMain.Connection.Force_Analysis.NumberItems - 1

            'Get Stress Data For All Areas
            ret = SapModel.Results.Setup.DeselectAllCasesAndCombosForOutput()
            ret = SapModel.Results.Setup.SetCaseSelectedForOutput(frmMain.Connection.Force_Analysis.CmbGenerateName(i))

            For j = 0 To NumberItems - 1
                ret = SapModel.Results.AreaStressShell(Name(j), Sap2000v16.eItemTypeElm.ObjectElm, NumberResults, _
                                                                Obj, Elm, PointElm, ACase, StepType, StepNum, _
                                                                S11Top, S22Top, S12Top, SMaxTop, SMinTop, SAngleTop, SVMTop, _
                                                                S11Bot, S22Bot, S12Bot, SMaxBot, SMinBot, SAngleBot, SVMBot, _
                                                                S13Avg, S23Avg, SMaxAvg, SAngleAvg)
                For k = 0 To 3
                    StiffnerStress.PointNames(i, j, k) = PointElm(k)
                    StiffnerStress.S11Bot(i, j, k) = S11Bot(k)
                    StiffnerStress.S11Top(i, j, k) = S11Top(k)
                    StiffnerStress.S22Bot(i, j, k) = S22Bot(k)
                    StiffnerStress.S22Top(i, j, k) = S22Top(k)
                    StiffnerStress.S12Bot(i, j, k) = S12Bot(k)
                    StiffnerStress.S12Top(i, j, k) = S12Top(k)
                    StiffnerStress.Ratio11Bot(i, j, k) = Math.Abs(StiffnerStress.S11Bot(i, j, k)) / BaseStress.AllowdStress
                    StiffnerStress.Ratio22Bot(i, j, k) = Math.Abs(StiffnerStress.S22Bot(i, j, k)) / BaseStress.AllowdStress
                    StiffnerStress.Ratio11Top(i, j, k) = Math.Abs(StiffnerStress.S11Top(i, j, k)) / BaseStress.AllowdStress
                    StiffnerStress.Ratio22Top(i, j, k) = Math.Abs(StiffnerStress.S22Top(i, j, k)) / BaseStress.AllowdStress
                Next
            Next
        Next
        'Get Max Ratio11 Stress Data
        StiffnerStress.Ratio11_max = 0
        StiffnerStress.Ratio22_max = 0
        For i = 0 To frmMain.Connection.Force_Analysis.NumberItems - 1
            For j = 0 To NumberItems - 1
                For k = 0 To 3
                    If StiffnerStress.Ratio11Bot(i, j, k) > StiffnerStress.Ratio11_max Then
                        StiffnerStress.Ratio11_max = StiffnerStress.Ratio11Bot(i, j, k)
                        StiffnerStress.Combo11_Max = frmMain.Connection.Force_Analysis.CmbGenerateName(i)
                        StiffnerStress.AreaName11_Max = StiffnerStress.Name(j)
                        StiffnerStress.PointName11_Max = StiffnerStress.PointNames(i, j, k)
                        StiffnerStress.S11_Max = StiffnerStress.S11Bot(i, j, k)
                    End If
                    If StiffnerStress.Ratio11Top(i, j, k) > StiffnerStress.Ratio11_max Then
                        StiffnerStress.Ratio11_max = StiffnerStress.Ratio11Top(i, j, k)
                        StiffnerStress.Combo11_Max = frmMain.Connection.Force_Analysis.CmbGenerateName(i)
                        StiffnerStress.AreaName11_Max = StiffnerStress.Name(j)
                        StiffnerStress.PointName11_Max = StiffnerStress.PointNames(i, j, k)
                        StiffnerStress.S11_Max = StiffnerStress.S11Top(i, j, k)
                    End If
                    If StiffnerStress.Ratio22Bot(i, j, k) > StiffnerStress.Ratio22_max Then
                        StiffnerStress.Ratio22_max = StiffnerStress.Ratio22Bot(i, j, k)
                        StiffnerStress.Combo22_Max = frmMain.Connection.Force_Analysis.CmbGenerateName(i)
                        StiffnerStress.AreaName22_Max = StiffnerStress.Name(j)
                        StiffnerStress.PointName22_Max = StiffnerStress.PointNames(i, j, k)
                        StiffnerStress.S22_Max = StiffnerStress.S22Bot(i, j, k)
                    End If
                    If StiffnerStress.Ratio22Top(i, j, k) > StiffnerStress.Ratio22_max Then
                        StiffnerStress.Ratio22_max = StiffnerStress.Ratio22Top(i, j, k)
                        StiffnerStress.Combo22_Max = frmMain.Connection.Force_Analysis.CmbGenerateName(i)
                        StiffnerStress.AreaName22_Max = StiffnerStress.Name(j)
                        StiffnerStress.PointName22_Max = StiffnerStress.PointNames(i, j, k)
                        StiffnerStress.S22_Max = StiffnerStress.S22Top(i, j, k)
                    End If
                Next
            Next
        Next
        StiffnerStress.DesignIsGood11 = False
        StiffnerStress.DesignIsGood22 = False
        If StiffnerStress.Ratio11_max <= 1 Then
            StiffnerStress.DesignIsGood11 = True
        End If
        If StiffnerStress.Ratio22_max <= 1 Then
            StiffnerStress.DesignIsGood22 = True
        End If
    End Sub
#Region "FillDataGrid"
    ''' <summary>
    ''' Writes two grid rows for each combination, area and corner, bottom face first and then top,
    ''' with m as the running row index. Ratio cells above 1 are coloured Crimson. CDbl(Format(x,
    ''' "###0.0")) rounds values for display, so 123.456 shows as 123.5.
    ''' </summary>
    Private Sub FillDataGridBase()
        Dim i, j, k, m As Integer
        frmMain.DataGridBase.Rows.Clear()
        frmMain.DataGridBase.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.EnableResizing
        For i = 0 To frmMain.Connection.Force_Analysis.NumberItems - 1
            For j = 0 To BaseStress.NumberItems - 1
                For k = 0 To 3
                    frmMain.DataGridBase.Rows.Add(1)
                    frmMain.DataGridBase.Rows.Item(m).Cells(0).Value = frmMain.Connection.Force_Analysis.CmbGenerateName(i)
                    frmMain.DataGridBase.Rows.Item(m).Cells(1).Value = BaseStress.Name(j)
                    frmMain.DataGridBase.Rows.Item(m).Cells(2).Value = BaseStress.PointNames(i, j, k)
                    frmMain.DataGridBase.Rows.Item(m).Cells(3).Value = CDbl(Format(BaseStress.S11Bot(i, j, k), "###0.0"))
                    frmMain.DataGridBase.Rows.Item(m).Cells(4).Value = CDbl(Format(BaseStress.S22Bot(i, j, k), "###0.0"))
                    frmMain.DataGridBase.Rows.Item(m).Cells(5).Value = CDbl(Format(BaseStress.AllowdStress, "###0.0"))
                    frmMain.DataGridBase.Rows.Item(m).Cells(6).Value = CDbl(Format(BaseStress.Ratio11Bot(i, j, k), "###0.00"))
                    If BaseStress.Ratio11Bot(i, j, k) > 1 Then
                        frmMain.DataGridBase.Rows.Item(m).Cells(6).Style.BackColor = Color.Crimson
                    End If
                    frmMain.DataGridBase.Rows.Item(m).Cells(7).Value = CDbl(Format(BaseStress.Ratio22Bot(i, j, k), "###0.00"))
                    If BaseStress.Ratio22Bot(i, j, k) > 1 Then
                        frmMain.DataGridBase.Rows.Item(m).Cells(7).Style.BackColor = Color.Crimson
                    End If
                    m = m + 1
                    frmMain.DataGridBase.Rows.Add(1)
                    frmMain.DataGridBase.Rows.Item(m).Cells(0).Value = frmMain.Connection.Force_Analysis.CmbGenerateName(i)
                    frmMain.DataGridBase.Rows.Item(m).Cells(1).Value = BaseStress.Name(j)
                    frmMain.DataGridBase.Rows.Item(m).Cells(2).Value = BaseStress.PointNames(i, j, k)
                    frmMain.DataGridBase.Rows.Item(m).Cells(3).Value = CDbl(Format(BaseStress.S11Top(i, j, k), "###0.0"))
                    frmMain.DataGridBase.Rows.Item(m).Cells(4).Value = CDbl(Format(BaseStress.S22Top(i, j, k), "###0.0"))
                    frmMain.DataGridBase.Rows.Item(m).Cells(5).Value = CDbl(Format(BaseStress.AllowdStress, "###0.0"))
                    frmMain.DataGridBase.Rows.Item(m).Cells(6).Value = CDbl(Format(BaseStress.Ratio11Top(i, j, k), "###0.00"))
                    If BaseStress.Ratio11Top(i, j, k) > 1 Then
                        frmMain.DataGridBase.Rows.Item(m).Cells(6).Style.BackColor = Color.Crimson
                    End If
                    frmMain.DataGridBase.Rows.Item(m).Cells(7).Value = CDbl(Format(BaseStress.Ratio22Top(i, j, k), "###0.00"))
                    If BaseStress.Ratio22Top(i, j, k) > 1 Then
                        frmMain.DataGridBase.Rows.Item(m).Cells(7).Style.BackColor = Color.Crimson
                    End If
                    m = m + 1
                Next
            Next
        Next
    End Sub

    Private Sub FillDataGridBase1()
        Dim I, J, K As Integer
        Dim M As Integer
        frmMain.DataGridBase.Rows.Clear()
        ' The row array holds combinations × areas × 8 rows, one per corner and face. For 2
        ' combinations and 50 areas that is 800 rows, added in a single AddRange call. With no
        ' combinations or no areas the bound is −1 and the array is empty.
        Dim row(frmMain.Connection.Force_Analysis.NumberItems * BaseStress.NumberItems * 8 - 1) As DataGridViewRow
        M = 0
        For I = 0 To frmMain.Connection.Force_Analysis.NumberItems - 1
            For J = 0 To BaseStress.NumberItems - 1
                For K = 0 To 3
                    row(M) = New DataGridViewRow
                    row(M).CreateCells(frmMain.DataGridBase)
                    row(M).Cells(0).Value = frmMain.Connection.Force_Analysis.CmbGenerateName(I)
                    row(M).Cells(1).Value = BaseStress.Name(J)
                    row(M).Cells(2).Value = BaseStress.PointNames(I, J, K)
                    row(M).Cells(3).Value = CDbl(Format(BaseStress.S11Bot(I, J, K), "###0.0"))
                    row(M).Cells(4).Value = CDbl(Format(BaseStress.S22Bot(I, J, K), "###0.0"))
                    row(M).Cells(5).Value = CDbl(Format(BaseStress.AllowdStress, "###0.0"))
                    row(M).Cells(6).Value = CDbl(Format(BaseStress.Ratio11Bot(I, J, K), "###0.00"))
                    row(M).Cells(7).Value = CDbl(Format(BaseStress.Ratio22Bot(I, J, K), "###0.00"))
                    If BaseStress.Ratio11Bot(I, J, K) > 1 Then
                        row(M).Cells(6).Style.BackColor = Color.Crimson
                    End If
                    If BaseStress.Ratio22Bot(I, J, K) > 1 Then
                        row(M).Cells(7).Style.BackColor = Color.Crimson
                    End If
                    M = M + 1

                    row(M) = New DataGridViewRow
                    row(M).CreateCells(frmMain.DataGridBase)

                    row(M).Cells(0).Value = frmMain.Connection.Force_Analysis.CmbGenerateName(I)
                    row(M).Cells(1).Value = BaseStress.Name(J)
                    row(M).Cells(2).Value = BaseStress.PointNames(I, J, K)
                    row(M).Cells(3).Value = CDbl(Format(BaseStress.S11Top(I, J, K), "###0.0"))
                    row(M).Cells(4).Value = CDbl(Format(BaseStress.S22Top(I, J, K), "###0.0"))
                    row(M).Cells(5).Value = CDbl(Format(BaseStress.AllowdStress, "###0.0"))
                    row(M).Cells(6).Value = CDbl(Format(BaseStress.Ratio11Top(I, J, K), "###0.00"))
                    row(M).Cells(7).Value = CDbl(Format(BaseStress.Ratio22Top(I, J, K), "###0.00"))

                    If BaseStress.Ratio11Top(I, J, K) > 1 Then
                        row(M).Cells(6).Style.BackColor = Color.Crimson
                    End If
                    If BaseStress.Ratio22Top(I, J, K) > 1 Then
                        row(M).Cells(7).Style.BackColor = Color.Crimson
                    End If
                    M = M + 1
                Next
            Next
        Next
        frmMain.DataGridBase.Rows.AddRange(row)
    End Sub

    ''' <summary>
    ''' Fills the stiffener grid with the same eight-rows-per-area layout as FillDataGridBase1. The
    ''' allowable column shows BaseStress.AllowdStress, the value the stiffener ratios were divided
    ''' by.
    ''' </summary>
    Private Sub FillDataGridStiffner1()
        Dim I, J, K As Integer
        Dim M As Integer
        frmMain.DataGridStiff.Rows.Clear()
        Dim row(frmMain.Connection.Force_Analysis.NumberItems * StiffnerStress.NumberItems * 8 - 1) As DataGridViewRow
        M = 0
        For I = 0 To frmMain.Connection.Force_Analysis.NumberItems - 1
            For J = 0 To StiffnerStress.NumberItems - 1
                For K = 0 To 3
                    row(M) = New DataGridViewRow
                    row(M).CreateCells(frmMain.DataGridBase)
                    row(M).Cells(0).Value = frmMain.Connection.Force_Analysis.CmbGenerateName(I)
                    row(M).Cells(1).Value = StiffnerStress.Name(J)
                    row(M).Cells(2).Value = StiffnerStress.PointNames(I, J, K)
                    row(M).Cells(3).Value = CDbl(Format(StiffnerStress.S11Bot(I, J, K), "###0.0"))
                    row(M).Cells(4).Value = CDbl(Format(StiffnerStress.S22Bot(I, J, K), "###0.0"))
                    row(M).Cells(5).Value = CDbl(Format(BaseStress.AllowdStress, "###0.0"))
                    row(M).Cells(6).Value = CDbl(Format(StiffnerStress.Ratio11Bot(I, J, K), "###0.00"))
                    row(M).Cells(7).Value = CDbl(Format(StiffnerStress.Ratio22Bot(I, J, K), "###0.00"))
                    If StiffnerStress.Ratio11Bot(I, J, K) > 1 Then
                        row(M).Cells(6).Style.BackColor = Color.Crimson
                    End If
                    If StiffnerStress.Ratio22Bot(I, J, K) > 1 Then
                        row(M).Cells(7).Style.BackColor = Color.Crimson
                    End If
                    M = M + 1
                    row(M) = New DataGridViewRow
                    row(M).CreateCells(frmMain.DataGridBase)

                    row(M).Cells(0).Value = frmMain.Connection.Force_Analysis.CmbGenerateName(I)
                    row(M).Cells(1).Value = StiffnerStress.Name(J)
                    row(M).Cells(2).Value = StiffnerStress.PointNames(I, J, K)
                    row(M).Cells(3).Value = CDbl(Format(StiffnerStress.S11Top(I, J, K), "###0.0"))
                    row(M).Cells(4).Value = CDbl(Format(StiffnerStress.S22Top(I, J, K), "###0.0"))
                    row(M).Cells(5).Value = CDbl(Format(BaseStress.AllowdStress, "###0.0"))
                    row(M).Cells(6).Value = CDbl(Format(StiffnerStress.Ratio11Top(I, J, K), "###0.00"))
                    row(M).Cells(7).Value = CDbl(Format(StiffnerStress.Ratio22Top(I, J, K), "###0.00"))
                    If StiffnerStress.Ratio11Top(I, J, K) > 1 Then
                        row(M).Cells(6).Style.BackColor = Color.Crimson
                    End If
                    If StiffnerStress.Ratio22Top(I, J, K) > 1 Then
                        row(M).Cells(7).Style.BackColor = Color.Crimson
                    End If
                    M = M + 1
                Next
            Next
        Next
        frmMain.DataGridStiff.Rows.AddRange(row)
    End Sub

    ''' <summary>
    ''' Fills the stiffener grid one row at a time: two rows per combination, area and corner,
    ''' bottom face then top, with m as the running row index.
    ''' </summary>
    Private Sub FillDataGridStiffner()
        Dim i, j, k, m As Integer
        frmMain.DataGridStiff.Rows.Clear()
        For i = 0 To frmMain.Connection.Force_Analysis.NumberItems - 1
            For j = 0 To StiffnerStress.NumberItems - 1
                For k = 0 To 3
                    frmMain.DataGridStiff.Rows.Add(1)
                    frmMain.DataGridStiff.Rows.Item(m).Cells(0).Value = frmMain.Connection.Force_Analysis.CmbGenerateName(i)
                    frmMain.DataGridStiff.Rows.Item(m).Cells(1).Value = StiffnerStress.Name(j)
                    frmMain.DataGridStiff.Rows.Item(m).Cells(2).Value = StiffnerStress.PointNames(i, j, k)
                    frmMain.DataGridStiff.Rows.Item(m).Cells(3).Value = CDbl(Format(StiffnerStress.S11Bot(i, j, k), "###0.0"))
                    frmMain.DataGridStiff.Rows.Item(m).Cells(4).Value = CDbl(Format(StiffnerStress.S22Bot(i, j, k), "###0.0"))
                    frmMain.DataGridStiff.Rows.Item(m).Cells(5).Value = CDbl(Format(BaseStress.AllowdStress, "###0.0"))
                    frmMain.DataGridStiff.Rows.Item(m).Cells(6).Value = CDbl(Format(StiffnerStress.Ratio11Bot(i, j, k), "###0.00"))
                    If StiffnerStress.Ratio11Bot(i, j, k) > 1 Then
                        frmMain.DataGridStiff.Rows.Item(m).Cells(6).Style.BackColor = Color.Crimson
                    End If
                    frmMain.DataGridStiff.Rows.Item(m).Cells(7).Value = CDbl(Format(StiffnerStress.Ratio22Bot(i, j, k), "###0.00"))
                    If StiffnerStress.Ratio22Bot(i, j, k) > 1 Then
                        frmMain.DataGridStiff.Rows.Item(m).Cells(7).Style.BackColor = Color.Crimson
                    End If
                    m = m + 1
                    frmMain.DataGridStiff.Rows.Add(1)
                    frmMain.DataGridStiff.Rows.Item(m).Cells(0).Value = frmMain.Connection.Force_Analysis.CmbGenerateName(i)
                    frmMain.DataGridStiff.Rows.Item(m).Cells(1).Value = StiffnerStress.Name(j)
                    frmMain.DataGridStiff.Rows.Item(m).Cells(2).Value = StiffnerStress.PointNames(i, j, k)
                    frmMain.DataGridStiff.Rows.Item(m).Cells(3).Value = CDbl(Format(StiffnerStress.S11Top(i, j, k), "###0.0"))
                    frmMain.DataGridStiff.Rows.Item(m).Cells(4).Value = CDbl(Format(StiffnerStress.S22Top(i, j, k), "###0.0"))
                    frmMain.DataGridStiff.Rows.Item(m).Cells(5).Value = CDbl(Format(BaseStress.AllowdStress, "###0.0"))
                    frmMain.DataGridStiff.Rows.Item(m).Cells(6).Value = CDbl(Format(StiffnerStress.Ratio11Top(i, j, k), "###0.00"))
                    If StiffnerStress.Ratio11Top(i, j, k) > 1 Then
                        frmMain.DataGridStiff.Rows.Item(m).Cells(6).Style.BackColor = Color.Crimson
                    End If
                    frmMain.DataGridStiff.Rows.Item(m).Cells(7).Value = CDbl(Format(StiffnerStress.Ratio22Top(i, j, k), "###0.00"))
                    If StiffnerStress.Ratio22Top(i, j, k) > 1 Then
                        frmMain.DataGridStiff.Rows.Item(m).Cells(7).Style.BackColor = Color.Crimson
                    End If
                    m = m + 1
                Next
            Next
        Next
    End Sub
#End Region

    Private Sub GetLinkForces()
        Dim I, J As Integer
        Dim NumberResults As Long
        Dim Obj() As String
        Dim Elm() As String
        Dim PointElm() As String
        Dim LoadCase() As String
        Dim StepType() As String
        Dim StepNum() As Double
        Dim P() As Double
        Dim V2() As Double
        Dim V3() As Double
        Dim T() As Double
        Dim M2() As Double
        Dim M3() As Double

        ' Per-combination and per-bolt arrays are sized from Force_Analysis.NumberItems and
        ' Bolts.Number. Bolt index J corresponds to link name J + 1.
        ReDim BoltStress.Rnt(frmMain.Connection.Force_Analysis.NumberItems - 1, frmMain.Connection.Bolts.Number - 1)
        ReDim BoltStress.ft(frmMain.Connection.Force_Analysis.NumberItems - 1, frmMain.Connection.Bolts.Number - 1)
        ReDim BoltStress.Ratio(frmMain.Connection.Force_Analysis.NumberItems - 1, frmMain.Connection.Bolts.Number - 1)
        ReDim BoltStress.DesignIsGood(frmMain.Connection.Force_Analysis.NumberItems - 1, frmMain.Connection.Bolts.Number - 1)


        ReDim BoltStress.Rnv(frmMain.Connection.Force_Analysis.NumberItems - 1)
        ReDim BoltStress.AllowedFtLRFD(frmMain.Connection.Force_Analysis.NumberItems - 1)
        ReDim BoltStress.AllowedFtASD(frmMain.Connection.Force_Analysis.NumberItems - 1)
        ReDim BoltStress.AllowedStress(frmMain.Connection.Force_Analysis.NumberItems - 1)
        ReDim BoltStress.fv(frmMain.Connection.Force_Analysis.NumberItems - 1)
        ' Fnt and Fnv are 0.75 and 0.4 of Material.Fu, so for Fu = 400 they are 300 and 160.
        BoltStress.Fnt = 0.75 * frmMain.Connection.Material.Fu
        BoltStress.Fnv = 0.4 * frmMain.Connection.Material.Fu


        'calculating Ft allowed
        For I = 0 To frmMain.Connection.Force_Analysis.NumberItems - 1

            ret = SapModel.Results.Setup.DeselectAllCasesAndCombosForOutput()
            ret = SapModel.Results.Setup.SetCaseSelectedForOutput(frmMain.Connection.Force_Analysis.CmbGenerateName(I))

            'getting Link forces
            BoltStress.Rnv(I) = 1000 * Math.Max(Math.Abs(frmMain.Connection.Force_Analysis.V1(I)), Math.Abs(frmMain.Connection.Force_Analysis.V2(I)))

            BoltStress.fv(I) = BoltStress.Rnv(I) / frmMain.Connection.Bolts.Area / frmMain.Connection.Bolts.Number
            If frmMain.Connection.IsShearConsidered = True Then
                ' Bolt shear reduces the tension limit. If the reduced term goes negative, no
                ' tension is allowed for either ASD or LRFD, and that test uses the LRFD
                ' form of the term.
                If (1.3 * BoltStress.Fnt - (BoltStress.Fnt * BoltStress.fv(I) / 0.75 / BoltStress.Fnv)) < 0 Then
                    BoltStress.AllowedFtLRFD(I) = 0
                    BoltStress.AllowedFtASD(I) = 0
                Else
                    ' Worked example with Fnt = 300, Fnv = 160 and fv = 31.87. LRFD gives min(0.75
                    ' × (390 − 79.7), 225) = min(232.7, 225) = 225. ASD gives max(min(0.5 × (390 −
                    ' 119.5), 150), 0) ≈ 135.2.
                    BoltStress.AllowedFtLRFD(I) = Math.Min(0.75 * ((1.3 * BoltStress.Fnt) - (BoltStress.Fnt * BoltStress.fv(I) / 0.75 / BoltStress.Fnv)), _
                                                       0.75 * BoltStress.Fnt)

                    BoltStress.AllowedFtASD(I) = Math.Max(Math.Min(0.5 * ((1.3 * BoltStress.Fnt) - (BoltStress.Fnt * BoltStress.fv(I) * 2 / BoltStress.Fnv)), _
                                                      0.5 * BoltStress.Fnt), 0)
                End If
            Else
                BoltStress.AllowedFtLRFD(I) = 0.75 * BoltStress.Fnt
                BoltStress.AllowedFtASD(I) = 0.5 * BoltStress.Fnt
            End If

            ' The design type only decides which limit becomes AllowedStress. Both limits are kept
            ' for every combination.
            If frmMain.Connection.DesignType = DsignType.ASD Then
                BoltStress.AllowedStress(I) = BoltStress.AllowedFtASD(I)
            Else
                BoltStress.AllowedStress(I) = BoltStress.AllowedFtLRFD(I)
            End If

            For J = 0 To frmMain.Connection.Bolts.Number - 1

                ret = SapModel.Results.LinkForce(CStr(J + 1), Sap2000v16.eItemTypeElm.ObjectElm, NumberResults, _
                                                                                       Obj, Elm, PointElm, LoadCase, _
                                                                                       StepType, StepNum, P, _
                                                                                       V2, V3, _
                                                                                       T, M2, M3)

                ' Only the first result, P(0), is taken as the bolt force, and ft is that force
                ' divided by Bolts.Area. A compressive P gives a negative ratio, which counts as
                ' passing. When AllowedStress is 0, a positive ft gives an infinite ratio.
                BoltStress.Rnt(I, J) = P(0)
                BoltStress.ft(I, J) = BoltStress.Rnt(I, J) / frmMain.Connection.Bolts.Area

                BoltStress.Ratio(I, J) = BoltStress.ft(I, J) / BoltStress.AllowedStress(I)
                ' DesignIsGood starts False from the ReDim and is only ever set to True here.
                If BoltStress.Ratio(I, J) <= 1 Then
                    BoltStress.DesignIsGood(I, J) = True
                End If
            Next
        Next

        ' Ratio_Max starts at 0 and takes any larger ratio, so it stays 0 when every ratio is zero
        ' or negative.
        BoltStress.Ratio_Max = 0
        For I = 0 To frmMain.Connection.Force_Analysis.NumberItems - 1
            For J = 0 To frmMain.Connection.Bolts.Number - 1
                If BoltStress.Ratio(I, J) > BoltStress.Ratio_Max Then
                    BoltStress.Ratio_Max = BoltStress.Ratio(I, J)
                End If
            Next
        Next

        ' When a For loop ends normally its counter is one past the end, so J equals Bolts.Number.
        ' J < Bolts.Number therefore means the inner loop left early on a ratio above 1, and the
        ' method stops with DsignIsGoodAll False.
        BoltStress.DsignIsGoodAll = True
        For I = 0 To frmMain.Connection.Force_Analysis.NumberItems - 1
            For J = 0 To frmMain.Connection.Bolts.Number - 1
                If BoltStress.Ratio(I, J) > 1 Then
                    Exit For
                End If
            Next
            If J < frmMain.Connection.Bolts.Number Then
                BoltStress.DsignIsGoodAll = False
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes one row per combination and bolt, in the same order as the results. The bolt label J
    ''' + 1 is the link name that GetLinkForces read.
    ''' </summary>
    Private Sub FillDataGridBolt()
        Dim I, J, k As Integer
        frmMain.DataGridBolt.Rows.Clear()
        frmMain.DataGridBolt.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.EnableResizing
        For I = 0 To frmMain.Connection.Force_Analysis.NumberItems - 1
            For J = 0 To frmMain.Connection.Bolts.Number - 1
                frmMain.DataGridBolt.Rows.Add(1)
                frmMain.DataGridBolt.Rows(k).Cells(0).Value = frmMain.Connection.Force_Analysis.CmbGenerateName(I)
                frmMain.DataGridBolt.Rows(k).Cells(1).Value = (J + 1).ToString
                frmMain.DataGridBolt.Rows(k).Cells(2).Value = CDbl(Format(BoltStress.ft(I, J), "###0.00"))
                frmMain.DataGridBolt.Rows(k).Cells(3).Value = CDbl(Format(BoltStress.AllowedStress(I), "###0.00"))
                frmMain.DataGridBolt.Rows(k).Cells(4).Value = CDbl(Format(BoltStress.Ratio(I, J), "###0.00"))
                If BoltStress.Ratio(I, J) > 1 Then
                    frmMain.DataGridBolt.Rows(k).Cells(4).Style.BackColor = Color.Crimson
                End If
                k = k + 1
            Next
        Next
    End Sub
    Private Sub GetBaseReactions()
        Dim i, j, k As Integer
        Dim NumberResults As Long
        Dim NumberPoints As Long
        Dim Obj() As String
        Dim Elm() As String
        Dim LoadCase() As String
        Dim StepType() As String
        Dim StepNum() As Double
        Dim F1() As Double
        Dim F2() As Double
        Dim F3() As Double
        Dim M1() As Double
        Dim M2() As Double
        Dim M3() As Double
        Dim ObjectType() As Integer
        Dim ObjectName() As String
        Dim PointNumber() As Integer
        Dim PropName As String
        Dim PointX, PointY, PointZ As Double
        Dim NumberItems As Integer
        Dim Name() As String
        Dim SelectedType() As Integer
        ret = SapModel.SelectObj.ClearSelection()
        ' Selects within z from −1 to 0 over a plan window of ±10,000,000 mm, which takes in the
        ' plate-level joints. The returned names are treated as point names below.
        ret = SapModel.SelectObj.CoordinateRange(-10000000, 10000000, -10000000, 10000000, -1, 0, False, "Global", True, True, True, False, True, False)
        ret = SapModel.SelectObj.GetSelected(NumberItems, SelectedType, Name)
        ret = SapModel.SelectObj.ClearSelection()

        BaseStress.SupportedPointNumber = NumberItems
        ReDim BaseStress.SupportedPoint(NumberItems - 1)

        For i = 0 To BaseStress.SupportedPointNumber - 1
            BaseStress.SupportedPoint(i).Name = Name(i)
            ' NumberItems is reused for the connectivity count. This is harmless because the outer
            ' loop runs to SupportedPointNumber, which was copied beforehand.
            ret = SapModel.PointObj.GetConnectivity(BaseStress.SupportedPoint(i).Name, NumberItems, ObjectType, ObjectName, PointNumber)

            For j = 0 To NumberItems - 1
                ' For each connected object of type 5 whose property is BaseSec, the area's name
                ' and plan area are appended, the arrays growing by one through ReDim Preserve,
                ' and a quarter of the area is added to EffectiveArea. On a 25 × 25 mesh an
                ' interior joint gets 4 × 625 / 4 = 625, an edge joint 312.5 and a corner joint
                ' 156.25.
                If ObjectType(j) = 5 Then
                    ret = SapModel.AreaObj.GetProperty(ObjectName(j), PropName)
                    If PropName = "BaseSec" Then
                        ReDim Preserve BaseStress.SupportedPoint(i).ConnectedArea(BaseStress.SupportedPoint(i).ConnectedAreaNumber)
                        ReDim Preserve BaseStress.SupportedPoint(i).ConnectedAreaArea(BaseStress.SupportedPoint(i).ConnectedAreaNumber)
                        BaseStress.SupportedPoint(i).ConnectedArea(BaseStress.SupportedPoint(i).ConnectedAreaNumber) = ObjectName(j)
                        Dim Corner() As String
                        Dim XX(3), YY(3), ZZ(3), AreaOfBase As Double
                        ret = SapModel.AreaObj.GetPoints(ObjectName(j), NumberPoints, Corner)
                        For k = 0 To 3
                            ret = SapModel.PointObj.GetCoordCartesian(Corner(k), XX(k), YY(k), ZZ(k))
                        Next
                        ' Polyprop uses only the X and Y of the four corners, so the area is the
                        ' plan projection.
                        ret = Polyprop(XX, YY, AreaOfBase)
                        BaseStress.SupportedPoint(i).ConnectedAreaArea(BaseStress.SupportedPoint(i).ConnectedAreaNumber) = AreaOfBase
                        BaseStress.SupportedPoint(i).EffectiveArea = BaseStress.SupportedPoint(i).EffectiveArea + AreaOfBase / 4
                        BaseStress.SupportedPoint(i).ConnectedAreaNumber = BaseStress.SupportedPoint(i).ConnectedAreaNumber + 1
                    End If
                End If
            Next
            ret = SapModel.PointObj.GetCoordCartesian(BaseStress.SupportedPoint(i).Name, PointX, PointY, PointZ)
            BaseStress.SupportedPoint(i).X = PointX
            BaseStress.SupportedPoint(i).Y = PointY
        Next
        If frmMain.Connection.DesignType = DsignType.ASD Then
            ' For fc = 25, ASD gives 0.85 × 25 / 1.67 ≈ 12.72 and LRFD gives 0.85 × 25 × 0.9 =
            ' 19.125.
            BaseStress.FpAlowed = 0.85 * frmMain.Connection.Material.fc / 1.67
        Else
            BaseStress.FpAlowed = 0.85 * frmMain.Connection.Material.fc * 0.9
        End If
        For i = 0 To BaseStress.SupportedPointNumber - 1
            ReDim BaseStress.SupportedPoint(i).Reaction(frmMain.Connection.Force_Analysis.NumberItems - 1)
            ReDim BaseStress.SupportedPoint(i).Fp(frmMain.Connection.Force_Analysis.NumberItems - 1)
            ReDim BaseStress.SupportedPoint(i).FpRatio(frmMain.Connection.Force_Analysis.NumberItems - 1)
            For j = 0 To frmMain.Connection.Force_Analysis.NumberItems - 1
                ret = SapModel.Results.Setup.DeselectAllCasesAndCombosForOutput()
                ' Each combination is read on its own by selecting only its case for output.
                ret = SapModel.Results.Setup.SetCaseSelectedForOutput(frmMain.Connection.Force_Analysis.CmbGenerateName(j))
                ret = SapModel.Results.JointReact(BaseStress.SupportedPoint(i).Name, Sap2000v16.eItemTypeElm.ObjectElm, NumberResults, _
                                                  Obj, Elm, LoadCase, StepType, StepNum, _
                                                  F1, F2, F3, M1, M2, M3)
                ' Only the first reaction result is read, and a negative F3 is stored as 0. Fp is
                ' the reaction divided by EffectiveArea. A joint touching no BaseSec area has
                ' EffectiveArea 0, which gives an infinite Fp, or NaN when the reaction is 0.
                If F3(0) >= 0 Then
                    BaseStress.SupportedPoint(i).Reaction(j) = F3(0)
                Else
                    BaseStress.SupportedPoint(i).Reaction(j) = 0
                End If
                BaseStress.SupportedPoint(i).Fp(j) = BaseStress.SupportedPoint(i).Reaction(j) / BaseStress.SupportedPoint(i).EffectiveArea
                BaseStress.SupportedPoint(i).FpRatio(j) = BaseStress.SupportedPoint(i).Fp(j) / BaseStress.FpAlowed
            Next
        Next
        'Calculation Max Fp and its ratio
        BaseStress.FpMax_DesignIsgood = False
        BaseStress.FpMax_Ratio = 0
        For i = 0 To BaseStress.SupportedPointNumber - 1
            For j = 0 To frmMain.Connection.Force_Analysis.NumberItems - 1
                ' As with the stress maxima, the strict > keeps the first of equal ratios, and a
                ' joint is recorded only when its ratio exceeds 0.
                If BaseStress.SupportedPoint(i).FpRatio(j) > BaseStress.FpMax_Ratio Then
                    BaseStress.FpMax_Ratio = BaseStress.SupportedPoint(i).FpRatio(j)
                    BaseStress.FpMax_Fp = BaseStress.SupportedPoint(i).Fp(j)
                    BaseStress.FpMax_Aeffect = BaseStress.SupportedPoint(i).EffectiveArea
                    BaseStress.FpMax_Rz = BaseStress.SupportedPoint(i).Reaction(j)
                    BaseStress.FpMax_PointName = BaseStress.SupportedPoint(i).Name
                    BaseStress.FpMax_ComboName = frmMain.Connection.Force_Analysis.CmbGenerateName(j)
                End If
            Next
        Next
        If BaseStress.FpMax_Ratio <= 1 Then
            BaseStress.FpMax_DesignIsgood = True
        End If
    End Sub

    ''' <summary>
    ''' Writes one row per combination, base area and corner from the BaseStress point arrays. The
    ''' reaction is shown divided by 1000, and ratio cells above 1 are coloured Crimson.
    ''' </summary>
    Private Sub FillDataGridFp()
        Dim i, j, k, m As Integer
        frmMain.DataGridFp.Rows.Clear()
        frmMain.DataGridFp.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.EnableResizing
        For i = 0 To frmMain.Connection.Force_Analysis.NumberItems - 1
            For j = 0 To BaseStress.NumberItems - 1
                For k = 0 To 3
                    frmMain.DataGridFp.Rows.Add(1)
                    frmMain.DataGridFp.Rows.Item(m).Cells(0).Value = frmMain.Connection.Force_Analysis.CmbGenerateName(i)
                    frmMain.DataGridFp.Rows.Item(m).Cells(1).Value = BaseStress.PointNames(i, j, k)
                    frmMain.DataGridFp.Rows.Item(m).Cells(2).Value = CDbl(Format(BaseStress.PointReaction(i, j, k) / 1000, "###0.00"))
                    frmMain.DataGridFp.Rows.Item(m).Cells(3).Value = CDbl(Format(BaseStress.PointConnect(i, j, k).EffectArea, "###0.00"))
                    frmMain.DataGridFp.Rows.Item(m).Cells(4).Value = CDbl(Format(BaseStress.PointFp(i, j, k), "###0.00"))
                    frmMain.DataGridFp.Rows.Item(m).Cells(5).Value = CDbl(Format(BaseStress.FpAlowed, "###0.00"))
                    frmMain.DataGridFp.Rows.Item(m).Cells(6).Value = CDbl(Format(BaseStress.PointFpRatio(i, j, k), "###0.00"))
                    If BaseStress.PointFpRatio(i, j, k) > 1 Then
                        frmMain.DataGridFp.Rows.Item(m).Cells(6).Style.BackColor = Color.Crimson
                    End If
                    m = m + 1
                Next
            Next
        Next
    End Sub

    Private Sub FillDataGridFp1()
        Dim I, J, K As Integer
        Dim M As Integer
        frmMain.DataGridFp.Rows.Clear()
        ' Builds combinations × areas × 4 rows, filled the same way as FillDataGridFp and added in
        ' a single AddRange call.
        Dim row(frmMain.Connection.Force_Analysis.NumberItems * BaseStress.NumberItems * 4 - 1) As DataGridViewRow
        M = 0
        For I = 0 To frmMain.Connection.Force_Analysis.NumberItems - 1
            For J = 0 To BaseStress.NumberItems - 1
                For K = 0 To 3
                    row(M) = New DataGridViewRow
                    row(M).CreateCells(frmMain.DataGridFp)
                    row(M).Cells(0).Value = frmMain.Connection.Force_Analysis.CmbGenerateName(I)
                    row(M).Cells(1).Value = BaseStress.PointNames(I, J, K)
                    row(M).Cells(2).Value = CDbl(Format(BaseStress.PointReaction(I, J, K) / 1000, "###0.00"))
                    row(M).Cells(3).Value = CDbl(Format(BaseStress.PointConnect(I, J, K).EffectArea, "###0.00"))
                    row(M).Cells(4).Value = CDbl(Format(BaseStress.PointFp(I, J, K), "###0.00"))
                    row(M).Cells(5).Value = CDbl(Format(BaseStress.FpAlowed, "###0.00"))
                    row(M).Cells(6).Value = CDbl(Format(BaseStress.PointFpRatio(I, J, K), "###0.00"))
                    If BaseStress.PointFpRatio(I, J, K) > 1 Then
                        row(M).Cells(6).Style.BackColor = Color.Crimson
                    End If
                    M = M + 1
                Next
            Next
        Next
        frmMain.DataGridFp.Rows.AddRange(row)
    End Sub

    ''' <summary>
    ''' Rows are grouped by support joint, then by combination. For 3 joints and 2 combinations,
    ''' joint 1 comes with combinations 1 and 2, then joint 2, then joint 3. The reaction column
    ''' shows Reaction / 1000.
    ''' </summary>
    Private Sub FillDataGridFpBySupport()
        Dim I, J As Integer
        Dim M As Integer
        frmMain.DataGridFp.Rows.Clear()
        Dim row(frmMain.Connection.Force_Analysis.NumberItems * BaseStress.SupportedPointNumber - 1) As DataGridViewRow
        M = 0
        For I = 0 To BaseStress.SupportedPointNumber - 1
            For J = 0 To frmMain.Connection.Force_Analysis.NumberItems - 1
                row(M) = New DataGridViewRow
                row(M).CreateCells(frmMain.DataGridFp)
                row(M).Cells(0).Value = frmMain.Connection.Force_Analysis.CmbGenerateName(J)
                row(M).Cells(1).Value = BaseStress.SupportedPoint(I).Name
                row(M).Cells(2).Value = CDbl(Format(BaseStress.SupportedPoint(I).Reaction(J) / 1000, "###0.00"))
                row(M).Cells(3).Value = CDbl(Format(BaseStress.SupportedPoint(I).EffectiveArea, "###0.00"))
                row(M).Cells(4).Value = CDbl(Format(BaseStress.SupportedPoint(I).Fp(J), "###0.00"))
                row(M).Cells(5).Value = CDbl(Format(BaseStress.FpAlowed, "###0.00"))
                row(M).Cells(6).Value = CDbl(Format(BaseStress.SupportedPoint(I).FpRatio(J), "###0.00"))
                If BaseStress.SupportedPoint(I).FpRatio(J) > 1 Then
                    row(M).Cells(6).Style.BackColor = Color.Crimson
                End If
                M = M + 1
            Next
        Next
        frmMain.DataGridFp.Rows.AddRange(row)
    End Sub
    Private Sub FillComboList()
        Dim i As Integer
        frmMain.ListBox1.Items.Clear()
        For i = 0 To frmMain.Connection.Force_Analysis.NumberItems - 1
            frmMain.ListBox1.Items.Add(frmMain.Connection.Force_Analysis.CmbGenerateName(i))
        Next
        ' Preselects the first combination. With no combinations the list is empty, and
        ' SetSelected(0, True) throws an ArgumentOutOfRangeException.
        frmMain.ListBox1.SetSelected(0, True)
    End Sub
    ''' <summary>
    ''' Uses the trapezoid form of the shoelace sum, Σ (Y(i+1) + Y(i)) · (X(i+1) − X(i)) / 2, and
    ''' takes the absolute value so vertex direction does not matter. For the square (0,0), (2,0),
    ''' (2,2), (0,2) the terms are 0, 0, −8 and 0, giving |−8 / 2| = 4.
    ''' </summary>
    Public Function Polyprop(ByVal X() As Double, ByVal Y() As Double, ByRef Area As Double) As Boolean
        ' *********************************************
        ' * computes the area of a polygon            *
        ' * Inputs:                                   *
        ' *   X = X coordinates of the vertices       *
        ' *   Y = Y coordinates of the vertices       *
        ' * Outputs:                                  *
        ' *     Area=area of the Polygon              *
        ' *********************************************

        Dim i, j, Sum1, Sum2 As Integer
        Dim x2() As Double
        Dim y2() As Double
        Dim sx(0) As Double
        Dim sy(0) As Double
        Dim XCenter As Double
        Dim YCenter As Double
        Dim SumX As Double
        Dim SumY As Double
        Dim SumXY As Double

        ' *** count corners
        For Each ValX As Double In X
            Sum1 = Sum1 + 1
        Next

        For Each ValY As Double In X
            Sum2 = Sum2 + 1
        Next

        If Sum1 = Sum2 Then
            ' Array.Resize replaces the local X and Y with copies one element longer, and the
            ' extra element repeats the first vertex to close the polygon. Because the parameters
            ' are ByVal, the caller's arrays keep their length.
            Array.Resize(X, Sum1 + 1)
            Array.Resize(Y, Sum2 + 1)
            X(Sum1) = X(0)
            Y(Sum2) = Y(0)
            Area = 0
            For i = 0 To Sum1 - 1
                Area = Area + (Y(i + 1) + Y(i)) * (X(i + 1) - X(i))
            Next
            Area = Area / 2
            Area = Math.Abs(Area)
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Returns False and leaves the outputs unset when X and Y differ in length. Otherwise the
    ''' shift is the array minimum, or the user's values, but never positive, so only negative
    ''' coordinates move. X = {−5, 3} gives ShiftX = −5 and NewX = {0, 8}, while X = {2, 7} keeps
    ''' ShiftX = 0 and NewX unchanged.
    ''' </summary>
    Public Function PolyShift(ByVal X() As Double, ByVal Y() As Double, ByRef ShiftX As Double, ByRef ShiftY As Double, ByRef NewX() As Double, ByRef NewY() As Double, Optional ByVal UserShift As Boolean = False, Optional ByVal UserShiftX As Double = 0, Optional ByVal UserShiftY As Double = 0) As Boolean
        Dim I, Sum1, Sum2 As Integer
        Dim Value As Double
        For Each Value In X
            Sum1 = Sum1 + 1
        Next

        For Each Value In Y
            Sum2 = Sum2 + 1
        Next

        If Sum1 <> Sum2 Then
            Return False
        End If
        If UserShift = False Then
            ShiftX = ArrayMin(X)
            ShiftY = ArrayMin(Y)
        Else
            ShiftX = UserShiftX
            ShiftY = UserShiftY
        End If
        ReDim NewX(Sum1 - 1)
        ReDim NewY(Sum2 - 1)
        If ShiftX > 0 Then
            ShiftX = 0
        End If
        If ShiftY > 0 Then
            ShiftY = 0
        End If
        For I = 0 To Sum1 - 1
            NewX(I) = X(I) - ShiftX
            NewY(I) = Y(I) - ShiftY
        Next
        Return True
    End Function
    ''' <summary>
    ''' Counts the entries with For Each, starts from Vector(0) and compares each later entry, so
    ''' {3, 9, 4} gives 9. An empty array throws IndexOutOfRangeException at Vector(0).
    ''' </summary>
    Public Function ArrayMax(ByVal Vector() As Double) As Double
        Dim ArraySize As Integer
        Dim ReturnValue, val As Double
        Dim i As Integer
        For Each val In Vector
            ArraySize = ArraySize + 1
        Next

        ReturnValue = Vector(0)

        For i = 0 To ArraySize - 2
            ReturnValue = Math.Max(ReturnValue, Vector(i + 1))
        Next
        Return ReturnValue
    End Function
    ''' <summary>
    ''' Works like ArrayMax but with Math.Min, so {3, 9, 4} gives 3. PolyShift uses it for its
    ''' default shift.
    ''' </summary>
    Public Function ArrayMin(ByVal Vector() As Double) As Double
        Dim ArraySize As Integer
        Dim ReturnValue, val As Double
        Dim i As Integer
        For Each val In Vector
            ArraySize = ArraySize + 1
        Next

        ReturnValue = Vector(0)

        For i = 0 To ArraySize - 2
            ReturnValue = Math.Min(ReturnValue, Vector(i + 1))
        Next
        Return ReturnValue
    End Function

End Class
