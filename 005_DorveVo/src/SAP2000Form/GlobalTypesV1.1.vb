' Declares the data records of SAP2000Form: section values, load-assembly records (the S_F*Asmbld
' types), display and calculator settings, grid and guide geometry, and cold-formed, concrete and
' fatigue design records. None of the records has methods or checks. Each is a ComVisible
' Structure with all-public fields, so assignment copies scalar and nested-structure fields, while
' array fields still point at the same array. Booleans are marked VariantBool and strings BStr, so
' COM clients see them as VARIANT_BOOL and BSTR values. Several records keep a count next to an
' array, and the code that fills them must ReDim the array and keep the count in step. Option
' Strict Off lets callers assign wider numeric values to these fields through implicit conversion.
Option Strict Off
Option Explicit On


Namespace SAP2000Form
	
	''' <summary>
	''' Holds twelve Double values and no arrays or strings, so a copy is fully independent of its
	''' source. A new instance starts with every value at zero.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_DAREC
		Dim a As Double 'x area
		Dim RJ As Double 'x torsional stiffness F-L^2
		Dim RI33 As Double 'x moment of inertia L^4
		Dim RI22 As Double 'x moment of inertia L^4
		Dim a2 As Double 'y-area
		Dim a3 As Double 'z-area
		Dim SM33 As Double 'x-section modulus
		Dim SM22 As Double 'x-section modulus
		Dim Z33 As Double 'x-plastic section modulus
		Dim Z22 As Double 'x-plastic section modulus
		Dim R33 As Double 'x-section r radius of gyration
		Dim R22 As Double 'x-section r radius of gyration
	End Structure
	
	''' <summary>
	''' Has the same two-Double layout as S_FTLoadAsmbld below, but it is a distinct type. A value
	''' of one cannot be assigned to the other without copying T1 and t2 field by field.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_FMatTempAsmbld
		Dim T1 As Double
		Dim t2 As Double
	End Structure
	
	''' <summary>
	''' VB names are case-insensitive, so the lower-case t2 can be read or written as T2 like any
	''' other spelling.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_FTLoadAsmbld
		Dim T1 As Double
		Dim t2 As Double
	End Structure
	
	''' <summary>
	''' curvetype and id are Integers and the other six fields are Doubles. dummy1 and dummy2 are
	''' ordinary fields, so they are copied and marshaled with the rest.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_CurveData
		Dim curvetype As Integer
		Dim id As Integer
		Dim x3 As Double
		Dim y3 As Double
		Dim z3 As Double
		Dim Radius As Double
		Dim dummy1 As Double
		Dim dummy2 As Double
	End Structure
	
	''' <summary>
	''' Hinge and hresult stay Nothing until ReDim, and nothing in the structure ties their lengths
	''' to nhinge. A loop bounded by nhinge is valid only after both arrays have been sized to match
	''' it. Overwrites is a nested structure and is copied by value, unlike the two arrays.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_FrameHingeAssign
		Dim nhinge As Integer
		Dim Hinge() As S_Hinge
		Dim hresult() As S_FrameHingeResult
		Dim Overwrites As S_HingeOverwrites
	End Structure
	
	''' <summary>
	''' ModelUsingFrames and UseDeformedGeom are marshaled as VARIANT_BOOL, so a COM client sees
	''' True as -1 and False as 0, not the 1 a C-style bool would use.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_CableData
		Dim NumSegs As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim ModelUsingFrames As Boolean
		Dim CableType As Integer
		Dim TensionI As Double
		Dim TensionJ As Double
		Dim HorizTensionComp As Double
		Dim SagMax As Double
		Dim SagLow As Double
		Dim Weight As Double
		Dim ProjectedLoad As Double
		Dim e As Double
		Dim a As Double
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim UseDeformedGeom As Boolean
		Dim UndeformedLength As Double
		Dim UndeformedRelativeLength As Double
	End Structure
	
	''' <summary>
	''' A default instance has LoadExists False and u Nothing. LoadExists is set separately from u,
	''' so code that indexes u must first check that it has been sized.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_FGLoadAsmbld
		Dim u() As Double
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim LoadExists As Boolean
	End Structure
	
	''' <summary>
	''' IdX and IdY start as Nothing in a new instance, which marshals as a null BSTR rather than an
	''' empty string. The X and Y grid type and visibility fields are independent pairs.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_DevelopedLines
		Dim Ordinate As Double
		Dim x As Double
		Dim y As Double
		Dim gsys As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim IdX As String
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim IdY As String
		Dim gPoint As Integer
		Dim BubblesizeX As Double
		Dim BubblesizeY As Double
		Dim type As Integer
		Dim gridtypeX As Integer
		Dim gridtypeY As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim gridvisibleX As Boolean
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim gridvisibleY As Boolean
	End Structure
	
	''' <summary>
	''' Wraps a single open Double array. Copying the structure copies only the array reference, so
	''' writing s(0) through one copy changes what every other copy sees.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_ELEMSTRESS
		Dim s() As Double
	End Structure
	
	''' <summary>
	''' NumberPoints is stored apart from T and V. The two arrays are sized independently, so
	''' keeping both at NumberPoints entries is left to the code that ReDims them.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_CurveM
		Dim NumberPoints As Integer
		Dim T() As Double
		Dim V() As Double
	End Structure
	
	''' <summary>
	''' Tolerances and spacing are Doubles, while the pixel, thickness, margin, zoom, font and
	''' shrink settings are Integers. Under Option Strict Off, a Double stored into one of them is
	''' rounded to the nearest integer with halves going to even: 2.5 becomes 2 and 3.5 becomes 4.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_Dimensions
		Dim LengthTol As Double
		Dim CuttingPlaneTol As Double
		Dim WorldSpacing As Double
		Dim NudgeValue As Double
		Dim PixelClickSize As Integer
		Dim PixelSnapSize As Integer
		Dim ScrLinThk As Integer
		Dim PrtLinThk As Integer
		Dim PanMargin As Integer
		Dim ZoomStep As Integer
		Dim MaxFont As Integer
		Dim MinFont As Integer
		Dim ShrinkFact As Integer
		Dim AutoMeshTolerance As Double
		Dim TextFileMaxChar As Integer
	End Structure
	
	''' <summary>
	''' Has 35 Integer fields followed by five Doubles (ColorDarkness and four transparencies). No
	''' range is enforced on any of them, so any 32-bit value can be stored in a color field.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_Colors
		Dim BackGround As Integer
		Dim BackGroundLowerLeft As Integer
		Dim BackGroundLowerRight As Integer
		Dim BackGroundUpperRight As Integer
		Dim Points As Integer
		Dim LinesFrame As Integer
		Dim LinesFrameDistLoad As Integer
		Dim LinesCable As Integer
		Dim LinesTendon As Integer
		Dim AreaFillsPos As Integer
		Dim AreaFillsNeg As Integer
		Dim AreaFillsSide As Integer
		Dim AreaEdges As Integer
		Dim SolidFills As Integer
		Dim SolidFace2 As Integer
		Dim SolidFace3 As Integer
		Dim SolidFace4 As Integer
		Dim SolidFace5 As Integer
		Dim SolidFace6 As Integer
		Dim SolidEdges As Integer
		Dim NLLinks As Integer
		Dim Springs As Integer
		Dim Restraints As Integer
		Dim releases As Integer
		Dim Axes As Integer
		Dim DiagramFillPlus As Integer
		Dim DiagramFillMinus As Integer
		Dim DiagramFillRangeP As Integer
		Dim DiagramFillRangeM As Integer
		Dim ShadowLines As Integer
		Dim Texts As Integer
		Dim Guidelines As Integer
		Dim Highlight As Integer
		Dim Selection As Integer
		Dim WorkingPlaneFloor As Integer
		Dim ColorDarkness As Double
		Dim LineTransparency As Double
		Dim AreaTransparency As Double
		Dim SolidTransparency As Double
		Dim SelectionTransparency As Double
	End Structure
	
	''' <summary>
	''' Keeps the stamp as a single BSTR string rather than a date type. Nothing here parses or
	''' validates its text.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_DateTimeStamp
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim DateTimeStamp As String
	End Structure
	
	''' <summary>
	''' UseSeries is an Integer, not a Boolean. NumberSeriesTerms is kept apart from SeriesParam1
	''' and SeriesParam2, which start as Nothing and are sized independently of each other.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_CreepTimeIntegrationControl
		Dim UseSeries As Integer
		Dim NumberSeriesTerms As Integer
		Dim SeriesParam1() As Double
		Dim SeriesParam2() As Double
	End Structure
	
	''' <summary>
	''' A default instance has nColors 0 and ContourColors Nothing. Reading ContourColors(0) before
	''' a ReDim raises a NullReferenceException whatever nColors holds.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_ContourColors
		Dim nColors As Integer
		Dim Transparency As Double
		Dim ContourColors() As Integer
	End Structure
	
	''' <summary>
	''' Copies of this structure share the point array through its reference, so an element changed
	''' through one copy is seen through all of them. NumberPoints is kept in step with the array
	''' only by the code that writes both.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_CalculatorTendon
		Dim NumberPoints As Integer
		Dim point() As S_TendonPoint
	End Structure
	
	''' <summary>
	''' id is declared Public and the other fields with Dim. Inside a Structure both mean public, so
	''' every field here is equally reachable by VB callers and COM clients.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_GUIDE
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Public id As String
		Dim GuideNo As Integer
		Dim GuideDir As Integer
		Dim Ordinate As Double
		Dim xa As Double
		Dim ya As Double
		Dim xb As Double
		Dim yb As Double
		Dim xc As Double
		Dim yc As Double
		Dim ltype As Integer
		Dim type As Integer
		Dim color As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim ColorByUser As Boolean
		Dim BubbleSize As Double
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim BubbleSwitch As Boolean
		Dim ZTop As Integer
		Dim ZBot As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Visible As Boolean
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Selected As Boolean
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
	End Structure
	
	''' <summary>
	''' The two memory slots and CalculatorDecimals are BSTR strings, while CalculatorFormat,
	''' CalculatorThousands and CalculatorInDegrees are Integers rather than Booleans. The four
	''' flags after them are VARIANT_BOOL.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_CalculatorData
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim Memory1 As String
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim Memory2 As String
		Dim CalculatorFormat As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim CalculatorDecimals As String
		Dim CalculatorThousands As Integer
		Dim CalculatorInDegrees As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim CalculatorDefaultsSaved As Boolean
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim FormatShowing As Boolean
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim FunctionShowing As Boolean
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim MemoryShowing As Boolean
	End Structure
	
	''' <summary>
	''' Holds thirteen independent Integer settings with no range check, so a negative value can be
	''' stored as readily as a positive one.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_DecimalPoint
		Dim Displacements As Integer
		Dim Rotations As Integer
		Dim Forces As Integer
		Dim Moments As Integer
		Dim ForcesPerLength As Integer
		Dim MomentsPerLength As Integer
		Dim Stresses As Integer
		Dim Lengths As Integer
		Dim Props As Integer
		Dim RebarAreas As Integer
		Dim DimensionLinesType As Integer
		Dim DimensionLines As Integer
        Dim Ratio As Integer
	End Structure
	
	''' <summary>
	''' Holds two Integer arrays and two Double arrays, each sized separately. A structure copy
	''' shares all four arrays but copies the two force ratios and the three Integer codes.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_FrameHingeResult
		Dim kloading() As Integer
		Dim isegment() As Integer
		Dim deformax() As Double
		Dim deformin() As Double
		Dim ForceRatioMax As Double
		Dim ForceRatioMin As Double
		Dim failed As Integer
		Dim hstate As Integer
		Dim colorcode As Integer
	End Structure
	
	''' <summary>
	''' s is an Integer, while x, y, Rotation and the yield and cover-plate values are Doubles. The
	''' two mirror flags use Public, which means the same as Dim here, and are marshaled as
	''' VARIANT_BOOL.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_BuiltUpItem
		Dim type As Integer
		Dim s As Integer
		Dim FyTopFlange As Double
		Dim FyWeb As Double
		Dim FyBotFlange As Double
		Dim CoverPlateThickness As Double
		Dim CoverPlateWidth As Double
		Dim CoverPlateMIndex As Integer
		Dim x As Double
		Dim y As Double
		Dim Rotation As Double
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public mirrorabout2 As Boolean
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public mirrorabout3 As Boolean
	End Structure
	
	''' <summary>
	''' nLoads, LoadExists and load are set independently, so nothing here prevents LoadExists True
	''' with nLoads 0. Each element of load carries its own loada and loadb arrays, which gives two
	''' levels of arrays to size before use.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_FDLoadAsmbld
		Dim nLoads As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public LoadExists As Boolean
		Dim load() As S_FDLoadAsmbldLoad
	End Structure
	
	''' <summary>
	''' loada and loadb are separate arrays. Every element placed in an S_FDLoadAsmbld.load array
	''' needs its own ReDim of both before they can be indexed.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_FDLoadAsmbldLoad
		Dim RDA As Double
		Dim RDB As Double
		Dim loada() As Double
		Dim loadb() As Double
	End Structure
	
	''' <summary>
	''' Uses the same count, flag and array layout as S_FDLoadAsmbld, but each element holds one RD
	''' and one load array instead of two of each.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_FCLoadAsmbld
		Dim nLoads As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public LoadExists As Boolean
		Dim load() As S_FCLoadAsmbldLoad
	End Structure
	
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_FCLoadAsmbldLoad
		Dim RD As Double
		Dim load() As Double
	End Structure
	
	''' <summary>
	''' alive and ToBeDesigned are VARIANT_BOOL, bar counts and sizes are Integers, and covers and
	''' corner areas are Doubles. No field links NumberBars to NumberCBars, NumberR3Bars or
	''' NumberR2Bars, so any relation between them is kept by the code that writes them.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_CP
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
		Dim MindexRebar As Integer
		Dim MindexRebarShear As Integer
		Dim type As Integer
		Dim CoverTop As Double
		Dim CoverBot As Double
		Dim TopLeftArea As Double
		Dim BotLeftArea As Double
		Dim TopRightArea As Double
		Dim BotRightArea As Double
		Dim Pattern As Integer
		Dim lateral As Integer
		Dim Cover As Double
		Dim NumberCBars As Integer
		Dim NumberR3Bars As Integer
		Dim NumberR2Bars As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim ToBeDesigned As Boolean
		Dim RebarSize As Integer
		Dim TieSize As Integer
		Dim TieSpacingLongit As Double
		Dim Number2DirTieBars As Integer
		Dim Number3DirTieBars As Integer
		Dim NumberBars As Integer
	End Structure
	
	''' <summary>
	''' Done is an Integer rather than a Boolean and comes first, as in the other S_ColdFormedCheck
	''' records. A new instance starts with Done at 0 and every Double at 0. MnYieldMajor,
	''' MnYieldMinor, MnLTBMajor and MnLTBMinor also exist in S_ColdFormedData as separate fields.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_ColdFormedCheckAllowables
		Dim Done As Integer
		Dim a11 As Double
		Dim Bminor As Double
		Dim Bmajor As Double
		Dim FPEminor As Double
		Dim FPEmajor As Double
		Dim fac As Double
		Dim Fat As Double
		Dim fac0 As Double
		Dim MnYieldMajor As Double
		Dim MnYieldMinor As Double
		Dim MnLTBMajor As Double
		Dim MnLTBMinor As Double
		Dim FBmajor As Double
		Dim FBminor As Double
		Dim FBmajort As Double
		Dim FBminort As Double
		Dim FBmajor0 As Double
		Dim FBminor0 As Double
		Dim Phic As Double
		Dim PHIT As Double
		Dim phivMajor As Double
		Dim phivMinor As Double
		Dim phibMajor As Double
		Dim phibMinor As Double
		Dim phibyMajor As Double
		Dim phibyMinor As Double
		Dim Omegac As Double
		Dim Omegat As Double
		Dim OmegaVMajor As Double
		Dim OmegaVMinor As Double
		Dim OmegaBMajor As Double
		Dim OmegaBMinor As Double
		Dim OmegaByMajor As Double
		Dim OmegaByMinor As Double
	End Structure
	
	''' <summary>
	''' The same eleven factor names (CM, Ctf, CB, xk, xl, Alpha) also appear in S_ColdFormedData as
	''' separate fields. Nothing keeps the two sets in step, so moving values between them is a
	''' field-by-field copy.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_ColdFormedCheckFactors
		Dim Done As Integer
		Dim CMminor As Double
		Dim CMmajor As Double
		Dim CtfMinor As Double
		Dim CtfMajor As Double
		Dim CB As Double
		Dim xkminor As Double
		Dim xkmajor As Double
		Dim xlminor As Double
		Dim xlmajor As Double
		Dim AlphaMinor As Double
		Dim AlphaMajor As Double
	End Structure
	
	''' <summary>
	''' Holds Done and nine Doubles, with no arrays or strings, so a copy is fully independent.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_ColdFormedCheckForces
		Dim Done As Integer
		Dim xp As Double
		Dim XMminor As Double
		Dim XMmajor As Double
		Dim XVmajor As Double
		Dim XVminor As Double
		Dim XTorsion As Double
		Dim zp As Double
		Dim ZMminor As Double
		Dim ZMmajor As Double
	End Structure
	
	''' <summary>
	''' Holds only Done and the Double majoralpha. It exists as its own record so
	''' S_ColdFormedEnvelopes can nest it as GeomTransformation.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_ColdFormedCheckGeomTransformation
		Dim Done As Integer
		Dim majoralpha As Double
	End Structure
	
	''' <summary>
	''' Ifail, Warning and Failure are separate Integers, and IsSpecialCombo is a VARIANT_BOOL. LEQ
	''' is the only string in the cold-formed check records and starts as Nothing.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_ColdFormedCheckPMMRatio
		Dim Done As Integer
		Dim Ifail As Integer
		Dim ICOM As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim IsSpecialCombo As Boolean
		Dim ratio As Double
		Dim Loc As Double
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim LEQ As String
		Dim CT As Integer
		Dim RatioAxial As Double
		Dim RatioMajor As Double
		Dim RatioMinor As Double
		Dim Warning As Integer
		Dim Failure As Integer
	End Structure
	
	''' <summary>
	''' S_ColdFormedEnvelopes uses this one type for both VRatioMajor and VRatioMinor, so the two
	''' shear results are told apart only by which field holds them.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_ColdFormedCheckShearRatio
		Dim Done As Integer
		Dim ratio As Double
		Dim Loc As Double
		Dim V As Double
		Dim Fv As Double
		Dim ForceV As Double
		Dim ForceT As Double
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim IsSpecialCombo As Boolean
		Dim Warning As Integer
		Dim Failure As Integer
	End Structure
	
	''' <summary>
	''' Fail is an Integer here, whereas S_FatigueAPICheckSummary.Fail is a Boolean. Code that
	''' handles both summaries must treat Fail differently: any nonzero Integer converts to True.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_ColdFormedCheckSummary
		Dim Done As Integer
		Dim Fail As Integer
		Dim ratio As Double
		Dim RatioType As Integer
		Dim Combo As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim IsSpecialCombo As Boolean
		Dim Loc As Double
		Dim Warning As Integer
		Dim Failure As Integer
	End Structure
	
	''' <summary>
	''' Besides the factor and Mn fields it shares by name with the check records, it holds five
	''' relative and five absolute deflection limits (DL, SL, LL, TL, TLMC). S_ColdFormedPreferences
	''' holds the same ten names as separate fields.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_ColdFormedData
		Dim LineObjectID As Integer
		Dim optifact As Double
		Dim sdesign As Integer
		Dim IFT As Integer
		Dim RelativeDeflection As Integer
		Dim DLDeflectionLimit As Double
		Dim SLDeflectionLimit As Double
		Dim LLDeflectionLimit As Double
		Dim TLDeflectionLimit As Double
		Dim TLMCDeflectionLimit As Double
		Dim DLDeflectionLimitAbs As Double
		Dim SLDeflectionLimitAbs As Double
		Dim LLDeflectionLimitAbs As Double
		Dim TLDeflectionLimitAbs As Double
		Dim TLMCDeflectionLimitAbs As Double
		Dim CalculateCamber As Integer
		Dim SpecifiedCamber As Double
		Dim llrf As Double
		Dim xlmajor As Double
		Dim xlminor As Double
		Dim xkmajor As Double
		Dim xkminor As Double
		Dim CMmajor As Double
		Dim CMminor As Double
		Dim CtfMajor As Double
		Dim CtfMinor As Double
		Dim CB As Double
		Dim AlphaMinor As Double
		Dim AlphaMajor As Double
		Dim ThroughFastenedToDeck As Integer
		Dim FastenerEccentricity As Double
		Dim HoleDiaTopFlange As Double
		Dim HoleDiaBotFlange As Double
		Dim HoleDiaWeb As Double
		Dim NetAreaRatio As Double
		Dim fy As Double
		Dim Pnc As Double
		Dim Pnt As Double
		Dim MnYieldMajor As Double
		Dim MnYieldMinor As Double
		Dim MnLTBMajor As Double
		Dim MnLTBMinor As Double
		Dim VnMajor As Double
		Dim VnMinor As Double
	End Structure
	
	''' <summary>
	''' Nests the summary, PMM, geometry and shear records by value, so assigning one
	''' S_ColdFormedEnvelopes to another copies all of them. Each shear result sits right after its
	''' own LCV field.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_ColdFormedEnvelopes
		Dim Done As Integer
		Dim color As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim ColdFormedCheckSummary As S_ColdFormedCheckSummary
		Dim sdesign As Integer
		Dim IFT As Integer
		Dim llrf As Double
		Dim fy As Double
		Dim e As Double
		Dim HEQFactor As Double
		Dim LCPMM As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim PMMRatio As S_ColdFormedCheckPMMRatio
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim PMMAllowables As S_ColdFormedCheckAllowables
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim PMMFactors As S_ColdFormedCheckFactors
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim PMMForces As S_ColdFormedCheckForces
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim GeomTransformation As S_ColdFormedCheckGeomTransformation
		Dim LCVmajor As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim VRatioMajor As S_ColdFormedCheckShearRatio
		Dim LCVminor As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim VRatioMinor As S_ColdFormedCheckShearRatio
		''' <summary>
		''' There are four RatioCheck fields, for DL, SL, LL and TL. TLMC appears only among the
		''' ratio, loc and LC fields that follow.
		''' </summary>
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim CheckDLDeflection As RatioCheck
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim CheckSLDeflection As RatioCheck
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim CheckLLDeflection As RatioCheck
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim CheckTLDeflection As RatioCheck
		''' <summary>
		''' The loc fields below are Integers, while Loc inside the nested PMM and shear records is
		''' a Double.
		''' </summary>
		Dim DLDeflectionRatio As Double
		Dim SLDeflectionRatio As Double
		Dim LLDeflectionRatio As Double
		Dim TLDeflectionRatio As Double
		Dim TLMCDeflectionRatio As Double
		Dim DLloc As Integer
		Dim SLloc As Integer
		Dim LLloc As Integer
		Dim TLloc As Integer
		Dim TLMCloc As Integer
		Dim LCdl As Integer
		Dim LCsl As Integer
		Dim LCll As Integer
		Dim LCtl As Integer
		Dim LCtlmc As Integer
	End Structure
	
	''' <summary>
	''' Code is the only string. The Omega and phi values here have different names from those in
	''' S_ColdFormedCheckAllowables (OmegaBs here, OmegaBMajor there), so no value carries over
	''' between the two by name.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_ColdFormedPreferences
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim Code As String
		Dim THDesign As Integer
		Dim RSDesign As Integer
		Dim MLDesign As Integer
		Dim IFT As Integer
		Dim OmegaBs As Double
		Dim OmegaBus As Double
		Dim OmegaBltb As Double
		Dim OmegaVs As Double
		Dim OmegaVns As Double
		Dim Omegat As Double
		Dim Omegac As Double
		Dim phiBs As Double
		Dim phiBus As Double
		Dim phiBltb As Double
		Dim phiVs As Double
		Dim phiVns As Double
		Dim PHIT As Double
		Dim Phic As Double
		Dim ConsiderDeflection As Integer
		Dim RelativeDeflection As Integer
		Dim DLDeflectionLimit As Double
		Dim SLDeflectionLimit As Double
		Dim LLDeflectionLimit As Double
		Dim TLDeflectionLimit As Double
		Dim TLMCDeflectionLimit As Double
		Dim DLDeflectionLimitAbs As Double
		Dim SLDeflectionLimitAbs As Double
		Dim LLDeflectionLimitAbs As Double
		Dim TLDeflectionLimitAbs As Double
		Dim TLMCDeflectionLimitAbs As Double
		Dim CalculateCamber As Integer
		Dim PercentCamberWDL As Double
		Dim CamberIgnoreLimit As Double
		Dim CamberAbsMaxLimit As Double
		Dim CamberRelMaxLimit As Double
		Dim CamberInterval As Double
		Dim CamberRoundDown As Integer
		Dim Patternllrf As Double
		Dim MaxIteration As Integer
		Dim SRLimit As Double
	End Structure
	
	''' <summary>
	''' dist is followed by three independent VARIANT_BOOL flags, so one station can have several of
	''' them True at once.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_CompositeCheckStation
		Dim dist As Double
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim BracePoint As Boolean
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim PointLoad As Boolean
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim MaxMoment As Boolean
	End Structure
	
	''' <summary>
	''' Integer selectors and flags are followed by Doubles. TopLeftArea through BotRightArea repeat
	''' the four corner-area names of S_CP but are held separately.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_ConcreteData
		Dim LineObjectID As Integer
		Dim sdesign As Integer
		Dim IFT As Integer
		Dim TransferFrame As Integer
		Dim CornerColumn As Integer
		Dim RelColumnLocation As Integer
		Dim llrf As Double
		Dim xlmajor As Double
		Dim xlminor As Double
		Dim xkmajor As Double
		Dim xkminor As Double
		Dim CMmajor As Double
		Dim CMminor As Double
		Dim DBmajor As Double
		Dim DBminor As Double
		Dim DSmajor As Double
		Dim DSminor As Double
		Dim TorsionMF As Double
		Dim TorsionZeta As Double
		Dim TorsionCover As Double
		Dim TopLeftArea As Double
		Dim BotLeftArea As Double
		Dim TopRightArea As Double
		Dim BotRightArea As Double
		Dim xkmajorGrav As Double
		Dim xkminorGrav As Double
		Dim BeamGravityNegMomentRedFactor As Double
		Dim DualSystemSMF As Double
		Dim mmf As Double
		Dim smf As Double
		Dim afmf As Double
		Dim nbccRd As Double
		Dim nbccRo As Double
		Dim MaxAggregateSize As Double
		Dim HEQFactor As Double
	End Structure
	
	''' <summary>
	''' Each check group repeats the same pattern: a status field, Error and Warning Integers, a
	''' location or combo field and an IsSpecialCombo VARIANT_BOOL, then its result Doubles. The
	''' location fields are not all one type: LA, LT, lb and LV are Integers, while LCompRatio,
	''' LVmajor, LVminor, LCJSRatioMajor and LCJSRatioMinor are Doubles.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_ConcreteEnvelope
		Dim Ifail As Integer
		Dim ErrorSummary As Integer
		Dim WarningSummary As Integer
		Dim Done As Integer
		Dim color As Integer
		Dim dis As Double
		Dim IERA As Integer
		Dim ErrorArea As Integer
		Dim WarningArea As Integer
		Dim LA As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim IsSpecialComboA As Boolean
		Dim Asmin As Double
		Dim AA As Double
		Dim AP As Double
		Dim SR As Double
		Dim IERAxialCompRatio As Integer
		Dim ErrorAxialCompRatio As Integer
		Dim WarningAxialCompRatio As Integer
		Dim LCompRatio As Double
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim IsSpecialComboAxialCompRatio As Boolean
		Dim AxialCompRatio As Double
		Dim MaxAxialCompRatio As Double
		Dim IERVmajor As Integer
		Dim ErrorVmajor As Integer
		Dim WarningVmajor As Integer
		Dim LVmajor As Double
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim IsSpecialComboVmajor As Boolean
		Dim LambdaChineseMajor As Double
		Dim LambdavRatioMajor As Double
		Dim RhovminRatioMajor As Double
		Dim AVminMajor As Double
		Dim AVmajor As Double
		Dim IERVminor As Integer
		Dim ErrorVminor As Integer
		Dim WarningVminor As Integer
		Dim LVminor As Double
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim IsSpecialComboVminor As Boolean
		Dim LambdaChineseMinor As Double
		Dim LambdavRatioMinor As Double
		Dim RhovminRatioMinor As Double
		Dim AvminMinor As Double
		Dim AVminor As Double
		''' <summary>
		''' The Done fields for the BCC, JS and torsion groups are VARIANT_BOOL, unlike the Integer
		''' Done near the top of this record.
		''' </summary>
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim DoneBCCRatioMajor As Boolean
		Dim IerBCCRatioMajor As Integer
		Dim ErrorBCCRatioMajor As Integer
		Dim WarningBCCRatioMajor As Integer
		Dim LCBCCRatioMajor As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim IsSpecialComboBCCRatioMajor As Boolean
		Dim EnvBCCRatioMajor As Double
		Dim EnvCBCRatioMajor As Double
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim DoneBCCRatioMinor As Boolean
		Dim IerBCCRatioMinor As Integer
		Dim ErrorBCCRatioMinor As Integer
		Dim WarningBCCRatioMinor As Integer
		Dim LCBCCRatioMinor As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim IsSpecialComboBCCRatioMinor As Boolean
		Dim EnvBCCRatioMinor As Double
		Dim EnvCBCRatioMinor As Double
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim DoneJSmajor As Boolean
		Dim IERJSRatioMajor As Integer
		Dim ErrorJSmajor As Integer
		Dim WarningJSmajor As Integer
		Dim LCJSRatioMajor As Double
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim IsSpecialComboJSmajor As Boolean
		Dim JSAvMajor As Double
		Dim JSRatioMajor As Double
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim DoneJSminor As Boolean
		Dim IERJSRatioMinor As Integer
		Dim ErrorJSminor As Integer
		Dim WarningJSminor As Integer
		Dim LCJSRatioMinor As Double
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim IsSpecialComboJSminor As Boolean
		Dim JSAvMinor As Double
		Dim JSRatioMinor As Double
		Dim IERT As Integer
		Dim ErrorBeamTopSteel As Integer
		Dim WarningBeamTopSteel As Integer
		Dim LT As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim IsSpecialComboAsTop As Boolean
		Dim AsminT As Double
		Dim at As Double
		Dim IERB As Integer
		Dim ErrorBeamBottomSteel As Integer
		Dim WarningBeamBottomSteel As Integer
		Dim lb As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim IsSpecialComboAsBottom As Boolean
		Dim AsminB As Double
		Dim ab As Double
		Dim IERV As Integer
		Dim ErrorBeamV As Integer
		Dim WarningBeamV As Integer
		Dim LV As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim IsSpecialComboV As Boolean
		Dim LambdaChinese As Double
		Dim LambdavRatio As Double
		Dim RhovminRatio As Double
		Dim Avmin As Double
		Dim av As Double
		''' <summary>
		''' The torsion group has two location Integers and two IsSpecialCombo flags where the other
		''' groups have one of each.
		''' </summary>
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim DoneTorsion As Boolean
		Dim IERTorsion As Integer
		Dim ErrorTorsion As Integer
		Dim WarningTorsion As Integer
		Dim LtTorsion As Integer
		Dim LlTorsion As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim IsSpecialComboTt As Boolean
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim IsSpecialComboTl As Boolean
		Dim AstTorsion As Double
		Dim AslTorsion As Double
	End Structure
	
	''' <summary>
	''' Done is a Short here, unlike the Integer Done in S_ConcreteEnvelope, so it cannot hold a
	''' value outside -32768 to 32767.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_ConcreteEnvelopes
		Dim Done As Short
		Dim ErrorSummary As Integer
		Dim WarningSummary As Integer
		Dim color As Integer
		Dim nsecs As Integer
		''' <summary>
		''' Nothing ties env's length to nsecs. Each element is a structure held in the array slot,
		''' so changing a local copy of env(i) leaves env unchanged until the copy is written back.
		''' </summary>
		Dim env() As S_ConcreteEnvelope
		Dim McapPosI As Double
		Dim McapNegI As Double
		Dim McapPosJ As Double
		Dim McapNegJ As Double
		Dim McapPosZenleLix As Double
		Dim McapNegZenleLix As Double
		Dim McapPosCsJ As Double
		Dim McapNegCsJ As Double
		Dim TcapPosI As Double
		Dim TcapNegI As Double
		Dim TcapPosJ As Double
		Dim TcapNegJ As Double
		Dim TcapPosZenleLix As Double
		Dim TcapNegZenleLix As Double
		Dim TcapPosCsJ As Double
		Dim TcapNegCsJ As Double
		Dim AsTopCsL As Double
		Dim AsTopCsR As Double
		Dim AsBotCsL As Double
		Dim AsBotCsR As Double
	End Structure
	
	''' <summary>
	''' Fail is a VARIANT_BOOL here, not an Integer. LEQ is a BSTR that starts as Nothing.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_FatigueAPICheckSummary
		Dim Done As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Fail As Boolean
		Dim ratio As Double
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim LEQ As String
		Dim Combo As Integer
		Dim chord As Integer
		Dim Brace As Integer
		Dim Warning As Integer
		Dim Failure As Integer
	End Structure
	
	''' <summary>
	''' The point-level DontDoFatigueCheck and the one in each S_FatigueAPILineObject are separate
	''' fields, so one can be True while the other is False. numberLines is kept in step with
	''' LineObj only by the code that sizes it.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_FatigueAPIData
		Dim PointObjectID As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim DontDoFatigueCheck As Boolean
		Dim numberLines As Integer
		Dim LineObj() As S_FatigueAPILineObject
	End Structure
	
	''' <summary>
	''' Nests the check summary by value, so copying an envelope copies Fail, ratio and the other
	''' summary fields with it.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_FatigueAPIEnvelopes
		Dim Done As Integer
		Dim color As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim FatigueAPICheckSummary As S_FatigueAPICheckSummary
	End Structure
	
	''' <summary>
	''' classification is a BSTR, and the three flags are VARIANT_BOOL. gap, Angle, the five SCF
	''' values and ratio are plain Doubles with no range enforced.
	''' </summary>
	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_FatigueAPILineObject
		Dim LineObjectID As Integer
		Dim RD As Double
		Dim LineType As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim classification As String
		Dim sdesign As Integer
		Dim gap As Double
		Dim Angle As Double
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim AngleIsUserDefined As Boolean
		Dim SCFax As Double
		Dim SCFaxc As Double
		Dim SCFaxs As Double
		Dim SCFipb As Double
		Dim SCFopb As Double
		Dim ratio As Double
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim IsAtWaterline As Boolean
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim DontDoFatigueCheck As Boolean
	End Structure
	
End Namespace
