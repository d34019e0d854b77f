Namespace SAP2000Form

    ''' <summary>
    ''' Line object record exposed to COM in declaration order. The arrays and the nested plvect,
    ''' TendonData, CableData and CurveData are part of the same record, so a change to any of those
    ''' types also changes this one.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure S_LINEOBJECTS
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim name As String 'auto generated
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim name2 As String 'manually typed
        Dim nname As Integer 'numeric version
        ''' <summary>
        ''' Short is two bytes while the neighbouring integer fields are four. Changing its type
        ''' moves every later field in the unmanaged layout.
        ''' </summary>
        Dim DesignOrientationByUser As Short
        Dim DesignIDBasePlate As Integer
        Dim DesignIDConnection As Integer

        Dim llrf As Double ' live load reduction factor
        Dim tribarea As Double
        Dim type As Integer
        Dim Orientation As Integer 'mirror axes
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim typical As Boolean
        Dim pier As Integer 'for auto wall meshing
        Dim Spandrel As Integer 'for auto wall meshing
        Dim SpandrelStory As Integer 'for auto wall meshing
        Dim p As Integer 'property
        Dim s As Integer 'section id number
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim GUID As String
        Dim Story As Integer 'story index number at which this element first exists-0 if undefined or base
        Dim point() As Integer 'existance points (at least two)
        Dim sanalysis As Integer 'section property for line objects for analysis
        Dim SAuto As Integer 'autoselect for section property
        Dim sVarRelStartLoc As Double ' section property for variation along frames
        Dim sVarTotalLength As Double ' section property for variation along frames
        Dim material As Integer 'material
        Dim nseg As Integer 'number of segments in the element for line objects
        Dim nsecs As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim MaxSegment As Boolean
        Dim MaxSegSize As Double
        Dim MinSections As Integer 'nsecs
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim NoOutPutAndDesignAtElementEnds As Boolean
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim NoOutPutAndDesignAtPointLoads As Boolean
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim rigidauto As Boolean
        Dim ai As Double
        Dim aj As Double
        Dim rz As Double
        Dim XL As Double
        Dim XLS As Double
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Mirror2 As Boolean 'apply symmetry to joints
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim mirror3 As Boolean 'apply symmetry to joints
        Dim Cantilever As Integer 'code for cantilever
        Dim cantileveratI As Integer 'code for cantilever
        Dim cantileveratJ As Integer 'code for cantilever
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim automesh As Boolean
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim automesh2 As Boolean
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim AutoMeshAtPoints As Boolean
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim AutoMeshAtLines As Boolean
        Dim automeshn As Integer
        Dim AutoMeshMaxLength As Double
        Dim automeshmaxlength2 As Double
        Dim automeshmaxdegrees As Double
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim nofloormesh As Boolean 'for meshing at elevations only
        ''' <summary>
        ''' IR, visible, inwindow, T, tg, cpoint and cxl are Nothing in a new record and must be
        ''' dimensioned before indexing.
        ''' </summary>
        Dim IR() As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean 'new isalive
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Selected As Boolean
        ''' <summary>
        ''' visible and inwindow hold plain Booleans. Only the scalar flags here carry VariantBool.
        ''' </summary>
        Dim visible() As Boolean
        Dim inwindow() As Boolean 'true if element in window
        Dim Ang As Double 'orientation angle for plan line elements
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim useraxes As Boolean 'true for user local1 and local2 axes else defaults
        Dim plane2 As Integer 'for user local1 and local2 axes else defaults
        ''' <summary>
        ''' TYVectorSpecification is held by value, so copying a line object copies it as well.
        ''' </summary>
        Dim plvect As TYVectorSpecification 'for user local1 and local2 axes else defaults
        'transdata
        Dim T(,) As Double 'includes eccen
        Dim tg(,) As Double
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim StiffTransform As Boolean
        Dim CardinalPoint As Integer 'Cardinal Point ( center at one of nine locations)

        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim limittensionexists As Boolean
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim limitcompressionexists As Boolean
        Dim limittension As Double
        Dim limitcompression As Double

        'for NSTL Line Development
        Dim LineType As Integer
        ''' <summary>
        ''' cpoints is stored apart from cpoint and cxl, and nothing in the structure keeps the
        ''' count equal to either array length.
        ''' </summary>
        Dim cpoints As Integer 'MOVED TO LINE
        Dim cpoint() As TYPoint 'MOVED TO LINE
        Dim cxl() As Double 'MOVED TO LINE
        Dim CSysForDisplay As Integer
        Dim CSysLocalObjectType As Integer
        Dim CSysLocalObject As Integer
        'for bridge loading
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim TendonData As S_PTTendonData
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim CableData As S_CableData
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim CurveData As S_CurveData
        Dim DesignOrientation As Integer
        Dim DesignProcedure As Integer 'DesignProcedure
        Dim DesignID As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim AutoBridgeLine As Boolean
        Dim BridgeObjectIndex As Integer
        Dim BridgeObjectSpanIndex As Integer
        Dim BridgeObjectItemType As Integer
        Dim BridgeObjectSubItemType As Integer
        Dim BridgeObjectSubItemIndex As Integer
        Dim BridgeObjectEnd As Integer
        Dim BridgeSpanEnd As Integer
        Dim BridgeObjectStartStation As Double
        Dim BridgeObjectEndStation As Double

        'for grid above or below the lines
        Dim nelm As Integer     'MOVED TO LINE
        Dim elm1 As Integer     'MOVED TO LINE
        Dim xMin As Double      'MOVED TO LINE
        Dim yMin As Double      'MOVED TO LINE
        Dim xMax As Double      'MOVED TO LINE
        Dim yMax As Double      'MOVED TO LINE

        Dim SkewI As Double
        Dim SkewJ As Double

        Dim SkewIForBridgeEdge As Double
        Dim SkewJForBridgeEdge As Double


    End Structure

End Namespace
