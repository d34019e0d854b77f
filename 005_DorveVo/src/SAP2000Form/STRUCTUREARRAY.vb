Imports System.Runtime.InteropServices
Imports ZENLELIXForm.SAP2000Form.ClipSphere

Namespace SAP2000Form

    <Global.System.Runtime.InteropServices.ComVisible(True)> _
   Public Structure STRUCTUREARRAY
        ' This structure is used for enclosing some of the structural data
        ' maximum and minimum coordinates (xmin as an example)
        Public none As Integer ' Dummy
        Public xMax, xMin, yMax, yMin, zMax, zMin As Double
        ' - Stiffness point cloud maximum
        Public Rmax As Double
        ' - Stiffness point cloud minimum
        Public RMIN As Double
        ' translation max and min
        Public tmax As Double
        Public Tmin As Double
        Public Function GetDiagonal() As Double
            ' Length of the bounding-box diagonal. For extents 3, 4 and 12 along x, y and z this
            ' is Sqrt(9 + 16 + 144) = 13. A default instance, with all bounds zero, gives 0.
            Return Math.Sqrt(Math.Pow((xMax - xMin), 2) + Math.Pow((yMax - yMin), 2) + Math.Pow((zMax - zMin), 2))
        End Function
    End Structure

    <Global.System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure DAXYARRAY
        ' actual coordinates
        Public xa, ya, za As Double
        Public xb, yb, zb As Double
        ' projected coordinates
        Public xpa As Double
        Public ypa As Double
        Public zpa As Double
        Public xpb As Double
        Public ypb As Double
        Public zpb As Double
        ' - Screen coordinates
        Public X0() As Double
        Public Y0() As Double
        Public x1() As Double
        Public y1() As Double
        Public x2() As Double
        Public y2() As Double

        <System.Runtime.InteropServices.ComVisible(True)> _
        Public Sub Initialize(ByVal size As Integer)
            ' ReDim without Preserve throws away any earlier contents. ReDim X0(size) gives
            ' indices 0 to size, so size + 1 elements. A size of -1 gives empty arrays, and
            ' anything lower throws.
            ReDim X0(size)
            ReDim Y0(size)
            ReDim x1(size)
            ReDim y1(size)
            ReDim x2(size)
            ReDim y2(size)
        End Sub
    End Structure

    <Global.System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure S_ConcretePreferences
        ''' <summary>
        ''' BStr marshals the string as a COM BSTR for the ComVisible interface.
        ''' </summary>
        <MarshalAs(UnmanagedType.BStr)> Dim Code As String
        Dim THDesign As Integer
        Dim RSDesign As Integer
        Dim MLDesign As Integer
        Dim NumberInteractionCurves As Integer
        Dim NumberInteractionPoints As Integer
        Dim UPercentMax As Double
        Dim UPercentMin As Double
        Dim ConsiderMinEccentricity As Integer
        Dim Zone As Integer
        Dim PhiBendingTension As Double
        Dim PhiCompressionTied As Double
        Dim PhiCompressionSpiral As Double
        Dim PhiShear As Double
        Dim SDC As Integer
        Dim PhiTensionCtrl As Double
        Dim PhiCompressionCtrlTied As Double
        Dim PhiCompressionCtrlSpiral As Double
        Dim PhiShearTorsion As Double
        Dim PhiShearSeismic As Double
        Dim PhiShearJoint As Double

        ''' <summary>
        ''' VBFixedArray(5) only describes the bounds 0 to 5 (six elements) to the Visual Basic file
        ''' and marshaling routines. It does not allocate, so the field stays Nothing until
        ''' Initialize runs.
        ''' </summary>
        <VBFixedArray(5)> Dim AS360001PrefsD() As Double

        Dim PhiCanadianSteel04 As Double
        Dim PhiCanadianConcrete04 As Double
        Dim PhiCanadianSteel As Double
        Dim PhiCanadianConcrete As Double

        Dim GammaSBritish As Double
        Dim GammaCBritish As Double
        Dim GammaMBritish As Double

        Dim GammaSSingapore As Double
        Dim GammaCSingapore As Double
        Dim GammaMSingapore As Double

        Dim GammaSHongKong As Double
        Dim GammaCHongKong As Double
        Dim GammaMHongKong As Double

        ' USEC Data
        Dim EuroNu As Double
        Dim EuroGammaS As Double
        Dim EuroGammaC As Double

        ' EUROCODE 2 Data
        Dim Euro04Country As Integer
        Dim Euro04Combos As Integer
        Dim Euro04SOM As Integer
        Dim Euro04Theta0 As Double
        Dim Euro04GammaS As Double
        Dim Euro04GammaC As Double
        Dim Euro04AlphaCC As Double
        Dim Euro04AlphaCT As Double
        Dim Euro04AlphaLCC As Double
        Dim Euro04AlphaLCT As Double
        Dim GammaSIndian As Double
        Dim GammaCIndian As Double

        Dim PhiBendingMex As Double
        Dim PhiTensionMex As Double
        Dim PhiCompressionTiedMex As Double
        Dim PhiCompressionSpiralMex As Double
        Dim PhiShearMex As Double

        Dim PhiBendingNZS As Double
        Dim PhiTensionNZS As Double
        Dim PhiCompressionNZS As Double
        Dim PhiShearNZS As Double
        Dim omegaNZS As Double
        Dim Phi_0NZS As Double
        Dim RmNZS As Double
        Dim RvNZS As Double

        Dim StructuralSystem As Integer
        Dim TallBuilding As Integer

        Dim fieldtype As Integer

        Dim SeismicGrade As Integer
        Dim ImportanceFactor As Double
        Dim ColumnDesignProc As Integer
        Dim Patternllrf As Double
        Dim UFLimit As Double

        Public Sub Initialize()
            ' Bound 5 gives six elements, matching the VBFixedArray(5) declaration. Both must
            ' change together.
            ReDim AS360001PrefsD(5)
        End Sub

    End Structure

    <Global.System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure TYVectorSpecification
        ' From the OAPI
        Dim vectoption As Integer    '     A - vector specification option, where:
        '         1 = Coordinate System Based
        '         2 = Direction Based
        '         3 = Point to Point
        '     B - Vector coordinate system
        Dim CSys As Integer
        '     C - First vector direction: 1 (x), 2 (y), or 3 (z)
        Dim dir1 As Integer
        '     D - Second vector direction (x = 1, y = 2, and z = 3) or
        '         global direction relative to which Dir is defined for
        '         implicit orthogonalization, or
        '         Dir1 direction for two points projected onto the plane
        '         or vector specified by Dir1
        Dim dir2 As Integer
        '     E - First point at which vector starts, or
        '         point 1
        Dim Point1 As Integer
        '     F - Second point at which vector ends, or
        '         point 2
        Dim Point2 As Integer
        '     G - Cartesian vector components relative to the
        '         Coord system: vecx, vecy, vecz
        Dim vecx As Double
        Dim vecy As Double
        Dim vecz As Double
        ''' <summary>
        ''' All fields are value types, so this field-for-field copy gives the same result as plain
        ''' assignment. Any reference-type field added later must be copied here to keep the copy
        ''' independent.
        ''' </summary>
        Public Function Clone() As TYVectorSpecification
            Dim vec As New TYVectorSpecification
            vec.vectoption = vectoption
            vec.CSys = CSys
            vec.dir1 = dir1
            vec.dir2 = dir2
            vec.Point1 = Point1
            vec.Point2 = Point2
            vec.vecx = vecx
            vec.vecy = vecy
            vec.vecz = vecz
            Return vec
        End Function
    End Structure

    <Global.System.Runtime.InteropServices.ComVisible(True)> _
     Public Structure S_POINTOBJECTS

        <MarshalAs(UnmanagedType.BStr)> Dim Name As String
        <MarshalAs(UnmanagedType.BStr)> Dim name2 As String
        Dim nname As Integer
        Dim autopointtype As Integer
        Dim Diaphragm As Integer
        Dim llrf As Double
        Dim tribarea As Double
        Dim type As Integer
        Dim Orientation As Integer
        ''' <summary>
        ''' VariantBool marshals the Boolean as a 16-bit VARIANT_BOOL, where True is -1, instead of
        ''' a 4-byte Win32 BOOL.
        ''' </summary>
        <MarshalAs(UnmanagedType.VariantBool)> Dim typical As Boolean
        <MarshalAs(UnmanagedType.BStr)> Dim GUID As String
        Dim story As Integer
        Dim gx As Double
        Dim gy As Double
        Dim gz As Double

        Dim x As Double  ' Point coordinates xyz
        Dim y As Double
        Dim z As Double

        Dim r As Double  ' Point coordinates cyl
        Dim theta As Double  ' Point coordinates cyl

        Dim gxo As Double
        Dim gyo As Double
        Dim gzo As Double

        Dim commonto As Integer
        Dim ByUser As Integer
        Dim irst As Integer
        <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
        <MarshalAs(UnmanagedType.VariantBool)> Dim Selected As Boolean
        ''' <summary>
        ''' Visible and inwindow are Nothing in a structure created with New. They must be allocated
        ''' before Clone is called.
        ''' </summary>
        Dim Visible() As Boolean
        Dim inwindow() As Boolean

        ' - Origin of Structure (world coords)
        Dim a As Double
        Dim B As Double
        Dim c As Double

        ' - Actual orientation of work plane in world system
        '   Had to be modified 03/17/99
        Dim UserAxes As Integer
        Dim Plane2 As Integer
        'Added 10/11/2004
        <MarshalAs(UnmanagedType.Struct)> Dim AxVect As TYVectorSpecification
        <MarshalAs(UnmanagedType.Struct)> Dim PlVect As TYVectorSpecification

        '  * Coordinate transformation matrix
        Dim T(,) As Double

        ' * Global translations vector
        Dim tg(,) As Double

        Dim csysdef As Integer

        Dim CX As Double
        Dim CY As Double
        Dim Cz As Double

        ' *********************************************************
        '    Deprecated Coordinate system, now replaced with
        '    Default(-1)/Cartesian(0)/Cylindrical or Spherical (>0)
        '    csysdef = Cyl_csysdef; Cyl_Csysdef=1, Sph_csysdef=2
        ' *********************************************************

        '  New Structure to hold coordinate name (quick Modify)
        Dim JointCoordType As Integer

        ' Added 10/11/2004

        <MarshalAs(UnmanagedType.VariantBool)> Dim AutoBridgePoint As Boolean
        Dim BridgeObjectIndex As Integer
        Dim BridgeObjectSpanIndex As Integer
        Dim BridgeObjectItemType As Integer
        Dim BridgeObjectSubItemType As Integer
        Dim BridgeObjectSubItemIndex As Integer
        Dim BridgeObjectStation As Double

        Dim MergeNumber As Integer
        Dim elm As Integer

        ' flag used by most recent move or copy, so that we
        ' can update point, line, area & solid assignments for
        ' only those points that are created
        ' elm:=Count for connected elements

        Public Function Clone() As S_POINTOBJECTS
            ' Simplify the cloning function
            Dim ptr As New S_POINTOBJECTS
            ' Strings are immutable, so sharing the reference still gives an independent copy.
            ptr.Name = Name
            ptr.name2 = name2
            ptr.nname = nname
            ptr.autopointtype = autopointtype
            ptr.Diaphragm = Diaphragm
            ptr.llrf = llrf
            ptr.tribarea = tribarea

            ptr.type = type
            ptr.Orientation = Orientation
            ptr.typical = typical
            ptr.GUID = GUID
            ptr.story = story
            ptr.gx = gx
            ptr.gy = gy
            ptr.gz = gz

            ptr.x = x
            ptr.y = y
            ptr.z = z
            ptr.r = r
            ptr.theta = theta
            ptr.gxo = gxo
            ptr.gyo = gyo
            ptr.gzo = gzo

            ptr.commonto = commonto
            ptr.ByUser = ByUser
            ptr.irst = irst
            ptr.alive = alive
            ptr.Selected = Selected
            ' Array.Clone makes a new array of the same length. Boolean elements are values, so
            ' the copy does not share state with the source. A Nothing array here throws
            ' NullReferenceException.
            ptr.Visible = Visible.Clone
            ptr.inwindow = inwindow.Clone
            ptr.a = a
            ptr.B = B
            ptr.c = c
            ptr.UserAxes = UserAxes
            ptr.Plane2 = Plane2
            ' AxVect and PlVect hold only value-type fields, so this call produces the same copy
            ' that assignment would.
            ptr.AxVect = AxVect.Clone
            ptr.PlVect = PlVect.Clone
            If T IsNot Nothing Then ptr.T = T.Clone
            If tg IsNot Nothing Then ptr.tg = tg.Clone

            ptr.csysdef = csysdef
            ptr.CX = CX
            ptr.CY = CY
            ptr.Cz = Cz
            ptr.JointCoordType = JointCoordType


            ptr.AutoBridgePoint = AutoBridgePoint
            ptr.BridgeObjectIndex = BridgeObjectIndex
            ptr.BridgeObjectSpanIndex = BridgeObjectSpanIndex
            ptr.BridgeObjectItemType = BridgeObjectItemType
            ptr.BridgeObjectSubItemType = BridgeObjectSubItemType
            ptr.BridgeObjectSubItemIndex = BridgeObjectSubItemIndex
            ptr.BridgeObjectStation = BridgeObjectStation
            ptr.MergeNumber = MergeNumber
            ptr.elm = elm

            Return ptr
        End Function
    End Structure


End Namespace
