' Declares COM-visible records and enumerations for view state, plot selections, function
' definitions, link properties, group membership and design data. None of the types has methods:
' each is a plain record whose Dim fields are Public, because Dim inside a Structure is Public in
' Visual Basic. Fields tagged VariantBool or BStr are marshaled as COM automation VARIANT_BOOL and
' BSTR values. Several records nest others, such as GROUPARRAY holding S_GroupLoad, JOISTDATAARRAY
' holding JOISTCAPACITYARRAY, NLLINKFDPROPARRAY holding FDPROPARRAY and RSNAMEDSETARRAY holding
' RESPONSEARRAY. Many records pair an Integer count with an unbounded array that starts as Nothing
' until it is sized.
Namespace SAP2000Form
'Revision History
'Created from the SAP2000.twh file in the MDBForm project in AllProjects
'Revision 0.0.0.0

<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure DISPLAYARRAY
	''' <summary>
	''' This is camera and projection state for one view. Because it is a value type, assigning it
	''' copies the scalar fields, but the F, CT, st, ht, FocusPoint and LightDir arrays stay shared
	''' between the copies. Writing an element through one copy therefore shows up in the other.
	''' </summary>
	Dim Orthoview As Integer
	Dim OrthoviewAuto As Integer
	''' <summary>
	''' VariantBool makes this Boolean a two-byte value in unmanaged memory, with True as -1 and
	''' False as 0. The default for a Boolean field is a four-byte value.
	''' </summary>
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim IsViewReverse As Boolean 'true if camera is facing -Z
	Dim DevElev As Integer
	Dim Planex As Double
	Dim PlaneY As Double
	Dim planez As Double
	Dim PlanAngle As Integer
	Dim ElevAngle As Integer
	Dim AperAngle As Integer
	Dim saveAngle As Integer
	''' <summary>
	''' These sit beside Orthoview and OrthoviewAuto as separate fields. Nothing in the structure
	''' copies values between the two sets.
	''' </summary>
	Dim savOrthoView As Integer
	Dim savOrthoViewAuto As Integer
	''' <summary>
	''' Declared without bounds, so it is Nothing in a new or default instance and must be sized
	''' with ReDim before any element is read or written. The same holds for CT, st, ht, FocusPoint
	''' and LightDir.
	''' </summary>
	Dim F() As Double 'mapping of Global to Screen
	Dim CT() As Double
	Dim st() As Double
	Dim ht() As Double
	Dim FocusPoint() As Double
	Dim CameraDistance As Double
	Dim LightDir() As Double	  'light direction vector (values: x-y-z)
	Dim CurrentPlanAngle As Integer
	Dim CurrentElevAngle As Integer
	Dim CurrentAperAngle As Integer
	''' <summary>
	''' AxesX, AxesY and AxesZ are plain Doubles, kept separately from FocusPoint and the other
	''' array fields.
	''' </summary>
	Dim AxesX As Double
	Dim AxesY As Double
	Dim AxesZ As Double
	''' <summary>
	''' Each of the three bound groups below is a min/max pair for X and then Y. The structure does
	''' not check that a min is at most its max.
	''' </summary>
	Dim XMmin As Double
	Dim XMmax As Double
	Dim YMmin As Double
	Dim YMmax As Double
	Dim XPmin As Double
	Dim XPmax As Double
	Dim YPmin As Double
	Dim YPmax As Double
	Dim Xsmin As Double
	Dim Xsmax As Double
	Dim Ysmin As Double
	Dim Ysmax As Double
End Structure

''' <summary>
''' This is a named set holding two parallel case selections, one with the Force suffix and one with
''' the Displ suffix. Each consists of type, number, step, envelope type, response type and phase
''' angle, in the same field order.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure ELEMENERGYNAMEDSETARRAY
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim alive As Boolean
	''' <summary>
	''' BStr marshals the string as a length-prefixed COM BSTR rather than a plain character
	''' pointer.
	''' </summary>
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
		Dim name As String
	Dim CaseTypeForce As Integer
	Dim nCaseForce As Integer
	Dim CaseStepForce As Integer
	Dim CaseEnvelopeTypeForce As Integer
	Dim CaseResponseTypeForce As Integer
	''' <summary>
	''' The phase angles are the only Doubles in each case selection; all other selection fields are
	''' Integers.
	''' </summary>
	Dim CasePhaseAngleForce As Double
	Dim CaseTypeDispl As Integer
	Dim nCaseDispl As Integer
	Dim CaseStepDispl As Integer
	Dim CaseEnvelopeTypeDispl As Integer
	Dim CaseResponseTypeDispl As Integer
	Dim CasePhaseAngleDispl As Double
	''' <summary>
	''' Short keeps this field at two bytes. Because Visual Basic structures use sequential layout
	''' by default, changing it to Integer would shift every later field in the unmanaged layout.
	''' </summary>
	Dim ShowValues As Short
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim Selected As Boolean
End Structure

