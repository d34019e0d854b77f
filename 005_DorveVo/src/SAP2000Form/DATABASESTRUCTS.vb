' Declares only COM-visible structures, with no methods, that group model, material, display,
' report, link, tendon and polygon data into public fields. Several structures nest others:
' S_LabeledItemData holds S_LabeledItemString elements, S_NamedReport holds arrays of report
' items, and S_Polygon holds S_PolygonPoints. Many structures pair an integer count with a dynamic
' array, and nothing here ties the two together, so any code that resizes an array has to update
' its count. Most Boolean fields are marked for VARIANT_BOOL marshalling and most strings for
' BSTR, while unmarked fields use the default marshalling for their type.
Namespace SAP2000Form
''' <summary>
''' Pairs a file name with a time value. Dim inside a Structure declares Public fields, so COM
''' clients and .NET callers read and write both fields directly.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_FileOpenedHistory
Dim filename As String 'Maximum location
''' <summary>
''' Long is 64 bits wide in VB.NET, so a client expecting a 32-bit integer here would misread this
''' field and every field after it.
''' </summary>
Dim Time As Long
End Structure

''' <summary>
''' A default instance has Count = 0 and ItemData = Nothing. Count is not derived from the array, so
''' a caller that does ReDim ItemData(2) must also set Count to 3 itself.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_LabeledItemData
    Dim Count As Integer
    ''' <summary>
    ''' Assigning one S_LabeledItemData to another copies only this array reference, so both copies
    ''' then share and change the same S_LabeledItemString elements.
    ''' </summary>
    Dim ItemData() As S_LabeledItemString
End Structure

''' <summary>
''' Both strings start as Nothing. They carry no MarshalAs attribute, so they take the default
''' string marshalling rather than the explicit BStr used elsewhere in this file.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_LabeledItemString
    Dim Label As String
    Dim Item As String
End Structure

''' <summary>
''' Point i is read as (PointX(i), PointY(i)), so the two arrays are parallel and must be resized
''' together, with NumberPoints kept in step by whoever fills them.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_LineVariation

    ''' <summary>
    ''' With no MarshalAs attribute, this Boolean marshals as a 4-byte Win32 BOOL, unlike the 2-byte
    ''' VariantBool flags used in most other structures here.
    ''' </summary>
    Dim Hexsection As Boolean

    Dim NumberPoints As Integer
    Dim PointX() As Integer
    Dim PointY() As Integer
End Structure

''' <summary>
''' Holds plain Doubles, Integers and one Boolean with no arrays or strings, so assigning one
''' S_Lookat to another makes a fully independent copy.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_Lookat

    Dim RadX As Double
    Dim RadY As Double
    Dim RadZ As Double

    Dim Left As Double
    Dim Right As Double

    Dim Top As Double
    Dim Bottom As Double

    Dim PlaneToShow As Integer
    Dim RadiateFrom As Integer

    Dim SimulateSplineFrames As Boolean


End Structure

''' <summary>
''' Groups strength, nonlinear stress-strain, time-dependent (age, creep, shrinkage) and
''' Mohr-Coulomb values for one concrete material in a single flat record.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_MaterialPropertiesConcrete

    Dim fc As Double
    ''' <summary>
    ''' VariantBool marshals this field as a 2-byte COM VARIANT_BOOL, where True is -1 and False is
    ''' 0, not as a 4-byte BOOL.
    ''' </summary>
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim IsLightweight As Boolean
    Dim fcsfactor As Double

    'NLink data
    Dim sstype As Integer 'NLink
    Dim SSHysType As Integer 'NLink

    Dim StrainAtfc As Double 'NLink
    Dim StrainUltimate As Double 'NLink
    Dim FinalSlope As Double 'NLink

    'Time dependant Concrete properties
    Dim TimeDependentType As Integer

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim ConsiderConcreteAge As Boolean
    Dim CEBFIPsCoefficient As Double
    ''' <summary>
    ''' EAgeCurve, LoadAgeCurve and CreepCurve have no MarshalAs attribute, while ShrinkageCurve
    ''' carries an explicit Struct attribute. A change to one S_CurveM field's marshalling therefore
    ''' does not carry over to the others.
    ''' </summary>
    Dim EAgeCurve As S_CurveM

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim ConsiderConcreteCreep As Boolean
    Dim RelativeHumidity As Double
    Dim NotionalSize As Double
    Dim LoadAgeCurve As S_CurveM
    Dim CreepCurve As S_CurveM
    ''' <summary>
    ''' The creep flag, the humidity and size values, the curves and this integration record sit
    ''' side by side, but nothing in the structure makes them depend on ConsiderConcreteCreep.
    ''' </summary>
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim CreepIntegration As S_CreepTimeIntegrationControl

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim ConsiderConcreteShrinkage As Boolean
    Dim ShrinkageCoeffecient As Double
    Dim ShrinkageStartAge As Double
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim ShrinkageCurve As S_CurveM

    'Mohr-Coulomb parameters
    Dim FrictionAngle As Double 'Degress
    Dim DilatationalAngle As Double 'Degress 

End Structure

''' <summary>
''' sstype, SSHysType, FrictionAngle and DilatationalAngle have the same names and types as in
''' S_MaterialPropertiesConcrete, so values can be copied between the two structures field by field.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_MaterialPropertiesOther

    Dim sstype As Integer
    Dim SSHysType As Integer

    'Mohr-Coulomb parameters
    Dim FrictionAngle As Double 'Degress
    Dim DilatationalAngle As Double 'Degress 

