Imports System.Runtime.InteropServices

Namespace SAP2000Form
''' <summary>
''' Field order here is the marshaled layout, because the structure is sequential and visible to
''' COM. Inserting, removing or reordering a field shifts every later offset a native reader sees,
''' and the same holds for every record in this file.
''' </summary>
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYFFireProofing
    ''' <summary>
    ''' VariantBool makes each flag a 2-byte VARIANT_BOOL where true is -1 and false is 0. Native
    ''' code should therefore test for nonzero rather than compare with 1.
    ''' </summary>
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim n As Integer 'object which has fire proofing
    Dim type As Integer '0=perim property, 1=protected perim
    Dim density As Double
    Dim Thickness As Double
    Dim Perimeter As Double 'perimeter/unit length
    <MarshalAs(UnmanagedType.VariantBool)> Dim TF As Boolean '0=Mass per unit volume, 1=mass per unit area
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYFFixity
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim n As Integer 'point
    ''' <summary>
    ''' p has no fixed size in this record; the number of fixity factors is set wherever the array
    ''' is allocated.
    ''' </summary>
    Dim p() As Double 'fixity factors
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYFLateralBrace
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim n As Integer 'line object index
    'rvalues in relative dist except when absdistanceofuniformbraces is true
    'used for steel design only!
    <MarshalAs(UnmanagedType.VariantBool)> Dim AbsDistanceOfPointBraces As Boolean 'FALSE=REL, TRUE=ABS
    ''' <summary>
    ''' NumberOfPointBraces is a separate field from PointBraceType and LocationOfPointBraces, so a
    ''' change in count needs both arrays resized to match.
    ''' </summary>
    Dim NumberOfPointBraces As Integer
    Dim PointBraceType() As String 'BRACE or COLUMN
    Dim LocationOfPointBraces() As Double
    <MarshalAs(UnmanagedType.VariantBool)> Dim AbsDistanceOfUniformBraces As Boolean 'FALSE=REL, TRUE=ABS
    ''' <summary>
    ''' Type, start and end of the uniform braces live in three separate arrays. Changing the count
    ''' without resizing all three leaves them out of step.
    ''' </summary>
    Dim NumberOfUniformBraces As Integer
    Dim UniformBraceType() As String
    Dim UniformBraceStart() As Double
    Dim UniformBraceEnd() As Double
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYFMass
    ''' <summary>
    ''' With the default packing of 8, the layout is as follows. alive takes bytes 0 and 1, then two
    ''' bytes of padding follow. n sits at offset 4 and mpl at offset 8, giving a 16-byte record. A
    ''' native mirror must pad the same way.
    ''' </summary>
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim n As Integer 'point
    Dim mpl As Double 'point mass/unit length
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYFModifier
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim n As Integer 'line object index
    ''' <summary>
    ''' sf has no fixed size here; its length is set wherever the array is allocated.
    ''' </summary>
    Dim sf() As Double 'stiffness modifiers
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYFOffset
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim n As Integer 'line object index
    ''' <summary>
    ''' p has no fixed size here; it is set where the array is allocated. Rows 1-3 are x, y, z and
    ''' columns 1 and 2 the i-end and j-end offsets.
    ''' </summary>
    Dim p(,) As Double 'offset percentage
    Dim csys As Integer 'coordinate system
    <MarshalAs(UnmanagedType.VariantBool)> Dim AutoBridge As Boolean 'true is the range comes from bridge object
    Dim BridgeObjectIndex As Integer 'object index
    Dim BridgeObjectSpanIndex As Integer 'object index
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYFVSLoc
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim n As Integer 'line object index
    Dim rLocSection As Double 'distance to starting point of section
    Dim rLengthSection As Double 'length of section
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYFWPMember
    ''' <summary>
    ''' A BStr field holds only a pointer in the record. The string carries its own length prefix,
    ''' so no fixed width is reserved for it.
    ''' </summary>
    <MarshalAs(UnmanagedType.BStr)> Dim sModelName As String  'Model name of the wall
    Dim iFWPMdl_ID As Integer     'flong wall pier model ID
    <MarshalAs(UnmanagedType.BStr)> Dim sFWPName As String        'Name of the FWP member
    Dim iFWP_ID As Integer        'Id of the FWP member
    Dim type As Integer        '1= point,2=solid,3=link/support
    Dim nelems As Integer
    Dim Elem() As Integer      'Element Names
    Dim SAPSection As Integer
    <MarshalAs(UnmanagedType.VariantBool)> Dim Update As Boolean     'If updating dont update the main model tree
End Structure
#Region "DesignGUID.h"
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYDefLoad
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim n As Integer 'object_line
    Dim lc As Integer 'load_case
    ''' <summary>
    ''' dof and d are separate arrays with no count field of their own, so their lengths must be
    ''' agreed by the code that fills them.
    ''' </summary>
    Dim dof() As Boolean 'degrees=true
    Dim d() As Double 'intensity of the load
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYELEMTEMP
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim n As Integer 'element_index
    Dim eltype As Integer 'element type, line point area solid
    Dim V As Double 'temperature up xyz axes
    Dim Pattern As Integer
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYFCLoad
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim csys As Integer 'coordinate system default =1
    Dim n As Integer 'line_index
    Dim lc As Integer 'load case
    Dim lcstep As Integer 'load case step
    Dim kt As Integer 'load direction 0=global 1=local
    Dim Kd As Integer 'load type 0=force 1=couple
    Dim seg As Integer 'load segment 0=whole 1=partial
    ''' <summary>
    ''' RD is read together with readabsdist further down this record; with readabsdist false, RD
    ''' 0.25 on a member 12 long lands 3 from the start.
    ''' </summary>
    Dim RD As Double 'relative distance of point
    Dim UK As Double 'magnitude of the load
    Dim nextload As Integer
    <MarshalAs(UnmanagedType.VariantBool)> Dim readabsdist As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim TendonDoNotConsiderPDelta As Boolean
    Dim TendonMIndex As Integer
    Dim TendonFInitialOverFy As Double
    <MarshalAs(UnmanagedType.VariantBool)> Dim AutoGen As Boolean
    ''' <summary>
    ''' GUID is a BStr, so the record stores only a pointer to it and no fixed width for the
    ''' identifier.
    ''' </summary>
    <MarshalAs(UnmanagedType.BStr)> Dim GUID As String
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYFDLoad
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim csys As Integer 'coordinate system default =1, local =2
    Dim n As Integer 'line index
    Dim lc As Integer 'load case
    Dim lcstep As Integer 'load case steps
    Dim kt As Integer 'load direction 0=global 1=local
    Dim Kd As Integer 'load type 0=force 1=couple
    ''' <summary>
    ''' For example, with readabsdist false, RDA 0.2 and RDB 0.6 on a member 10 long place the load
    ''' from 2 to 6 along it. With readabsdist true, the same fields hold those distances directly.
    ''' </summary>
    Dim RDA As Double 'relative distance of start of the load
    Dim RDB As Double 'relative distance of the end of the load
    Dim UKA As Double 'starting magnitude of the load
    Dim UKB As Double 'ending magnitude of the load
    Dim nextload As Integer 'if second load j=1 last is 0
    <MarshalAs(UnmanagedType.VariantBool)> Dim readabsdist As Boolean 'distances are absolute instead of relative
    Dim TendonMIndex As Integer
    Dim TendonFInitialOverFy As Double
    <MarshalAs(UnmanagedType.VariantBool)> Dim uniform As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim AutoGen As Boolean
    ''' <summary>
    ''' GUID is a BStr, marshaled as a pointer like the other strings in this file.
    ''' </summary>
    <MarshalAs(UnmanagedType.BStr)> Dim GUID As String
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYFSLoad
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim n As Integer
    Dim lc As Integer
    Dim dof As Integer '1=u1,2=u2...
    Dim Strain As Double
    Dim Pattern As Integer
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYFSpring
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim n As Integer 'line index
    Dim type As Integer 'type of spring
    Dim SimpleSpringType As Integer 'type of simple spring
    Dim s As Double 'length loation
    Dim LinkProp As Integer 'propertiy index
    Dim SpringLocalOneType As Integer 'link 1 direction
    Dim dir As Integer 'general link dof
    Dim Plane23Angle As Double
    Dim csys As Integer 'coordinate system for vec definition only
    Dim vecx As Double
    Dim vecy As Double
    Dim vecz As Double 'direction for vec definition only
    Dim Ang As Double
    <MarshalAs(UnmanagedType.VariantBool)> Dim AutoBridge As Boolean
    Dim BridgeObjectIndex As Integer
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYGLoad
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim csys As Integer
    Dim n As Integer
    Dim lc As Integer
    Dim lcstep As Integer
    Dim Ux As Double
    Dim Uy As Double
    Dim UZ As Double
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYInfRawValuesStored
    ''' <summary>
    ''' NumberValues and NumberLanes stand apart from Value and FrameResponseFlag, and nothing here
    ''' keeps them equal to the array lengths.
    ''' </summary>
    Dim NumberValues As Integer
    Dim Value() As Double
    Dim NumberLanes As Integer
    Dim FrameResponseFlag() As Integer
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYInfluenceRawLoad
    Dim F As Double 'just "f"
    Dim d As Double '"d" displacement
    Dim lc As Integer 'load case = 0
    Dim ltype As Integer 'type of data.  = 1, force in the eltype element
    Dim etype As Integer 'type of element = 1 frame
    Dim n As Integer 'element number
    Dim Epart As Integer 'location data instead numbered 0 to 4
    Dim Ecmp As Integer 'force component. gets set to 2 for some reason
    Dim isys As Integer 'coordinate system
    Dim pat As Integer 'pattern if lc is pattern
    Dim obj As Integer 'temporary object number
    Dim elm As Integer 'temporary element number facto line=0
    Dim RD As Double 'relative distance of point
    Dim lnumber As Integer 'number of load (unimportant)
    Dim station As Double 'station
    Dim StationNumber As Integer 'index of station
    Dim Ordinate As Integer 'index of ordinate
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYJFLoad
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim jn As Integer 'point number
    Dim lc As Integer 'load case
    Dim lcstep As Integer 'load case step
    Dim F() As Double 'load magnitudes
    <MarshalAs(UnmanagedType.VariantBool)> Dim AutoGen As Boolean
    Dim CSys As Integer 'coordinate system for wind
    Dim Pattern As Integer 'pattern number for wind
    ''' <summary>
    ''' GUID is a BStr, marshaled as a pointer like the other strings in this file.
    ''' </summary>
    <MarshalAs(UnmanagedType.BStr)> Dim GUID As String
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYJGDLoad
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim jn As Integer
    Dim lc As Integer
    Dim lcstep As Integer
    Dim d() As Double
    Dim CSys As Integer
    Dim Pattern As Integer
End Structure
#End Region
#Region "DesignLinks.h"
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYLaneE
    <MarshalAs(UnmanagedType.BStr)> Dim Name As String
    Dim nStation As Integer
    Dim station() As TYLaneStation
    <MarshalAs(UnmanagedType.VariantBool)> Dim DFDataFilled As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim LeftEdgeIsExterior As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim RightEdgeIsExterior As Boolean
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYLaneLoad
    Dim rLoad As Double
    Dim iLoad As Integer
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYLaneOrdinate
    Dim rOrdinate As Double
    ''' <summary>
    ''' nLoad and load are separate fields; keep them in step when loads are added or removed.
    ''' </summary>
    Dim nLoad As Integer
    Dim load() As TYLaneLoad
    Dim gx As Double
    Dim gy As Double
    Dim gz As Double
    Dim LoadIsOnThisBridgeObject As Integer
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYLaneStation
    Dim obj As Integer
    Dim station As Double
    Dim rstation As Double
    Dim rWidth As Double
    ''' <summary>
    ''' nOrdinate and Ordinate are separate fields; setting one does not change the other.
    ''' </summary>
    Dim nOrdinate As Integer
    Dim Ordinate() As TYLaneOrdinate
    ''' <summary>
    ''' One count, NumberDFPoints, precedes both DFPoint and DF. Resizing either array without the
    ''' count leaves them out of step.
    ''' </summary>
    Dim NumberDFPoints As Integer
    Dim DFPoint() As Integer
    Dim DF() As Double
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYLine2
    Dim CoorSys As Integer
    Dim GuideNo As Integer 'number of guide to use from table
    Dim GuideDir As Integer
    <MarshalAs(UnmanagedType.BStr)> Dim id As String 'guide name
    Dim gsys As Integer
    Dim gline As Integer 'general line type def
    Dim gstory As Integer 'story of origin
    Dim GuideZ As Integer
    Dim BubbleSize As Double
    <MarshalAs(UnmanagedType.VariantBool)> Dim BubbleSwitch As Boolean
    Dim ltype As Integer 'attribute for line on output
    Dim type As Integer ' line type 0=beam 1=column 2= slab
    Dim color As Integer
    'attribute color 0=black 1=red etc
    Dim x1 As Double
    Dim y1 As Double
    Dim x2 As Double
    Dim y2 As Double 'end j
    Dim z1 As Double
    Dim z2 As Double 'start and end z for 3d modelling
    Dim xc As Double
    Dim yc As Double 'center due to gelocation
    <MarshalAs(UnmanagedType.VariantBool)> Dim inwindow As Boolean 'part of arrays of current view
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYFrameSection
    Dim elm As Integer
    Dim rde As Double
    Dim RD As Double
    Dim type As Integer
    Dim Brace As Integer
    Dim side As Integer
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYLineObjectSections
    ''' <summary>
    ''' nsecs is not derived from FSection, so code that grows or trims the array must set nsecs
    ''' too.
    ''' </summary>
    Dim nsecs As Integer 'number of sections
    Dim FSection() As TYFrameSection 'array of nsecs
    Dim MinRDTol As Double
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYMass
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim jn As Integer
    Dim XJPM() As Double
    Dim CSys As Integer
    Dim type As Integer
    Dim Mindex As Integer
    Dim AutoBridge As Integer
    Dim BridgeObjectIndex As Integer
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYModeNumber
    'generic flag
    <MarshalAs(UnmanagedType.VariantBool)> Dim SelectedForOutput As Boolean 'mode selected for output
    ''' <summary>
    ''' SelectedForOutput is a 2-byte VariantBool, while SelectedForRecovery is a 4-byte Integer
    ''' flag; the two are set and read with different widths.
    ''' </summary>
    Dim SelectedForRecovery As Integer 'flag for mode recovery
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYNamedCModifier
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    <MarshalAs(UnmanagedType.BStr)> Dim name As String 'modifier name
    Dim sf() As Double
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYNamedFModifier
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    <MarshalAs(UnmanagedType.BStr)> Dim name As String 'modifier name
    Dim sf() As Double 'list of 8 frame modifiers
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYNamedFRelease
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    <MarshalAs(UnmanagedType.BStr)> Dim name As String
    ''' <summary>
    ''' IR and p are separate arrays with no shared count field, so code that fills one must size
    ''' the other to match.
    ''' </summary>
    Dim IR() As Integer
    Dim p() As Double
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYNamedShModifier
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    <MarshalAs(UnmanagedType.BStr)> Dim name As String 'modifier name
    Dim sf() As Double 'list of 8 shell modifiers
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYPDFORCE
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim csys As Integer 'coordinate system
    Dim n As Integer 'image:: index number in arrays:: should also work for points?  yes.
    Dim p As Double 'quantity
    Dim dir As Integer 'direction: 1 for local 1 ; 3 = global z
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYPJoint
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim jn As Integer 'point number
    Dim PatternN As Integer 'pattern number
    Dim P As Double 'patternfactor
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYPPLoad
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim n As Integer 'point element number
    Dim lc As Integer 'loadcase
    Dim lcstep As Integer 'loadcase step
    Dim P As Double 'value
    Dim Pattern As Integer 'pattern # if (lowfeactor is used for output
    Dim nextload As Integer '2nd load= 1 if not =0
    Dim Face As Integer '0=py;1=qy;2=rx;3=sx...
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYPTLoad
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim n As Integer
    Dim lc As Integer
    Dim lcstep As Integer
    Dim LoadType As Integer
    Dim Value As Double
    Dim JackFrom As Integer
    Dim CurvatureCoeff As Double
    Dim WobbleCoeff As Double
    Dim LossAnchorage As Double
    Dim LossShortening As Double
    Dim LossCreep As Double
    Dim LossShrinkage As Double
    Dim LossSteelRelax As Double
    <MarshalAs(UnmanagedType.VariantBool)> Dim AutoBridgeLoad As Boolean
    Dim BridgeObjectIndex As Integer
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYPanelZone
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim jn As Integer
    Dim Connectivity As Integer
    Dim LocalAxisFrom As Integer
    Dim LocalAxisAngle As Double
    Dim Ang As Double
    <MarshalAs(UnmanagedType.VariantBool)> Dim Auto As Boolean
    Dim type As Integer
    Dim doubler As Double
    Dim MajorConstant As Double
    Dim MinorConstant As Double
    Dim LinkProp As Integer
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYFiberStressComp
    Dim jstress As Integer
    Dim nDistFactor As Integer
    Dim DistFactor() As TYFiberDistFactor
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYFiberHinge
    ''' <summary>
    ''' This flag has no MarshalAs attribute, so it uses the default 4-byte BOOL form, not the
    ''' 2-byte VARIANT_BOOL used by the flags elsewhere in this file. A native mirror must use the
    ''' matching width.
    ''' </summary>
    Dim FromSection As Boolean
    Dim rLength As Double
    Dim nFiber As Integer
    Dim Fiber() As TYFiberFiber
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYFiberFiber
    Dim imat As Integer
    Dim icurve As Integer
    Dim rarea As Double
    Dim Coord2 As Double
    Dim Coord3 As Double
    Dim nStressComp As Integer
    Dim StressComp() As TYFiberStressComp
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYFiberDistFactor
    Dim jdof As Integer
    Dim rDistfactor As Double