''' <summary>
''' Field order here defines the unmanaged layout, as in every structure in this namespace, so
''' fields cannot be reordered or retyped without changing the layout COM clients read.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure ENERGYARRAY
	Dim DispCaseNumber As Integer
	Dim ForceCaseNumber As Integer
	Dim DispLoadtype As Integer
	Dim ForceLoadtype As Integer
	''' <summary>
	''' ContourMin is declared before ContourMax. The structure does not reorder or check the pair.
	''' </summary>
	Dim ContourMin As Double
	Dim ContourMax As Double
	''' <summary>
	''' Values is a two-byte Short, the same type as ShowValues in ELEMENERGYNAMEDSETARRAY.
	''' </summary>
	Dim Values As Short
End Structure

''' <summary>
''' NumberFrequencies is stored apart from the three arrays, and the structure does not keep them in
''' step. A writer sizes Frequency, Stiffness and damping to the same count and indexes them alike:
''' with NumberFrequencies = 3, entry 2 of each array describes the third frequency.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure FDPROPARRAY
	Dim NumberFrequencies As Integer
	Dim Frequency() As Double
	Dim Stiffness() As Double
	Dim damping() As Double
End Structure

''' <summary>
''' This is focus-point state: three VariantBool status flags, a box given by min and max per axis,
''' and several coordinate sets.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure FOCUSPOINTPWARRAY
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim Active As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim ScreenDifferenceCalculated As Boolean 'true if screen difference is calculated
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim ScreenCenterMoved As Boolean 'true if screen center is moved to focus point
	''' <summary>
	''' Unbounded like the F field of DISPLAYARRAY, and a separate array from it. Assigning one
	''' field to the other copies only the reference.
	''' </summary>
	Dim F() As Double
	''' <summary>
	''' Bounds are stored axis by axis, with all three minimums before all three maximums.
	''' </summary>
	Dim xMin As Double
	Dim yMin As Double
	Dim zMin As Double
	Dim xMax As Double
	Dim yMax As Double
	Dim zMax As Double
	Dim XW As Double	  '3d world coordinates
	Dim YW As Double
	Dim XS As Double	  '2d screen coordinates
	Dim YS As Double
	Dim xcPrev As Double  '3d world coordinates
	Dim ycPrev As Double
	Dim zcPrev As Double
	Dim xcTmp As Double	  ' point coordinates for 3d move
	Dim ycTmp As Double
	Dim zcTmp As Double
End Structure

''' <summary>
''' This is one function definition. It is a flat record holding file-reading settings, then every
''' parameter group below. Every instance carries all groups whatever its type or ftype says.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure FUNCSHUNARRAY
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
		Dim Name As String
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
		Dim fname As String 'file name for function file
	Dim type As Integer 'I compressed to exclude part modelled as graph in Rec 2 (pointers,...)
	Dim AddType As Integer 'file type alpha=1 time=2 = Byte is not allowed in Structure (then I define integer)
	''' <summary>
	''' HeadLines, PreChars and PointsPerLine are Integer counts, so a zero-initialised record reads
	''' as zero head lines and zero points per line.
	''' </summary>
	Dim HeadLines As Integer 'number of Headlines you want to give you file (#)
	Dim PreChars As Integer 'number of Characters to characterize the value of simulated function (#)
	Dim PointsPerLine As Integer 'number of points functions on a given map
	''' <summary>
	''' DT is a Double time step, while the per-waveform Steps and Cycles fields further down are
	''' Integers.
	''' </summary>
	Dim DT As Double 'step time of the simulation
	Dim ftype As Integer 'type of function: sine,cosine,ramp...
	Dim FreqTypeInFile As Integer 'value ordered in frequency or period
	Dim dampratio As Double 'damp ratio of the function
	Dim NumberFixed As Integer 'number of function fixed (until 5) (EX damp ratio of A and V in Ubc94).
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim FreeFormat As Boolean 'True if file is free format
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim alive As Boolean
	''' <summary>
	''' From here the fields are grouped by name prefix, one group per parameter set. Strings here
	''' are BSTR pointers, so the unmanaged size of the record is the same whichever group is in
	''' use.
	''' </summary>
	Dim UBC94Z As Double
	Dim UBC94S As Integer
	Dim UBC97Ca As Double
	Dim UBC97Cv As Double
	Dim BOCA96Aa As Double
	Dim BOCA96Av As Double
	Dim BOCA96S As Double
	Dim BOCA96R As Double
	Dim NBCC95ZA As Integer
	Dim NBCC95ZV As Integer
	Dim NBCC95ZVR As Double
	Dim IBC2003SS As Double
	Dim IBC2003S1 As Double
	Dim NEHRP97SS As Double
	Dim NEHRP97S1 As Double
	Dim EuroCode8AG As Double
	Dim EuroCode8S As Integer
	Dim EuroCode8n As Double
	Dim NZS4203SF As Double
	Dim NZS4203S As Integer
	Dim UniformA As Double
	Dim JGJ32002AlphaMax As Double
	Dim JGJ32002SI As Integer
	''' <summary>
	''' dummy1 and dummy2 each take eight bytes in the sequential layout. Removing either would move
	''' every field after it.
	''' </summary>
	Dim dummy1 As Double
	Dim JGJ32002Tg As Double
	Dim JGJ32002PTDF As Double
	Dim ItalSoilType As Integer
	Dim Italq As Double
	Dim dummy2 As Double
	Dim Italag As Double
	Dim ItalLevel As Integer
	Dim ItalStructure As Integer
	Dim ItalDir As Integer
	'*****Indian STANDARD Variable ******
	Dim INZ As Double
	''' <summary>
	''' INZ, declared just above, begins this group. The group mixes Doubles with one Integer, INS.
	''' </summary>
	Dim INI As Double
	Dim INS As Integer
	Dim INR As Double
	Dim INDAMPFAC As Double
	'******START AASHTO 2006 ************
	Dim AASHTO2006A As Double
	Dim AASHTO2006SoilProfileType As Integer
	'******START NCHRP2007 ************
	Dim NCHRP2007Option As Integer
	''' <summary>
	''' Latitude and Longitude are stored as Doubles next to a BSTR zip code. The record holds all
	''' three whatever NCHRP2007Option selects.
	''' </summary>
	Dim NCHRP2007Latitude As Double
	Dim NCHRP2007Longitude As Double
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
		Dim NCHRP2007ZipCode As String
	Dim NCHRP2007SS As Double
	Dim NCHRP2007S1 As Double
	Dim NCHRP2007SiteClass As Integer
	Dim NCHRP2007Fa As Double
	Dim NCHRP2007Fv As Double
	'******START IBC 2006 ************
	Dim IBC2006Option As Integer
	Dim IBC2006Latitude As Double
	Dim IBC2006Longitude As Double
	''' <summary>
	''' This is a second BSTR in the same record. Each such field is a separate string pointer in
	''' unmanaged memory.
	''' </summary>
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
		Dim IBC2006ZipCode As String
	Dim IBC2006SS As Double
	Dim IBC2006S1 As Double
	Dim IBC2006TL As Double
	Dim IBC2006SiteClass As Integer
	Dim IBC2006Fa As Double
	Dim IBC2006Fv As Double
	'****** START NBCC 2005
	Dim NBCC2005PGA As Double
	Dim NBCC2005S02 As Double
	Dim NBCC2005S05 As Double
	Dim NBCC2005S1 As Double
	Dim NBCC2005S2 As Double
	Dim NBCC2005SiteClass As Integer
	Dim NBCC2005Fa As Double
	Dim NBCC2005Fv As Double
	'****** START EC8 2004
	Dim EURO2004ag As Double
	Dim EURO2004Country As Integer
	Dim EURO2004Direction As Integer
	Dim EURO2004SpectrumType As Integer
	Dim EURO2004GroundType As Integer
	Dim EURO2004S As Double
	Dim EURO2004AvgOverAg As Double
	Dim EURO2004Tb As Double
	Dim EURO2004Tc As Double
	Dim EURO2004Td As Double
	Dim EURO2004Beta As Double
	Dim EURO2004q As Double
	'******START AS/NZS 2007
	Dim AS2007SiteClass As Integer
	Dim AS2007kp As Double
	Dim AS2007Z As Double
	Dim AS2007Sp As Double
	Dim AS2007Mu As Double
	'******START NZS 2004
	Dim NZS2004SiteClass As Integer
	Dim NZS2004Z As Double
	Dim NZS2004R As Double
	Dim NZS2004DIST As Double
	'****** START AASHTO 2007
	Dim AASHTO2007Option As Integer
	Dim AASHTO2007Latitude As Double
	Dim AASHTO2007Longitude As Double
	''' <summary>
	''' This is the third BSTR zip-code field, laid out the same way as those in the NCHRP2007 and
	''' IBC2006 groups.
	''' </summary>
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
		Dim AASHTO2007ZipCode As String
	Dim AASHTO2007SS As Double
	Dim AASHTO2007S1 As Double
	Dim AASHTO2007PGA As Double
	Dim AASHTO2007SiteClass As Integer
	Dim AASHTO2007Fa As Double
	Dim AASHTO2007Fv As Double
	Dim AASHTO2007Fpga As Double

	''' <summary>
	''' The waveform groups that follow store counts (Steps, Cycles) as Integers and periods, times
	''' and amplitudes as Doubles.
	''' </summary>
	Dim SineP As Double
	Dim SineSteps As Integer 'ADD
	Dim SineCycles As Integer 'ADD
	Dim SineAmp As Double

	Dim CosineP As Double
	Dim CosineSteps As Integer 'ADD
	Dim CosineCycles As Integer 'ADD
	Dim CosineAmp As Double

	Dim RampTime As Double
	Dim RampAmp As Double
	Dim RampMaxTime As Double

	''' <summary>
	''' SawP is declared separately from SawTime, SawCycles and SawAmp, and all four belong to the
	''' same sawtooth group by prefix.
	''' </summary>
	Dim SawP As Double

	Dim SawTime As Double
	Dim SawCycles As Integer 'ADD
	Dim SawAmp As Double

	Dim TriP As Double 'ADD
	Dim TriCycles As Integer
	Dim TriAmp As Double

	''' <summary>
	''' UPCycles is the last field, so it sits at the end of the unmanaged layout.
	''' </summary>
	Dim UPCycles As Integer
End Structure

'*********************Chinese steel frame design 2002*************************
<System.Runtime.InteropServices.ComVisible(True)> _
Public Enum FrameSeismicResistanceClassGB50010
	''' <summary>
	''' Members start at 1, so the default value 0 of a variable of this type matches no named
	''' member. A zero-initialised value has to be set before it is compared against these names.
	''' </summary>
	SeismicSuperI = 1
	SeismicClassI = 2
	SeismicClassII = 3
	SeismicClassIII = 4
	SeismicClassIV = 5
	NonSeismic = 6
End Enum

''' <summary>
''' sf is unbounded and stored beside two Integers. Nothing here relates its length to gdnumber or
''' jn.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure GDARRAY
	Dim gdnumber As Integer
	Dim jn As Integer
	Dim sf() As Double