End Structure

''' <summary>
''' Opens with the same fy, Fu, efy, efu sequence as S_MaterialPropertiesSteel. It differs by having
''' the UseCaltransSSDefaults flag and a StrainUltimate field, where the steel structure has
''' StrainAtMaxStress and StrainAtRupture.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_MaterialPropertiesRebar

    Dim fy As Double
    Dim Fu As Double
    Dim efy As Double
    Dim efu As Double

    'NLink data
    Dim sstype As Integer
    Dim SSHysType As Integer

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim UseCaltransSSDefaults As Boolean
    Dim StrainAtHardening As Double
    Dim StrainUltimate As Double
    Dim FinalSlope As Double


End Structure

''' <summary>
''' Every field is a Double or an Integer, so the structure copies by value with no shared
''' references and no special marshalling.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_MaterialPropertiesSteel

    Dim fy As Double
    Dim Fu As Double
    Dim efy As Double
    Dim efu As Double

    'NLink data
    Dim sstype As Integer
    Dim SSHysType As Integer

    Dim StrainAtHardening As Double
    Dim StrainAtMaxStress As Double
    Dim StrainAtRupture As Double
    Dim FinalSlope As Double


End Structure

''' <summary>
''' Combines strength and nonlinear data with relaxation settings. The two relaxation curves and the
''' integration record are nested structures marshalled with an explicit Struct attribute.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_MaterialPropertiesTendon

    Dim fy As Double
    Dim Fu As Double
    'NLink data
    Dim sstype As Integer
    Dim SSHysType As Integer

    Dim FinalSlope As Double

    'Relaxation Properties
    Dim TimeDependentType As Integer
    ''' <summary>
    ''' Stored next to TimeDependentType and CEBFIPClass. The structure has no logic, so any rule
    ''' for when these fields apply lives with the code that reads them.
    ''' </summary>
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim ConsiderSteelRelaxation As Boolean
    'For CEBFIP 90
    Dim CEBFIPClass As Integer
    'Integration
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim RelaxationIntegration As S_CreepTimeIntegrationControl
    'For Other 
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim RelaxationStressCurve As S_CurveM 's(t,to,fo, fc)
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim RelaxationTimeCurve As S_CurveM 't(sig_p, sig, fc)

End Structure