End Structure
#End Region
'structure used by program points to keep track of the available view information and creatons
<Runtime.InteropServices.ComVisible(True), Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential)> _
Public Structure TYPOINTELEMENT
    <MarshalAs(UnmanagedType.BStr)> Dim Name As String 'first part of the guid or the text generated by gid
    Dim story As Integer 'story #
    Dim gx As Double
    Dim gy As Double
    Dim gz As Double 'global original coordinates
    Dim x As Double
    Dim y As Double
    Dim z As Double 'related elevation
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim irst As Integer
    Dim a As Double
    Dim B As Double
    Dim c As Double 'pointed by (icolor) in global color  XYZ
    Dim Plane2 As Integer 'normal view direction (zaxis =1 etc)
    ''' <summary>
    ''' T has no fixed size in the record; the code that fills it sets its length.
    ''' </summary>
    Dim T() As Double 'scale factors for mapping local to global
    Dim obj As Integer 'object to which the element belongs
    Dim ObjType As Integer 'line=0 area=1 solid =2 node =3
    Dim n As Integer
    <MarshalAs(UnmanagedType.VariantBool)> Dim donotMerge As Boolean
    Dim MergeNumber As Integer
    <MarshalAs(UnmanagedType.VariantBool)> Dim Selected As Boolean
End Structure


<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYLINKBEAMS
    Dim obj As Integer
    Dim StartRD As Double
    Dim EndRD As Double
    Dim Start As Integer
    ''' <summary>
    ''' The brackets let the keyword End serve as a field name; COM clients see it as plain end.
    ''' </summary>
    Dim [end] As Integer
    Dim brobjstart As Integer
    Dim brobjend As Integer
    Dim LinkLength As Double
    <MarshalAs(UnmanagedType.VariantBool)> Dim above As Boolean
    ''' <summary>
    ''' alive comes last here, not first as in most records of this file, so code that reaches
    ''' fields by position must not assume the flag leads.
    ''' </summary>
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
End Structure