End Structure

''' <summary>
''' This is a minimal named entry with a type code and two VariantBool flags.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure GENDISPLARRAY
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim alive As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
		Dim Name As String
	Dim type As Integer
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim Selected As Boolean
End Structure

''' <summary>
''' These are rendering settings. The flags are VariantBool, the thickness factors and sizes are
''' Doubles, and TransparencyMode is an Integer code.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure GLWINDOWSTATEARRAY
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim EnableDepthSorting As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim EnableLineAntialiasing As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim EnableLighting As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim DeleteInactiveVideoBuffers As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim ThinLines As Boolean
	Dim PolygonTypeLineThickness As Double
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim HideFillsDuringRotation As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim ShowWorkingPlaneFloor As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim ShowReinforcement As Boolean
	''' <summary>
	''' The thickness factors are separate Doubles per element kind (line, area, solid, link, grid),
	''' so each can be scaled independently.
	''' </summary>
	Dim DrawingScale2D As Double
	Dim LineThicknessFactor As Double
	Dim AreaThicknessFactor As Double
	Dim SolidThicknessFactor As Double
	Dim NLLinkThicknessFactor As Double
	Dim GridThicknessFactor As Double
	''' <summary>
	''' Both working-plane arrays are unbounded and start as Nothing. Copying the structure shares
	''' them rather than duplicating them.
	''' </summary>
	Dim WorkingPlanePoint() As Double
	Dim WorkingPlaneDirCosines() As Double
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim ResizeSymbolsOnZooom As Boolean
	Dim SymbolHeight As Double
	Dim TransparencyMode As Integer
	Dim FloorGridSpacing As Double
End Structure

''' <summary>
''' This is a group definition. Its name is a BSTR; it has design selections as Integers and
''' participation flags as VariantBool, then object membership lists.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure GROUPARRAY
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
		Dim gname As String 'cambiato name
	Dim color As Integer
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim Selected As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim SelectedForColor As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim alive As Boolean
	''' <summary>
	''' These SelectedFor fields are Integers, while the SpecifiedFor fields below are VariantBool.
	''' The two sets are separate and of different types.
	''' </summary>
	Dim SelectedForSteelDesign As Integer
	Dim SelectedForConcreteDesign As Integer
	Dim SelectedForAluminumDesign As Integer
	Dim SelectedForColdFormedDesign As Integer
	'********************ALUMINIUM CODE SELECTED FOR GROUP******************
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim SpecifiedForAluminumDesign As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim SpecifiedForAutoSeismicOutput As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim SpecifiedForAutoWindOutput As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim SpecifiedForBridgeResponseOutput As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim SpecifiedForColdFormedDesign As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim SpecifiedForConcreteDesign As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim SpecifiedForMassAndWeight As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim SpecifiedForSectionCutDefinition As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim SpecifiedForSelection As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim SpecifiedForSteelDesign As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim SpecifiedForStaticNLActiveStage As Boolean
	''' <summary>
	''' Each count is paired with the array after it (NumberLoads with load, NumberPoints with
	''' PointObject, and so on), and the structure does not keep them in step. A group with two
	''' points has NumberPoints = 2 and PointObject sized to hold two entries.
	''' </summary>
	Dim NumberLoads As Integer
	Dim load() As S_GroupLoad
	Dim NumberPoints As Integer
	Dim PointObject() As Integer
	Dim numberLines As Integer
	Dim LineObject() As Integer
	Dim NumberAreas As Integer
	Dim AreaObject() As Integer
	Dim NumberSolids As Integer
	Dim SolidObject() As Integer
	Dim NumberNLLinks As Integer
	Dim NLLinkObject() As Integer
	''' <summary>
	''' The bridge fields follow the membership lists: an Integer index, two Double stations, and
	''' the unbounded BridgeItem Boolean array.
	''' </summary>
	Dim BridgeObjectIndex As Integer
	Dim BridgeStartStation As Double
	Dim BridgeEndStation As Double
	Dim BridgeItem() As Boolean
End Structure

<System.Runtime.InteropServices.ComVisible(True)> _
Public Enum GraphicsMode
	''' <summary>
	''' Only GM_GDI is given a value. The rest count up from it, so GM_GDIPLUS = 1, GM_OPENGL = 2
	''' and GM_DIRECTX = 3, and inserting a member would renumber those after it.
	''' </summary>
	GM_GDI = 0
	GM_GDIPLUS
	GM_OPENGL
	GM_DIRECTX
End Enum

''' <summary>
''' This uses the same case-selection fields as MEMBERFORCEARRAY, without the response type and
''' phase angle, plus contour bounds and one VariantBool arrow flag.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure HEATTRANSFERARRAY
	Dim casetype As Integer
	Dim casenumber As Integer
	Dim CaseEnvelopeType As Integer
	Dim CaseStep As Integer
	Dim Element As Integer
	Dim Component As Integer
	Dim ContourMin As Double
	Dim ContourMax As Double
	Dim SelectiveAveraging As Integer
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim Arrow As Boolean
End Structure

''' <summary>
''' These are influence-line plot settings: Integer selectors, a Double position, scaling, and
''' VariantBool display flags.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure INFLINEARRAY
	Dim ACase As Integer
	Dim type As Integer
	Dim id As Integer
	Dim RD As Double
	Dim point As Integer

	Dim ResponseType As Integer
	Dim Component As Integer

	''' <summary>
	''' ScaleFactor and AutoScaling are both stored. The structure holds both values without
	''' deciding between them.
	''' </summary>
	Dim ScaleFactor As Double
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim AutoScaling As Boolean

	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim DrawWithLaneWidth As Boolean

	' Note that if the influence line representation is "contour", a
	' contour of the influence variable is superimposed on the selected
	' area.
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim ShowContours As Boolean

	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim ShowWireFrameDeck As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim ShowWireFrameVerticals As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim ShowWireFrameOnContours As Boolean

	'range 100-100000%
	Dim Transparency As Double

	''' <summary>
	''' UserMaxContour comes before UserMinContour, the reverse of the ContourMin/ContourMax order
	''' used elsewhere in this namespace. Values copied between such structures must be matched by
	''' name, not by position.
	''' </summary>
	Dim UserMaxContour As Double
	Dim UserMinContour As Double
End Structure

''' <summary>
''' This is one capacity row of a joist. It holds only Doubles, so copying a row copies all of its
''' content.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure JOISTCAPACITYARRAY
	Dim length As Double
	Dim TotalLoad As Double
	Dim LiveLoad As Double
	Dim I33 As Double
End Structure

''' <summary>
''' This is a joist property record with BSTR name and file strings, Double section and capacity
''' values, and a table of capacity rows.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure JOISTDATAARRAY
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
		Dim JoistName As String
	Dim JoistType As Integer
	'K series= 1   KCS= 2&4
	Dim JoistDesignType As Integer
	'LRFD=1 KCS=2
	Dim depth As Double
	Dim UnitWeight As Double
	Dim area As Double
	Dim mindex As Integer
	Dim color As Integer
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
		Dim PropertyFile As String
	''' <summary>
	''' Capacity values with the KCS prefix are single Doubles, separate from the Capacity table
	''' below.
	''' </summary>
	Dim KCSi33 As Double
	Dim minLength As Double
	Dim MaxLength As Double
	Dim KCSMomCap As Double
	Dim KCSShearCap As Double
	''' <summary>
	''' NumberCapacitys counts the Capacity rows. The array is unbounded and is not resized when the
	''' count changes.
	''' </summary>
	Dim NumberCapacitys As Integer
	Dim Capacity() As JOISTCAPACITYARRAY
	Dim dummy As Integer
	'This is only used To pass a dummy integer to the C++ so we can make an array of structures
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim alive As Boolean
End Structure

''' <summary>
''' These are coordinate limits. The comments on Xall, Yall and Zall list only 1 and 2, so a
''' zero-initialised record has Xall = 0, which is neither listed code, until it is set.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure LIMITSARRAY
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim IgnoreLimits As Boolean
	Dim plane As Integer 'XY=  plane of section cut ZY=  JOINTOUTP3 ZX=5, XY=1 or ALL=6
	Dim Xall As Integer '1=yes 2=no
	''' <summary>
	''' Each axis stores its flag, then its min, then its max. This order fixes the unmanaged
	''' layout.
	''' </summary>
	Dim xMin As Double
	Dim xMax As Double
	Dim Yall As Integer '1=yes 2=no
	Dim yMin As Double
	Dim yMax As Double
	Dim Zall As Integer '1=yes 2=no
	Dim zMin As Double
	Dim zMax As Double
End Structure

''' <summary>
''' This holds two Double amplitudes and two unbounded arrays, MaxMin as Doubles and maxminloc as
''' Integers.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure MAXMINARRAY
	Dim AmpMax As Double
	Dim AmpMin As Double
	Dim MaxMin() As Double
	Dim maxminloc() As Integer
End Structure

''' <summary>
''' These are display settings for member forces: the case selection first, then scaling, contour
''' bounds, VariantBool display flags, and shell-layer output fields.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure MEMBERFORCEARRAY
	Dim casetype As Integer
	Dim casenumber As Integer
	Dim CaseResponseType As Integer
	Dim CasePhaseAngle As Double
	Dim CaseEnvelopeType As Integer
	Dim CaseStep As Integer
	Dim Element As Integer
	Dim ScaleFactor As Double
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim AutoScaling As Boolean
	Dim OutputType As Integer
	Dim ShellLayerDisplayType As Integer
	Dim Component As Integer
	Dim ContourMin As Double
	Dim ContourMax As Double
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim DEFORMED As Boolean
	Dim SelectiveAveraging As Integer
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim FrameDiagramFill As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim FrameDiagramValues As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim OnTensionSide As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim PrincipalArrow As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim SurfaceArrow As Boolean
	''' <summary>
	''' The shell-layer output fields are Integers except OutputShellLayerName, which is a BSTR
	''' string.
	''' </summary>
	Dim OutputFace As Integer
	Dim OutputShellLayerSection As Integer
	Dim OutputShellLayerNumber As Integer
	Dim OutputShellLayerIntPoint As Integer
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
		Dim OutputShellLayerName As String
	Dim OutputShellLayerThickLoc As Integer
End Structure

''' <summary>
''' This is a mode-shape display choice: a mode number, a Double scale, and two VariantBool flags.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure MODESHAPEARRAY
	Dim ModeNumber As Integer
	Dim ScaleFactor As Double
	'(unitless)
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim Wire As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim cubic As Boolean
End Structure

''' <summary>
''' These are frequency-dependent link properties. Kd is an array of FDPROPARRAY, each element
''' holding arrays of its own, so every Kd element's arrays must be sized separately after Kd itself
''' is sized.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure NLLINKFDPROPARRAY
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
		Dim Name As String
	'is the label of the link
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
		Dim GUID As String
	'is a globally unique ID
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
		Dim notes As String
	'comments attached to link
	Public Kd() As FDPROPARRAY
	''' <summary>
	''' Declaring dof Public is the same as Dim here. Unlike the flags around it, it has no
	''' MarshalAs attribute.
	''' </summary>
	Public dof() As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim Selected As Boolean
	Dim color As Integer
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim alive As Boolean
End Structure

''' <summary>
''' This is one multilinear point: a VariantBool flag, an Integer dof, and two Doubles.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure NLLINKMULTILINEARPOINTS
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim alive As Boolean
	Dim dof As Integer
	Dim F As Double
	Dim d As Double
End Structure

''' <summary>
''' This is a link property record: three BSTR strings, an Integer type, scalar Doubles, many
''' unbounded arrays, and a list of multilinear points.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure NLLINKPROPARRAY
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
		Dim Name As String
	'is the label of the link
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
		Dim GUID As String
	'is a globally unique ID
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
		Dim notes As String
	'comments attached to link
	Dim type As Integer
	''' <summary>
	''' m, w, dj2 and dj3 are scalar Doubles. Every array field from mr to MLPEta is unbounded and
	''' starts as Nothing.
	''' </summary>
	Dim m As Double
	Dim mr() As Double
	Dim w As Double
	Dim dj2 As Double
	Dim dj3 As Double
	Dim ke() As Double
	Dim ce() As Double
	Dim k() As Double
	Dim Fixed() As Boolean
	''' <summary>
	''' Public on these fields changes nothing, because Dim inside a Structure is already Public.
	''' All fields of this record share the same access.
	''' </summary>
	Public kec() As Double
	Public cec() As Double
	Public param() As Double
	Public pdparam() As Double
	Dim dof() As Boolean
	Dim Nonlinear() As Boolean
	'NEW MUTILINEAR LINK POINTS
	Dim MLPType() As Integer
	''' <summary>
	''' MLPType holds Integers and the Alpha, Beta and Eta arrays hold Doubles. The structure does
	''' not size any of them.
	''' </summary>
	Dim MLPAlpha1() As Double
	Dim MLPAlpha2() As Double
	Dim MLPBeta1() As Double
	Dim MLPBeta2() As Double
	Dim MLPEta() As Double
	''' <summary>
	''' NumberPoints counts the entries of point. Each entry is an NLLINKMULTILINEARPOINTS value, so
	''' copying an entry copies all of its fields.
	''' </summary>
	Dim NumberPoints As Integer
	'<dim point as array colliding with same name in c++ so redimed
	Dim point() As NLLINKMULTILINEARPOINTS
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim Selected As Boolean
	Dim color As Integer
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim alive As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim AutoBridgeNLLink As Boolean
	''' <summary>
	''' BridgeObjectIndex, DefinedForThisLength and DefinedForThisArea sit after the VariantBool
	''' AutoBridgeNLLink flag.
	''' </summary>
	Dim BridgeObjectIndex As Integer
	Dim DefinedForThisLength As Double 'this is needed because sometimes bridge length may change slightly from automatic subdiv
	Dim DefinedForThisArea As Double
End Structure

''' <summary>
''' This is a named set that embeds a TYNLPlotParameters value in Item, using the same name, flag
''' and item layout as RSNAMEDSETARRAY with its RESPONSEARRAY.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure NLSTATICNAMEDSETARRAY
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim alive As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
		Dim name As String
	Dim nCase As Integer
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> _
		Dim Item As TYNLPlotParameters
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim Selected As Boolean
End Structure

''' <summary>
''' This wraps a single Double, so an array of ORDERARRAY has an eight-byte stride, like a Double
''' array.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure ORDERARRAY
	Dim z As Double
End Structure

''' <summary>
''' This is a named pattern entry with a BSTR name, two VariantBool flags and three Integer bridge
''' fields.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure PATTERNARRAY
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
		Dim Name As String
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim alive As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim AutoBridge As Boolean
	Dim BridgeObjectIndex As Integer
	Dim BridgePatType As Integer 'SEE BRIDGEPATTERNTYPE in Shared2000.bas
	Dim BridgeLoadPattern As Integer
End Structure

''' <summary>
''' These are eight Doubles, so each record is a fixed 64 bytes in the sequential layout.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure PLANEASOLIDSTRESSESARRAY
	Dim S11 As Double
	Dim S22 As Double
	Dim S33 As Double
	Dim S12 As Double
	Dim SMax As Double
	Dim SMin As Double
	Dim sangle As Double
	Dim SVM As Double
End Structure

''' <summary>
''' Mass and mmi are separate unbounded Double arrays, and nothing here ties their lengths together.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure POINTELEMMASSESARRAY
	Dim Mass() As Double
	Dim mmi() As Double
End Structure

''' <summary>
''' ByValArray with SizeConst 40 stores 40 characters inline in the unmanaged structure instead of a
''' pointer. VBFixedString(40) gives the same 40-character width to Visual Basic file I/O.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure PROPERTYBUFFERARRAY
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=40)> _
		<VBFixedString(40)> Dim Buffer() As Char
