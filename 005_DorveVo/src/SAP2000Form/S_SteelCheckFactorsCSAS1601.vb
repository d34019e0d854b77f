' Holds one frame's CSAS1601 check factors and is embedded by value in S_SteelEnvelopes as
' PMMFactorsCSA. Many field names match the AISC05 structure, but the set and order differ: this
' one adds IsBracedBay, the BraceFacPr fields and the bracing-system flags, for example. The two
' layouts are therefore not interchangeable, and one cannot be copied into the other by position.
' Being COM-visible, its fields marshal in declaration order, with Booleans as two-byte
' VARIANT_BOOL.
Namespace SAP2000Form
' This structure stores the Steel Check CSAS1601 factors values for the PMM Ratios
<System.Runtime.InteropServices.ComVisible(true)> _
Public Structure S_SteelCheckFactorsCSAS1601
	Public Done As Int32
	
	Public SpecialCombo As Int32
	
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public SeismicLoad As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public SeismicSpecial As Boolean
	''' <summary>
	''' The bracing system is recorded as four independent flags rather than one Int32 choice. The
	''' structure itself allows more than one of them to be True at the same time.
	''' </summary>
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public ChevronBracingSystem As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public TensionCompressionBracingSystem As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public TensionOnlyBracingSystem As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public OtherBracingSystem As Boolean
	
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public IsBrace As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public IsBracedFrame As Boolean
	''' <summary>
	''' This flag has no counterpart in the AISC05 structure, so every later field sits at a
	''' different offset than its same-named field there.
	''' </summary>
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public IsBracedBay As Boolean
	Public BraceObj1 As Int32
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public Below1 As Boolean
	Public SinAlpha1 As Double
    Public BraceRy1 As Int32
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public BraceFy1 As Boolean
    Public BraceArea1 As Double
	''' <summary>
	''' This field closes the first brace slot of seven fields. The second slot repeats the same
	''' seven types in the same order, ending with BraceFacPr2.
	''' </summary>
	Public BraceFacPr1 As Double
	Public BraceObj2 As Int32
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public Below2 As Boolean
	Public SinAlpha2 As Double
	Public BraceRy2 As Int32
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public BraceFy2 As Boolean
	Public BraceArea2 As Double
	Public BraceFacPr2 As Double
	Public TowerHeight As Double
	Public NumberOfStories As Int32
	Public StoreyHeight As Double
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public TopStorey As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public NearTopStorey As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public SeismicCodeNeeded As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public IgnoreSeismicCode As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public IgnoreSpecialSeismicLoad As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public IsDoublerPlatePlugWelded As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public WithinLinkBeam As Boolean
	Public LinkLength As Double
	Public BayLength As Double
	Public StoryDrift As Double
	Public LinkBeamRotation As Double
	Public LinkBeamRotationLimit As Double
	Public IeFaSa02 As Double
	Public Omega0 As Double
	Public RD As Double
	Public Ro As Double
	Public Ry As Double
	Public NetAreaRatio As Double
	Public CompactnessAxial As Int32
	Public WebCompactAxial As Int32
	Public FlangeCompactAxial As Int32
	''' <summary>
	''' As in the AISC05 structure, the flexural classification triple (overall, web, flange) is
	''' kept apart from the axial triple above it.
	''' </summary>
	Public compactness As Int32
	Public WebCompact As Int32
	Public FlangeCompact As Int32
	Public Fad As Double
	Public FacPr As Double
	Public nPower As Double
	Public beta As Double
	''' <summary>
	''' Beta and U1 each come in CSS, OMS and LTB variants. U1 is further split into major and minor
	''' axis, which gives six U1 fields, while the plain beta field sits beside its three variants.
	''' </summary>
	Public BetaCSS As Double
	Public BetaOMS As Double
	Public BetaLTB As Double
	Public U1MajorCSS As Double
	Public U1MajorOMS As Double
	Public U1MajorLTB As Double
	Public U1MinorCSS As Double
	Public U1MinorOMS As Double
	Public U1MinorLTB As Double
	
	Public LbMomentRatio As Double
    	' These exist in S_SteelCheckFactors
	Public xBraceLeft As Double
	Public xBraceRight As Double
	
	''' <summary>
	''' The yield reductions are split into area, major and minor entries, so one can change without
	''' touching the others. The section-property reductions below follow the same three-way split.
	''' </summary>
	Public FyReductionArea As Double
	Public FyReductionMajor As Double
	Public FyReductionMinor As Double
	
	Public AreaReduction As Double
	Public IMajorReduction As Double
	Public IMinorReduction As Double
	
	Public bOvertFlange As Double
	Public bOvertWeb As Double
	''' <summary>
	''' This is the last field and, like every flag here, marshals as VARIANT_BOOL. Appending after
	''' it keeps all existing offsets unchanged.
	''' </summary>
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public SpecialBeamResistanceFactor As Boolean

End Structure
End Namespace
