' Holds one frame's AISC05 check factors as a flat value structure. S_SteelEnvelopes embeds it by
' value as PMMFactorsAISC, so each envelope carries its own copy. The structure is COM-visible, so
' its fields marshal in declaration order. Booleans cross as two-byte VARIANT_BOOL values (-1
' true, 0 false) rather than four-byte integers. It has no methods, and nothing in it ties one
' field's value to another.
Namespace SAP2000Form
' This structure stores the Steel Check factors values for the PMM Ratios
<System.Runtime.InteropServices.ComVisible(true)> _
Public Structure S_SteelCheckFactorsAISC05
	''' <summary>
	''' Declared as Int32 rather than as a VariantBool flag like the fields below, so it keeps a
	''' four-byte integer slot across COM.
	''' </summary>
	Public Done As Int32
	
	Public SpecialCombo As Int32
	''' <summary>
	''' Each Boolean needs this VariantBool attribute. A Boolean declared without it would marshal
	''' at a different size and shift the offset of every later field for an unmanaged reader.
	''' </summary>
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public SeismicLoad As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public SeismicSpecial As Boolean
	
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public LRFDProcedure As Boolean ' True if LRFD was selected
	
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public chevron As Boolean ' True if AISC 341 chevron for calculating doubler plates
	
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public IsBrace As Boolean
	''' <summary>
	''' These two flags are independent, and nothing in the structure stops both from being True or
	''' both from being False.
	''' </summary>
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public IsBracedFrame As Boolean
	''' <summary>
	''' The fields ending in 1 and those ending in 2 form two slots with the same types in the same
	''' order. A change to one slot should be mirrored in the other so the two stay aligned.
	''' </summary>
	Public BraceObj1 As Int32
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public Below1 As Boolean
	Public SinAlpha1 As Double
	Public BraceRy1 As Int32
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public BraceFy1 As Boolean
	Public BraceArea1 As Double
	Public BraceObj2 As Int32
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public Below2 As Boolean
	Public SinAlpha2 As Double
	Public BraceRy2 As Int32
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public BraceFy2 As Boolean
	Public BraceArea2 As Double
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
	Public Ry As Double
	Public systemR As Double
	Public systemCd As Double
	Public ImportanceFactor As Double
	Public NetAreaRatio As Double
	''' <summary>
	''' Axial results and flexural results are kept as separate Int32 triples (overall, web,
	''' flange), so the two checks can hold different classifications.
	''' </summary>
	Public CompactnessAxial As Int32
	Public WebCompactAxial As Int32
	Public FlangeCompactAxial As Int32
	Public compactness As Int32
	Public WebCompact As Int32
	Public FlangeCompact As Int32
	Public Qa As Double
	Public Qs As Double
	Public SlenderQ As Double
	Public Fcr As Double
	Public alpha As Double
	''' <summary>
	''' Positive and negative values are kept in separate fields here and for y, instead of as one
	''' magnitude.
	''' </summary>
	Public smajorPos As Double
	Public smajorNeg As Double
	Public ypos As Double
	Public yNeg As Double
	Public Alphas As Double
	Public LbMomentRatio As Double
	
    	' These exist in S_SteelCheckFactors
	Public xBraceLeft As Double
	''' <summary>
	''' This is the last field. A new field added after it leaves every existing offset unchanged,
	''' while inserting one earlier moves all the fields that follow.
	''' </summary>
	Public xBraceRight As Double

End Structure
End Namespace