End Structure

''' <summary>
''' These are three BSTR labels followed by two Integers.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure PROPERTYLABELARRAY
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
		Dim Label1 As String
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
		Dim Label2 As String
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
		Dim dsg As String
	Dim Shape As Integer
	Dim Index As Integer
End Structure

' ADD ENERGY AS A PLOTTYPE
<System.Runtime.InteropServices.ComVisible(True)> _
Public Enum PlotTypeENUM
	''' <summary>
	''' Only UNDEFORMED is numbered. The rest count up from 0, so ENERGY = 13 and FATIGUEAPIDESIGN =
	''' 20, and new members can only be appended if stored values are to keep their meaning.
	''' </summary>
	UNDEFORMED = 0
	DEFORMED
	DIAGRAMS
	MODESHAPES
	OUTTABLES
	JOINTSUM
	RESPONSESPEC
	HISTORYFUNC
	HISTORYCURVE
	STEELERDESIGN
	CONKERDESIGN
	OUTAVI
	INFLUENCELINE
	ENERGY
	PUSHCURVE
	ALUMINUMDESIGN
	COLDFORMEDDESIGN
	PUNCHAPIDESIGN
	HT_TEMPERATURE
	HT_HEATFLUX
	FATIGUEAPIDESIGN
End Enum