''' <summary>
''' Mixes VariantBool flags, Integers, a Double and a BSTR string. Because layout depends on each
''' field's marshalled size, inserting or reordering fields changes what a COM client sees.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_MiscOptions


    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim ShowTips As Boolean

    'Used  For 3D Graphics...
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim ShowBoundingPlane As Boolean

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim SmallModel As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim OnTensionSide As Boolean
    'default is true

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Sound As Boolean

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim AerialViewShowing As Boolean
    'in SAPVIEW and in the future SAP9x
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim AssignPropShowing As Boolean
    '0=when applied/Off,1=when unapplied, 2=on
    Dim ShowScrollResults As Integer

    'In SETUP
    '0=Up to +X, 1=Up to +Y, 2=Up to +Z
    Dim ViewUp3D As Integer

    ''' <summary>
    ''' UseGDIPlus, UserFont and FontName sit together. FontName starts as Nothing until assigned,
    ''' and nothing here sets it when UserFont is True.
    ''' </summary>
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim UseGDIPlus As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim UserFont As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim FontName As String
    'In OGL
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim UseAntiAliasing As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim UseTransparency As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim UseShading As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim UseNPatchTessellation As Boolean


    Dim LineVerticalOffset As Double

    ''' <summary>
    ''' An Integer whose unit is not fixed anywhere in this structure. It has no default beyond 0.
    ''' </summary>
    Dim AutoModelSaveTime As Integer
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim SaveTextFile As Boolean

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim ShowToolTipsInForms As Boolean

End Structure

''' <summary>
''' Shares the alive flag and BSTR Name pattern with S_NamedPicture and S_NamedReport. The ws field
''' nests a WINDOWSTATEARRAY value with explicit Struct marshalling.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_NamedDisplay

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim Name As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim ws As WINDOWSTATEARRAY

End Structure

''' <summary>
''' Alongside the alive flag and names, the Case* integers and CasePhaseAngle store a result
''' selection as plain numbers, with nothing here checking their ranges.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_NamedPicture

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim Name As String
    Dim Source As Integer
    'NOTICE: a new source should be added
    'right before NPICTUREDATAMODES_BOUNDARY
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim FileName As String
    Dim n As Integer
    Dim AspectRatio As Double
    Dim Group As Integer

    Dim lc As Integer

    Dim casetype As Integer
    Dim casenumber As Integer
    Dim CaseEnvelopeType As Integer
    Dim CaseStep As Integer
    Dim CaseResponseType As Integer
    Dim CasePhaseAngle As Double

End Structure


''' <summary>
''' Six count and array pairs run from NumberReportSections to ReportOtherItem. Each array is
''' Nothing in a default instance, and each count has to be updated by the caller whenever its array
''' is resized.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_NamedReport

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean 'TRUE if report is to be displayed,FALSE otherwise
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim name As String 'Name of report file

    Dim ReportFileType As Integer 'Microsoft Word, HTML, txt

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim SendToPrinter As Boolean 'Send report to printer?
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim ReportOpenFile As Boolean 'Open created report file?

    ''' <summary>
    ''' InsertNewItems is a plain Integer. No enumeration type limits its values.
    ''' </summary>
    Dim InsertNewItems As Integer
    Dim NumberReportItems As Integer 'number of items in report
    ''' <summary>
    ''' String elements here carry no BStr attribute, unlike the scalar string fields of this
    ''' structure.
    ''' </summary>
    Dim ReportItemsList() As String 'list of variable report items
    'Report Options:
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim ReportIncludeFileNamesInTableTitle As Boolean 'do we want to include filenames?
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim ReportIncludeFilterWithTableTitle As Boolean 'do we want to include filters?
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim ReportIncludeContents As Boolean 'do we want to include contents?
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim ReportIncludeCoverPage As Boolean 'do we want to include a cover page?

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim ReportHasUserStyleSheet As Boolean 'Does the user have a custom-made stylesheet?
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim ReportUserStyleSheet As String 'If so, this is the resource location of the file

    ''' <summary>
    ''' A count of 0 with a Nothing array is the empty state. Code that loops from 0 to a count
    ''' minus 1 relies on the array having at least that many elements.
    ''' </summary>
    Dim NumberReportSections As Integer
    Dim ReportSection() As S_ReportSection
    Dim NumberReportDBTables As Integer
    Dim ReportDBTable() As S_ReportDBTable
    Dim NumberReportTexts As Integer
    Dim ReportText() As S_ReportText
    Dim NumberReportPictures As Integer
    Dim ReportPicture() As S_ReportPicture
    Dim NumberReportBlankLines As Integer
    Dim ReportBlankLine() As S_ReportBlankLine
    Dim NumberReportOtherItems As Integer
    Dim ReportOtherItem() As S_ReportOtherItem

    ''' <summary>
    ''' Font, paper size and cover page settings are nested structures marshalled with explicit
    ''' Struct attributes, so copying an S_NamedReport copies these by value but shares every report
    ''' array above.
    ''' </summary>
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim ReportFont As S_ReportFont

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim ReportPaperSize As S_ReportPaperSize

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim ReportCoverPage As S_ReportCoverPage

