Option Strict Off
Imports System.Runtime.InteropServices
Namespace SAP2000Form
''' <summary>
''' Sequential layout fixes the marshaled field order, so reordering, inserting or removing fields
''' in any structure here changes the binary layout COM clients see.
''' </summary>
<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure TYBBLines
    Dim i As Integer
    Dim j As Integer
End Structure


<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure TYCJoint
    ''' <summary>
    ''' VariantBool marshals this Boolean as a 2-byte VARIANT_BOOL, -1 for True and 0 for False, not
    ''' as a 4-byte Win32 BOOL.
    ''' </summary>
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim jn As Integer
    Dim ConstraintN As Integer
End Structure


''' <summary>
''' Assigning a TYArea copies the structure, but its array fields still point to the same storage,
''' so writing x(0) through a copy changes the original too.
''' </summary>
<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure TYArea
    <MarshalAs(UnmanagedType.BStr)> Dim id As String
    Dim gsys As Integer
    Dim gstory As Integer
    Dim GuideZ As Integer
    ''' <summary>
    ''' The per-point arrays below stay Nothing until sized. ReDim to numpnts gives numpnts + 1
    ''' slots: numpnts = 4 yields indices 0 through 4.
    ''' </summary>
    Dim numpnts As Integer

    'USE DIMENSION:  REDIM PRESERVE x(numpnts)
    Dim x() As Double

    'USE DIMENSION:  REDIM PRESERVE y(numpnts)
    Dim y() As Double

    'USE DIMENSION:  REDIM PRESERVE z(numpnts)
    Dim z() As Double

    'USE DIMENSION:  REDIM PRESERVE ltype(numpnts)
    '0 - Constant, 3 - ArcRadius (clockwise), 5 - ArcCenter
    Dim ltype() As Integer

    'USE DIMENSION:  REDIM PRESERVE xc(numpnts)
    Dim xc() As Double

    'USE DIMENSION:  REDIM PRESERVE yc(numpnts)
    Dim yc() As Double

    'PLOTTING PURPOSES
    <MarshalAs(UnmanagedType.VariantBool)> Dim inwindow As Boolean
End Structure

''USE DIMENSION:  REDIM TYAREAELEMENT(0)
<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure TYAREAELEMENT
    <MarshalAs(UnmanagedType.BStr)> Dim Name As String
    Dim story As Integer
    Dim DesignOrientation As Integer
    ''' <summary>
    ''' Point, Edge, corner, area, Thickness and Offset share numpnts as upper bound; ReDim Preserve
    ''' keeps existing entries when the count changes, ReDim alone clears them.
    ''' </summary>
    Dim numpnts As Integer

    'USE DIMENSION:  REDIM PRESERVE point(numpnts)
    Dim point() As Integer

    'USE DIMENSION:  REDIM PRESERVE Edge(numpnts)
    Dim Edge() As Integer

    'USE DIMENSION:  REDIM PRESERVE corner(numpnts)
    Dim corner() As Integer
    <MarshalAs(UnmanagedType.VariantBool)> Dim convex As Boolean

    'shell(0), plane stress(1), plate bend(2)
    Dim type As Integer
    Dim Open As Integer
    Dim Diaphragm As Integer
    Dim Ang As Double
    ''' <summary>
    ''' The T array below has no bounds when declared; the noted T(3,3) gives a 4 by 4 array,
    ''' indices 0 through 3 each way.
    ''' </summary>
    Dim Plane2 As Integer
    
    'USE DIMENSION:  T(3,3)
    Dim T(,) As Double

    'USE DIMENSION:  REDIM area(numpnts)
    Dim area() As Double
    Dim prop As Integer
	Dim material as Integer 
    Dim ThicknessType As Integer
    Dim ThicknessPattern As Integer
    Dim ThicknessPatternSF As Double

	'REDIM PRESERVE Thickness(numpnts)
    Dim Thickness() As Double
  
    Dim OffsetType As Integer
    Dim OffsetPattern As Integer
    Dim OffsetPatternSF As Double
     
	'REDIM PRESERVE Offset(numpnts)
    Dim Offset() As Double
      
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim obj As Integer
    Dim n As Integer
    Dim xMin As Double
    Dim yMin As Double
    Dim xMax As Double
    Dim yMax As Double
    <MarshalAs(UnmanagedType.VariantBool)> Dim Selected As Boolean

    ''USE DIMENSION:  REDIM PRESERVE MeshedPointLoc(numpoint)
    Dim MeshedPointLoc() As Integer
End Structure