<System.Runtime.InteropServices.ComVisible(True)> _
Public Enum PunchAPICheckError
	''' <summary>
	''' The values are distinct powers of two and can be combined with Or and tested with And. For
	''' example, 1 Or 4 = 5 means PUNCH_ERROR_OVERSTRESS together with PUNCH_ERROR_NOT_CHECKED_2.
	''' </summary>
	PUNCH_ERROR_OVERSTRESS = 1
	PUNCH_ERROR_NOT_CHECKED_1 = 2
	PUNCH_ERROR_NOT_CHECKED_2 = 4
	PUNCH_ERROR_NOT_CHECKED_3 = 8
	PUNCH_ERROR_NOT_CHECKED_4 = 16
End Enum

<System.Runtime.InteropServices.ComVisible(True)> _
Public Enum PunchAPICheckWarning
	''' <summary>
	''' These are also single bits, so both warnings together are 1 Or 2 = 3.
	''' </summary>
	PUNCH_WARNING_CHORD_AND_BRACE_PARALLEL = 1
	PUNCH_WARNING_RATIO2_NOT_CHECKED = 2
End Enum

''' <summary>
''' This is a rebar entry: a BSTR label, a VariantBool flag, and two Doubles.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure REBARARRAY
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
		Dim name As String 'label
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim alive As Boolean
	Dim area As Double
	Dim diameter As Double
End Structure

''' <summary>
''' These are response plot settings. RESPONSEARRAY has only scalar fields, so a copy, including the
''' one embedded in RSNAMEDSETARRAY.Item, is complete.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure RESPONSEARRAY
	Dim Vector As Integer
	Dim csys As Integer
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim DefaultFreq As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim StructFreq As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim userfreq As Boolean
	Dim AbsType As Integer
	Dim OrdType As Integer
	Dim AbsScale As Integer
	Dim OrdScale As Integer
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim grid As Boolean
	''' <summary>
	''' Widening is a reserved word in Visual Basic, so the brackets are required to use it as a
	''' field name.
	''' </summary>
	Dim [Widening] As Double
	Dim ScaleFactor As Double
End Structure

''' <summary>
''' This is a named set that holds a RESPONSEARRAY by value in Item, plus three count-and-array
''' groups: NumPoints with point, numuserfreq with userfreq and userfreqtype, and numdamping with
''' SDamp.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Structure RSNAMEDSETARRAY
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim alive As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
		Dim name As String
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> _
		Dim Item As RESPONSEARRAY
	Dim nCase As Integer
	Dim NumPoints As Integer
	Dim point() As Integer
	Dim numuserfreq As Integer
	''' <summary>
	''' This userfreq is a Double array and is a different member from the VariantBool userfreq
	''' inside Item.
	''' </summary>
	Dim userfreq() As Double
	Dim userfreqtype() As Integer
	Dim numdamping As Integer
	Dim SDamp() As Double
	Dim selectedtab As Integer
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
		Dim Selected As Boolean
End Structure

End Namespace