End Structure

''' <summary>
''' Holds one Integer and two Double temperature constants, with nothing that links them to the
''' tendon segment data in S_PTTendonData.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_MaterialPropertiesZENLELIXCable

    Dim ClassNameID As Integer 'TMP_CABLE_LIVE_TR

    Dim TCConstDT As Double 'Temperature constant for thermal expansion
    Dim TCHuberDT As Double 'Temperature constant for thermal expansion

End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_NLGLoadAsmbld

    'one per GLOADACTIONS
    Dim u() As Double
    ''' <summary>
    ''' LoadExists is a separate VariantBool flag. It is not derived from whether the array beside
    ''' it holds values.
    ''' </summary>
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim LoadExists As Boolean

End Structure

''' <summary>
''' Brings together a link object's identity (Name and GUID), its joints (the point array with NPR),
''' its state flags, its local axis orientation and its placement on a bridge object, in one mutable
''' record.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_NLLINKOBJECTS
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim Name As String

    '                  Vector X   z   y      theta
    '                     ^  /    ^  /       ^
    ' Figure below :    I  L---Jy  /--Jz     L
    '                   J    ^   I  L------> J  (sign is positive for RH rotations,
    '                        J   Jx         CCW for global Z)
    '                      plane 1      plane 2

    '       3 nodes (not used)
    '       |   |   |
    '    4  0---1---X  2
    '       |   |   |
    '                  400
    '    X is element 0, y is element 1 plane 1
    '    z is element 2, plane2 is ELEMENT 0

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim GUID As String
    ''' <summary>
    ''' Starts as Nothing. NPR is kept separately, so resizing the array does not update it.
    ''' </summary>
    Dim point() As Integer
    Dim NPR As Integer  '=1 if one joint, 2 if 2, 3 if three for Links
    '=2 if one joint, 3 if two for Quad, =4 if 4 for Link and
    '=5 if 2joints for Quad joints for Quad.

    'Frame Element Properties
    Dim FDprop As Integer
    Dim XL As Double

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Selected As Boolean

    ''' <summary>
    ''' Visible and inwindow are Boolean arrays with no MarshalAs attribute, unlike the VariantBool
    ''' scalar flags alive and Selected in the same structure.
    ''' </summary>
    Dim Visible() As Boolean

    Dim inwindow() As Boolean

    Dim Ang As Double
    ''' <summary>
    ''' UserAxes, Plane2 and the two TYVectorSpecification values together describe local axis
    ''' orientation alongside Ang, and this structure enforces no link between them.
    ''' </summary>
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim UserAxes As Boolean
    Dim Plane2 As Integer
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim AxVect As TYVectorSpecification
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim PlVect As TYVectorSpecification
    'for GetT()
    Dim T() As Double
    Dim tg(,) As Double

    ''' <summary>
    ''' The Bridge* fields hold an index, a span, item and sub-item types, an index, and a start and
    ''' end station. The structure does not require the start station to be below the end station.
    ''' </summary>
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim AutoBridgeNLLink As Boolean
    Dim BridgeObjectIndex As Integer

    Dim BridgeObjectSpanIndex As Integer
    Dim BridgeObjectItemType As Integer
    Dim BridgeObjectSubItemType As Integer
    Dim BridgeObjectSubItemIndex As Integer
    Dim BridgeObjectStartStation As Double
    Dim BridgeObjectEndStation As Double

    'CSIAPR STUFF
    Dim elm As Integer
    'END OF CSIAPR STUFF