''' <summary>
''' Every field is a BStr, so the marshaled record is five string pointers in this order.
''' </summary>
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYPSMaterials
    <MarshalAs(UnmanagedType.BStr)> Dim PS_Mat As String 'ProSteel Material
    <MarshalAs(UnmanagedType.BStr)> Dim RB_Mat As String 'RABT Material
    <MarshalAs(UnmanagedType.BStr)> Dim PS_Mat_No As String
    <MarshalAs(UnmanagedType.BStr)> Dim MF_Mat As String
    <MarshalAs(UnmanagedType.BStr)> Dim Etab_Mat As String
End Structure
''' <summary>
''' Ten BStr pointers in this order. Adding a shape or database name anywhere but at the end moves
''' every later one.
''' </summary>
<Runtime.InteropServices.ComVisible(True), Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential)> Public Structure TYPSShapes
    <MarshalAs(UnmanagedType.BStr)> Dim PS_database As String 'Prosteel database name
    <MarshalAs(UnmanagedType.BStr)> Dim PS_Shape_M As String 'Prosteel Member shape
    <MarshalAs(UnmanagedType.BStr)> Dim PS_Shape_I As String 'Prosteel Column shape
    <MarshalAs(UnmanagedType.BStr)> Dim RB_Shape As String 'rabt bar shape
    <MarshalAs(UnmanagedType.BStr)> Dim RB_Database As String 'RaBt bar database name
    <MarshalAs(UnmanagedType.BStr)> Dim MF_Shape As String 'MultiFrame shape name
    <MarshalAs(UnmanagedType.BStr)> Dim MF_Database As String 'MultiFrame database name
    <MarshalAs(UnmanagedType.BStr)> Dim Etab_shape As String    'ETABS shape name (shape name from ETABS)
    <MarshalAs(UnmanagedType.BStr)> Dim staad_database As String 'Staad database name
    <MarshalAs(UnmanagedType.BStr)> Dim staad_shape As String   'Staad shape name.
End Structure
<Runtime.InteropServices.ComVisible(True), Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential)> _
Public Structure TYPSElemRecs 'structure used by program to as a space holder for all parameters received from prosteel
    ''' <summary>
    ''' The native names and length notes beside these fields are not enforced by this layout. A
    ''' BStr holds a string of any length, so limits must be checked where the values are written.
    ''' </summary>
    <MarshalAs(UnmanagedType.BStr)> Dim Element_ID As String               'EI_Element_ID;         //(meant for more than four characters)
    <MarshalAs(UnmanagedType.BStr)> Dim PS_Handle As String           'PS_Handle;
    <MarshalAs(UnmanagedType.BStr)> Dim Assignment As String          'IS_Assignments;        //(meant for more than four characters)
    Dim LinkCount As Integer                    'IS_LinkCount;
    <MarshalAs(UnmanagedType.BStr)> Dim PS_SecFile As String         'PS_SectionFile;
    <MarshalAs(UnmanagedType.BStr)> Dim PS_SecType As String        'PS_SectionType;        //(meant for more than four characters)
    <MarshalAs(UnmanagedType.BStr)> Dim AN_Section As String       'AN_Section;            //(meant for more than four characters)
    <MarshalAs(UnmanagedType.BStr)> Dim AN_SecDB As String          'AN_Section_db;         //(meant for more than 100 characters)
    <MarshalAs(UnmanagedType.BStr)> Dim PS_Material As String      'PS_Material;
    <MarshalAs(UnmanagedType.BStr)> Dim AN_Material As String      'AN_Material;
    Dim PS_Rotation As Double
    Dim AN_Rotation As Double
    <MarshalAs(UnmanagedType.BStr)> Dim Linked_AN_Prog As String  'Linked_AN_Program; (string length is 20 characters)
    Dim PS_Dx As Double
    Dim PS_Dy As Double
    Dim PS_Xaxis_x As Double
    Dim PS_Xaxis_y As Double
    Dim PS_Xaxis_z As Double
    Dim PS_Yaxis_x As Double
    Dim PS_Yaxis_y As Double
    Dim PS_Yaxis_z As Double
    Dim PS_TrueStart_x As Double
    Dim PS_TrueStart_y As Double
    Dim PS_TrueStart_z As Double
    Dim PS_TrueEnd_x As Double
    Dim PS_TrueEnd_y As Double
    Dim PS_TrueEnd_z As Double
    Dim StartP_X As Double
    Dim StartP_Y As Double
    Dim StartP_Z As Double
    Dim EndP_X As Double
    Dim EndP_Y As Double
    Dim EndP_Z As Double
    <MarshalAs(UnmanagedType.VariantBool)> Dim Exist_Flag As Boolean
    Dim node1 As Integer
    Dim Node2 As Integer                        'AA_Temp1.NA_Node_2;
    Dim Bar_no As Integer
    <MarshalAs(UnmanagedType.BStr)> Dim Offset_name As String
    Dim bar_delete As Integer
    <MarshalAs(UnmanagedType.BStr)> Dim Analysis_Unique_id As String         'PS_AN_Unique_Id;    //(meant for more than 100 characters)
    Dim bar_change As Integer
    <MarshalAs(UnmanagedType.BStr)> Dim project_unique_id As String           'PS_Proj_Unique_Id; //(meant for more than 100 characters)
    <MarshalAs(UnmanagedType.BStr)> Dim PS_File As String                 'PS_FilePath;           //(meant for more than 100 characters)
    <MarshalAs(UnmanagedType.BStr)> Dim AN_File As String             'AN_FilePath;           //(meant for more than 100 characters)
    <MarshalAs(UnmanagedType.BStr)> Dim AN_Units As String          'AND_Units;             //(meant for more than 100 characters)
    Dim TopSx As Double
    Dim TopSy As Double
    Dim TopSz As Double
    Dim TopEx As Double
    Dim TopEy As Double
    Dim TopEz As Double
    Dim H As Double
    Dim B As Double
    <MarshalAs(UnmanagedType.BStr)> Dim LastUpDate As String                       'LastPSUpdate; 'Last Set In Steel
    <MarshalAs(UnmanagedType.BStr)> Dim LastRead As String                              'Last Set In ETABS
    ''' <summary>
    ''' DateTime fields marshal to COM as an OLE Automation DATE, a Double counting days, not as a
    ''' .NET tick count.
    ''' </summary>
    Dim LastAnalysisUpdateAt As System.DateTime           'Last Read From Etabs
    <MarshalAs(UnmanagedType.BStr)> Dim LastAnalysisUpdateBy As String         'Last Read From Etabs
    Dim LastProSteelUpdateAt As System.DateTime          'Last Set In Steel
    <MarshalAs(UnmanagedType.BStr)> Dim LastProSteelUpdateBy As String            'Last Set In Steel
    <MarshalAs(UnmanagedType.VariantBool)> Dim Offsets As Boolean
    <MarshalAs(UnmanagedType.BStr)> Dim Ps_Dx_Text As String
    <MarshalAs(UnmanagedType.BStr)> Dim Ps_Dy_Text As String
    Dim ConnCount As Integer                        'Connection list
    Dim ETABLineID As Integer
    Dim ETABSectionIndex As Integer
End Structure


<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYLINEELEMENT
    ' the element interpretations are summarized here for the structural
    ' elements  1)beams type 0
    '2) columns  type 1
    '3) slabs type 2
    '4) area type 3(not used)
    '5) braces   type 4
    '6) foundation grade beams = 5
    'if n>-1 then referred object selection from etabs
    'variables used for the different applications of beam related to framing drafting
    <MarshalAs(UnmanagedType.BStr)> Dim Name As String ' member short tag
    Dim story As Integer 'story number 0=base
    ''' <summary>
    ''' point and IR have no fixed size in this record, and no count field, so their lengths come
    ''' from where they are allocated.
    ''' </summary>
    Dim point() As Integer 'point in this element
    Dim Ang As Double 'local axis angleminor inertia at z)
    Dim Plane2 As Integer 'normal direction to derive 2 axis
    Dim T() As Double 'local to global
    Dim XL As Double 'length
    Dim sanalysis As Integer 'analysis model
    Dim sVarRelStartLoc As Double 'relative distance to starting loc (considered transition)
    Dim sVarTotalLength As Double 'total length of element
    Dim material As Integer 'not required by all formats
    <MarshalAs(UnmanagedType.VariantBool)> Dim LimitTensionExists As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim LimitCompressionExists As Boolean
    Dim LimitTension As Double
    Dim LimitCompression As Double
    Dim nseg As Integer 'number of segments
    Dim ai As Double
    Dim aj As Double
    Dim RZ As Double 'end offsets
    Dim IR() As Integer 'moment release code  NA, START END, START, END
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean
    Dim obj As Integer
    Dim ObjType As Integer
    Dim n As Integer 'insurance to revert
    Dim RDI As Double
    Dim RDJ As Double  'isoparameter coordinates
    'begin left area variables
    Dim LeftArea As Integer ' code for left side area in steps of 100
    Dim LeftAreaE As Integer 'code for left side area element
    Dim LeftAreaRdi As Double 'start relative distance of detected area
    Dim LeftAreaRdj As Double  'end relative distance of detected left area
    Dim RightArea As Integer ' code for right side area in steps of 100
    Dim RightAreaE As Integer 'code for right side area element
    Dim RightAreaRdi As Double 'start relative distance of detected area
    Dim RightAreaRdj As Double  'end relative distance of detected right area
    Dim DesignOrientation As Integer 'Column orientation from guides 0=weak -- -- 1 = strong |=|=
    Dim xMin As Double
    Dim yMin As Double
    Dim xMax As Double
    Dim yMax As Double
    Dim ptelm1 As Integer
    Dim nptelm As Integer
    <MarshalAs(UnmanagedType.VariantBool)> Dim Selected As Boolean
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYNLCDisp 'all categories apply except elemnt forces
    Dim DType As Integer
    Dim jn As Integer
    Dim dof As Integer
    Dim sf As Double
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYNLLINKELEMENT
    <MarshalAs(UnmanagedType.BStr)> Dim Name As String
    ''' <summary>
    ''' point and T have no fixed size in this record; the code that fills them sets their lengths.
    ''' </summary>
    Dim point() As Integer ' 2 connected points
    Dim axdir As Integer 'axis direction in local csys
    Dim NPR As Integer ' nonlinear property damper type
    Dim NPRMultiplier As Double
    Dim FDprop As Integer 'nonlinear property force displacement
    Dim XL As Double 'length
    Dim Ang As Double
    Dim Plane2 As Integer
    Dim T() As Double
    <MarshalAs(UnmanagedType.VariantBool)> Dim alive As Boolean 'exists/does not exists
    <MarshalAs(UnmanagedType.VariantBool)> Dim Selected As Boolean 'reset when new command starts
    Dim n As Integer
    <MarshalAs(UnmanagedType.VariantBool)> Dim Active As Boolean
    Dim obj As Integer
    Dim ObjType As Integer
