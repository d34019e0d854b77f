' Defines COM-visible structures for database table sets, auto section selection, cable
' properties, constraints, analysis status, coordinate systems and developed elevations. The
' public fields follow declaration order in the marshalled layout. Strings and Booleans carry BStr
' and VariantBool attributes, while the array fields carry none and take the interop marshaler's
' defaults. Several structures keep a count field next to an array whose length is not tied to it,
' so the code that fills them must set both.
Imports System.Runtime.InteropServices

Namespace SAP2000Form
#Region " Database Structures "

''' <summary>
''' NumberTables sits beside tablekey, and NumberSelections and MaxSelections sit beside Selection.
''' These are stored Integers, separate from the arrays' actual lengths.
''' </summary>
<Runtime.InteropServices.ComVisible(True)>  Public Structure DBTABLENAMEDSETARRAY
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    <MarshalAs(UnmanagedType.BStr)> Dim name As String

    Dim NumberTables As Integer
    Dim tablekey() As String

    Dim NumberSelections As Integer
    Dim MaxSelections As Integer
    ''' <summary>
    ''' Each element is a DBINOUTSELECTIONSARRAY, the structure declared next, which holds three
    ''' Integers.
    ''' </summary>
    Dim Selection() As DBINOUTSELECTIONSARRAY

    Dim SortOrder As Integer

    Dim BaseReacCoord() As Double

    Dim ModeStart As Integer
    Dim ModeEnd As Integer

    Dim BuckModeStart As Integer
    Dim BuckModeEnd As Integer

    Dim DynamicResults As Integer
    Dim ModalHistResults As Integer

    Dim NLStaticResults As Integer
    Dim ComboResults As Integer
    Dim MovingResults As Integer
    Dim MovingRefinement As Integer
    <MarshalAs(UnmanagedType.VariantBool)> Dim MovingCorrespondence As Boolean

    Dim SteadyStateType As Integer
    Dim SteadyStateOption As Integer
    Dim PSDType As Integer
    Dim MultistepStaticResults As Integer

    <MarshalAs(UnmanagedType.VariantBool)> Dim ShowUnformatted As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim Selected As Boolean
End Structure

''' <summary>
''' Three Integer fields, NS, type and n, marshalled in that order.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> Public Structure DBINOUTSELECTIONSARRAY
    Dim NS As Integer
    Dim type As Integer
    Dim n As Integer
End Structure

''' <summary>
''' Every string field is a BSTR; TableType is a plain Integer placed between user and designcode.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> Public Structure DBTABLEKEYARRAY
    <MarshalAs(UnmanagedType.BStr)> Dim tkey As String
    <MarshalAs(UnmanagedType.BStr)> Dim tname As String
    <MarshalAs(UnmanagedType.BStr)> Dim defaulttname As String
    <MarshalAs(UnmanagedType.BStr)> Dim excelname As String
    <MarshalAs(UnmanagedType.VariantBool)> Dim user As Boolean

    Dim TableType As Integer
    <MarshalAs(UnmanagedType.BStr)> Dim designcode As String
End Structure