End Structure

''' <summary>
''' Identifies an object by the ObjectType and ObjectID pair, with LineSeg and SolidFace as Integer
''' sub-part indices and AverageZ as a Double.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_OBJECTLIST
    Dim ObjectType As Integer
    Dim ObjectID As Integer

    Dim LineSeg As Integer
    Dim SolidFace As Integer
    Dim AverageZ As Double

End Structure

''' <summary>
''' A flat set of VariantBool render flags plus the Integer BlendingMode. A default instance has
''' every flag False and BlendingMode 0.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_OGLOptions


    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim ShowShadedBackground As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim ShowShadow As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim ShowReflection As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim ShowFloor As Boolean

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim UseAntiAliasing As Boolean

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim UseDepthBuffer As Boolean
    Dim BlendingMode As Integer

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim EnableAreaLighting As Boolean

End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_Optimization

    Dim TargetType As Integer

    Dim AnalysisCase As Integer

    Dim DispControlPoint As Integer
    ''' <summary>
    ''' Allowed and actual values are stored side by side for displacement here and for period
    ''' below. This structure performs no comparison between them.
    ''' </summary>
    Dim DispAllowed As Double
    Dim DispActual As Double
    Dim DispDir As Integer
    Dim DispCsys As Integer

    Dim ModeNumber As Integer
    Dim PeriodAllowed As Double
    Dim PeriodActual As Double

    ''' <summary>
    ''' Active is the only flag. Every other field keeps its value when Active is False.
    ''' </summary>
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Active As Boolean


End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_PDForceAsmbld

    'one per GFORCEACTIONS
    Dim P As Double
    ''' <summary>
    ''' ForceExists is stored independently of the Double beside it, so a zero force and an absent
    ''' force can be told apart.
    ''' </summary>
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim ForceExists As Boolean

End Structure

''' <summary>
''' Holds two count and array pairs: NumberSegments with Segment, and NumberTendonPoints with
''' TendonPoint. Both arrays are Nothing until sized.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_PTTendonData

    Dim NumberSegments As Integer 'currently only for ZenleLixCable tendons
    Dim Segment() As S_TendonSegmentData

    Dim MaxDiscLength As Double
    Dim LoadsThisGroup As Integer
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim SelectedForLoadDisplay As Boolean

    Dim NumberTendonPoints As Integer
    Dim TendonPoint() As S_TendonParabolaPoint
    '0-Plane1,1=2,2=plane3
    Dim ParabolaPlane As Integer
End Structure

''' <summary>
''' NumberPoints counts the entries of the point array. Each entry is an S_PolygonPoints value, so
''' copying a point out of the array and editing the copy leaves the stored point unchanged.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_Polygon

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim IsOpening As Boolean 'If TRUE then this is a box around an opening
    Dim MIndex As Integer
    Dim NumberPoints As Integer
    Dim point() As S_PolygonPoints
    Dim DefinedSectionId As Integer
    'Item Location
    Dim insideof As Integer 'If 0, Rectangle is a floor
    '			If 1, Rectangle is a wall

End Structure

''' <summary>
''' Coordinates here are Doubles, unlike the Integer PointX and PointY arrays of the variation
''' structures. Each vertex also has its own point and line selection flags.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_PolygonPoints
    Dim x As Double
    Dim y As Double
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Selected As Boolean
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim LineSelected As Boolean
End Structure

''' <summary>
''' Has the same field layout as S_ProfileVariation and the point part of S_LineVariation, but they
''' are distinct types, so one cannot be assigned to another without copying fields.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_PolygonVariation
    Dim NumberPoints As Integer
    Dim PointX() As Integer
    Dim PointY() As Integer
End Structure


''' <summary>
''' NumberPoints and the parallel PointX and PointY Integer arrays must be kept in step by whoever
''' fills them, exactly as in S_PolygonVariation.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure S_ProfileVariation
    Dim NumberPoints As Integer
    Dim PointX() As Integer
    Dim PointY() As Integer

End Structure
End Namespace