End Structure
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential), Runtime.InteropServices.ComVisible(True)> _
Public Structure TYNLPlotParameters
    Dim PlotType As Integer
    ''' <summary>
    ''' The four label strings are BStr pointers placed between the Double fields, so reordering
    ''' them changes the offsets of the ranges that follow.
    ''' </summary>
    <MarshalAs(UnmanagedType.BStr)> Dim HLabel As String
    <MarshalAs(UnmanagedType.BStr)> Dim VLabel As String
    Dim Hmin As Double
    Dim Hmax As Double
    Dim Vmin As Double
    Dim VMax As Double
    <MarshalAs(UnmanagedType.BStr)> Dim Hlabel1 As String
    <MarshalAs(UnmanagedType.BStr)> Dim Vlabel1 As String
    Dim Hmin1 As Double
    Dim Hmax1 As Double
    Dim Vmin1 As Double
    Dim Vmax1 As Double
    Dim color As Integer
    <MarshalAs(UnmanagedType.BStr)> Dim notes As String
    <MarshalAs(UnmanagedType.VariantBool)> Dim plotperiod As Boolean
    Dim colorperiod As Integer
    ''' <summary>
    ''' period and Damp are open arrays with no count field, so their lengths are set where the plot
    ''' parameters are filled.
    ''' </summary>
    Dim period() As Double
    <MarshalAs(UnmanagedType.VariantBool)> Dim plotdemand As Boolean
    Dim colordemand As Integer
    Dim Damp() As Double
    <MarshalAs(UnmanagedType.VariantBool)> Dim plotdemandv As Boolean
    Dim colordemandv As Integer
    <MarshalAs(UnmanagedType.VariantBool)> Dim UseFunctionForDemand As Boolean
    Dim FuncDemand As Integer
    Dim FuncSF As Double

    'dark zone adjustment
    Dim Ca As Double
    Dim cv As Double
    Dim dampadd As Double
    Dim buildtype As Integer
    Dim beta01 As Double
    Dim kappa1 As Double
    Dim beta02 As Double
    Dim kappa2 As Double
End Structure
End Namespace