''' <summary>
''' Value stays Nothing until sized; the noted ReDim Value(1) gives two entries, indices 0 and 1.
''' </summary>
<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure TYBBno
    Dim xc As Double
    Dim yc As Double
    Dim zc As Double
    Dim X3D As Double
    Dim Y3D As Double
    Dim z As Double
    Dim H As Double
    ''REDIM VALUE(1)
    Dim Value() As Double
    Dim PointElementNo As Integer
End Structure


<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure TYBBel
    '2d plotting values
    Dim IC As Integer
    Dim JC As Integer
    Dim KC As Integer
    Dim lc As Integer
    Dim Fcolor As Integer
    Dim Ecolor As Integer
    Dim z As Double
    'DEFINE AREA LOADS AND SOLID ELEMENTS BACK-TO-FRONT
    Dim zMin As Double
    'OTHER VALUES
    Dim mark As Integer 'FOR PICK ELEMENT
    Dim IJEdge As Integer
    Dim KLEdge As Integer
    Dim IKEdge As Integer
    Dim JLEdge As Integer
    'PLANEA SPECIFIC VALUES
    Dim Axis1 As Integer
    Dim Axis2 As Integer
    Dim SolidFace As Integer
    'AREA SPECIFIC VALUES
    Dim elementI As Integer
    Dim elementJ As Integer
    <MarshalAs(UnmanagedType.VariantBool)> Dim isSolid As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim DoNotPlotMe As Boolean
End Structure


<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure TYBBpoints
    Dim x As Double
    Dim y As Double
    Dim z As Double
    Dim X3D As Double
    Dim Y3D As Double
    Dim z3d As Double
    Dim H As Double
End Structure


<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure TYBracePoints
    Dim majori As Integer
    Dim majorj As Integer
    Dim minori As Integer
    Dim minorj As Integer
    Dim majorir As Integer
    Dim majorjr As Integer
    Dim minorir As Integer
    Dim minorjr As Integer
    Dim lmajor As Double
    Dim lminor As Double
    Dim lmajorclear As Double
    Dim lminorclear As Double
    <MarshalAs(UnmanagedType.VariantBool)> Dim intrelmajor As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim intrelminor As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim Done2 As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim Done3 As Boolean
End Structure


''' <summary>
''' A count of 0 in this structure still yields one slot, since ReDim x(0) allocates index 0.
''' </summary>
<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure TYChineseSpecialItems
    Dim StructuralSystem As Integer 'A.3.2
    <MarshalAs(UnmanagedType.VariantBool)> Dim TallBuilding As Boolean
    Dim TallBuildingClass As Integer
    Dim Gamma_0 As Double
    Dim FieldType As Integer
    Dim SeismicGroup As Integer
    Dim GroundStory As Integer
    Dim TransferStory As Integer
    Dim NumberSegments As Integer
    'USE DIMENSION:  REDIM SegmentBottom(NumberSegments)
    Dim SegmentBottom() As Integer
    Dim NumberIrregularStorys As Integer
    'USE DIMENSION:  REDIM IrregularStory(NumberIrregularStorys)
    Dim IrregularStory() As Integer
    Dim BuildingPeriod As Double
    ''' <summary>
    ''' LambdaOverwriteStory and LambdaOverwrite are both sized from NumberLambdaOverwrites, so
    ''' resize them together.
    ''' </summary>
    Dim NumberLambdaOverwrites As Integer
    'USE DIMENSION:  REDIM LambdaOverwriteStory(NumberLambdaOverwrites)
    Dim LambdaOverwriteStory() As Integer
    'USE DIMENSION:  REDIM LambdaOverwrite(NumberLambdaOverwrites)
    Dim LambdaOverwrite() As Double
End Structure


<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure TYDeckInfo

    <MarshalAs(UnmanagedType.BStr)> Dim sLabel As String   'Deck section identifier
    <MarshalAs(UnmanagedType.BStr)> Dim DeckType As String  'IncPerfDeck, NonCompDeck, CompDeck
    Dim Composite As Integer
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean

    Dim Fcolor As Integer
    Dim Mindex As Integer
    Dim dindex As Integer

    Dim SlabThickness As Double
    Dim ShearThickness As Double
    Dim RibDepth As Double
    Dim RibWidthTop As Double
    Dim RibWidthBottom As Double
    Dim RibSpacing As Double

    Dim RebarFy As Double
    Dim ReBarAreaPerWidth As Double
    Dim ReBarCover As Double

    Dim StudDia As Double
    Dim StudHeight As Double
    Dim StudFu As Double

    Dim UnitWeight As Double

End Structure
End Namespace