''' <summary>
''' fkey, fname, defaultfname and user are four arrays stored beside nfields. user is a Boolean
''' array without VariantBool, so its elements are marshalled by default rules.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> Public Structure DBFIELDKEYARRAY
    <MarshalAs(UnmanagedType.BStr)> Dim tkey As String
    Dim tnum As Integer

    Dim fkey() As String
    Dim fname() As String
    Dim defaultfname() As String

    Dim nfields As Integer
    Dim user() As Boolean
End Structure

#End Region
#Region " Auto Section Selection Lists "

<Runtime.InteropServices.ComVisible(True)> Public Structure AUTODBARRAY
    Dim NamedSet As Integer

    <MarshalAs(UnmanagedType.BStr)> Dim FileName As String
    Dim group As Integer
End Structure

<Runtime.InteropServices.ComVisible(True)> Public Structure AUTOARRAY
    Dim parentSection As Integer
    Dim childSection As Integer
End Structure

#End Region
#Region " Cable Properties "

''' <summary>
''' msf is the only array; alive and Selected are VARIANT_BOOL flags.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> Public Structure CABLEPROPERTYARRAY
    <MarshalAs(UnmanagedType.BStr)> Dim name As String
    <MarshalAs(UnmanagedType.BStr)> Dim guid As String
    <MarshalAs(UnmanagedType.BStr)> Dim notes As String

    Dim mindex As Integer

    Dim area As Double
    <MarshalAs(UnmanagedType.VariantBool)> Dim SpecifyArea As Boolean
    Dim msf() As Double
    <MarshalAs(UnmanagedType.VariantBool)> Dim Selected As Boolean

    Dim color As Integer
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
End Structure

#End Region
#Region " Constraints "

''' <summary>
''' DOFs is an Integer array with no declared length, so whichever code fills it sets its size.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> Public Structure CONSTRAINTARRAY
    <MarshalAs(UnmanagedType.BStr)> Dim Name As String

    Dim type As Integer
    Dim axis As Integer

    Dim DOFs() As Integer
    Dim CSys As Integer

    Dim tol As Double
    <MarshalAs(UnmanagedType.VariantBool)> Dim Selected As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean

    Dim Mx As Double
    Dim My As Double
    Dim Mz As Double
    Dim RX As Double
    Dim Ry As Double
    Dim RZ As Double
    Dim x As Double
    Dim y As Double
    Dim z As Double
    <MarshalAs(UnmanagedType.VariantBool)> Dim MultipleZ As Boolean

    Dim xcr As Double
    Dim ycr As Double

    Dim MasterSeismicPointE As Integer
    Dim MasterWindPointE As Integer

    <MarshalAs(UnmanagedType.VariantBool)> Dim AutoBridgeConstraint As Boolean
    Dim BridgeObjectIndex As Integer
    Dim BridgeObjectSpanIndex As Integer
End Structure

#End Region

#Region " Design UDC Methods "

<Runtime.InteropServices.ComVisible(True)> Public Structure ANALYSISSTATUSARRAY
    Dim kFatal As Integer
    Dim NumberWarnings As Integer
End Structure

''' <summary>
''' Wraps a single Double array, so an array of these structures holds a separate Value array for
''' each element.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> Public Structure ANALYSISCASESTEPSARRAY
    Dim Value() As Double
End Structure

#End Region

#Region " Coord Sys Structures "

''' <summary>
''' Embeds AxVect and PlVect by value as TYVectorSpecification. NumberRefLinesInPlan and
''' MaxRefLinesInPlan are kept as Integers, separate from the length of ReferenceLineInPlan.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> Public Structure COORDSYSTEMARRAY
    <MarshalAs(UnmanagedType.BStr)> Dim csname As String

    Dim CoordType As Integer

    Dim TGLX As Integer
    Dim TGLY As Integer
    Dim TGLZ As Integer
    Dim GuideX() As S_GUIDE
    Dim GuideY() As S_GUIDE
    Dim GuideZ() As S_GUIDE

    Dim Ux As Double
    Dim Uy As Double
    Dim UZ As Double
    Dim RX As Double
    Dim Ry As Double
    Dim RZ As Double
    Dim BubbleSize As Double

    Dim NumberXspaces As Integer
    Dim NumberYspaces As Integer
    Dim NumberZspaces As Integer
    Dim UXspace As Double
    Dim UYspace As Double
    Dim UZspace As Double
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean

    Dim a As Double
    Dim B As Double
    Dim c As Double
    Dim UserAxes As Integer
    Dim Plane2 As Integer
    <MarshalAs(UnmanagedType.Struct)> Dim AxVect As TYVectorSpecification
    <MarshalAs(UnmanagedType.Struct)> Dim PlVect As TYVectorSpecification

    ''' <summary>
    ''' T(,) is declared without bounds, so its shape is fixed only when the filling code allocates
    ''' it.
    ''' </summary>
    Dim T(,) As Double

    Dim NumberRefLinesInPlan As Integer
    Dim MaxRefLinesInPlan As Integer
    Dim ReferenceLineInPlan() As S_GUIDE

    Dim ParallelTo As Integer
    <MarshalAs(UnmanagedType.VariantBool)> Dim Visible As Boolean
End Structure
#End Region

#Region " Developed Elevations "

''' <summary>
''' numpts is an Integer stored beside the x and y arrays. Display embeds a DISPLAYARRAY by value,
''' and Visible is a Boolean array without VariantBool.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> Public Structure DEVELEVARRAY
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    <MarshalAs(UnmanagedType.BStr)> Dim Name As String
    Dim Source As Integer
    Dim n As Integer
    <MarshalAs(UnmanagedType.VariantBool)> Dim Selected As Boolean
    Dim x() As Double
    Dim y() As Double
    Dim numpts As Integer
    Dim CoordSys As Integer
    Dim CoordDir As Integer
    Dim Coordinate As Double
    Dim T() As Double
    Dim Visible() As Boolean
    <MarshalAs(UnmanagedType.Struct)> Dim Display As DISPLAYARRAY
End Structure

#End Region

End Namespace
