Namespace SAP2000Form
'This Structure stores calculated values for envelope output of values along a frame member
<System.Runtime.InteropServices.ComVisible(true)> _
Public Structure S_SteelEnvelopes
	''' <summary>
	''' Assigning an envelope copies every nested structure by value. The arrays inside the shear
	''' records are still shared between the copies.
	''' </summary>
	Public Done As Int32 ' flag to determine if frame height ratio (and color) is to be displayed
	''' <summary>
	''' color is an Int32, the same type as RatioColors, NonSteelColor and NotCalcColor in
	''' S_SteelColors.
	''' </summary>
	Public color As Int32 ' color corresponding to max ratio at this frame
	''' <summary>
	''' Reading this field gives a copy. Changes made to that copy do not reach the stored summary
	''' until it is assigned back.
	''' </summary>
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public SteelCheckSummary As S_SteelCheckSummary
        ' Design parameters
		Public sdesign As Int32
		' Design code
		Public IFT As Int32
		' indian/british double flange type
		Public Omega0 As Double
		'Frame system overstrength factor
		Public llrf As Double
		' Live Load Reduction Factor
		Public fy As Double
		' Yield stress of the section
        Public Ry As Double
		'ratio of yield stress to minimum yield stress of the material
        Public e As Double
        ' distance to extreme fiber to neutral axis or the underside of the plate for plate girders or discontinuity regions
		
        ' Pressure Vessel Parameters
        Public HEQFactor As Double
        ' end to end to length of member ratio
        Public pressure As Double
        ' pressure values
		
	' force envelopes
	Public nPMM As Int32
		' Number of stations
	Public LCPMM As Int32
		' Combo for worst PMM ratio at any station
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public PMMRatio As S_SteelCheckPMMRatio
        ' PMM Interaction Ratio
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public PMMFactors As S_SteelCheckFactors
        ' Steel Check  factors
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public PMMFactorsItalian As S_SteelCheckFactorsItalian
        ' Steel Check  factors for italian code
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public PMMFactorsIndian As S_SteelCheckFactorsIndian
        ' Steel Check factors for Indian code
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public PMMFactorsAISC As S_SteelCheckFactorsAISC05
        'Steel Check factors for AISC 341 & 360-05
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public PMMFactorsCSA As S_SteelCheckFactorsCSAS1601
    ''' <summary>
    ''' Every envelope carries all the code-specific factor records at once. Each new set adds to
    ''' the size marshalled for every frame.
    ''' </summary>
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public PMMFactorsChinese As S_SteelCheckFactorsChinese
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public PMMForces As S_SteelCheckForces
        'End Forces for depicting at joints
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public PMMForcesItalian As S_SteelCheckForcesItalian
        'End Forces for depicting at joints
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public PMMAllowables As S_SteelCheckAllowables
        ' Steel Check factors from all DC interaction formulae equations
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public PMMAllowablesChinese As S_SteelCheckAllowablesChinese
        ' Allowables calculated using Chinese code formulae
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public PMMASCEModSectionProp As S_SteelCheckModifiedGeomASCE
        ' Stress using ASCE reductions for single and double angles
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public PMMASCEAngleFlexure As S_SteelCheckFlexureASCE
        ' Flexure stress calculated using ASCE reductions for single and double angles
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public PMMAPIPipe As S_SteelCheckPipeAPI
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public PMMAPISafetyFactors As S_SteelCheckSafetyFactorsAPI
    ''' <summary>
    ''' GeomTransformation holds only majoralpha besides its Done flag.
    ''' </summary>
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public GeomTransformation As S_SteelCheckGeomTransformation
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public StiffnessReduction As S_SteelStiffnessReductionAISC05
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public TorsionCapacity As S_SteelTorsionCapacity
            ' Geometry transformation values (Static and Dynamic) per design code definition
	
	' Major Axis SHEAR envelopes
	Public nVmajor As Int32
		' Number of locations
	Public LCVmajor As Int32
		' Combo for worst shear ratio at any station
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public VRatioMajor As S_SteelCheckShearRatio
    ''' <summary>
    ''' The major axis has ASCE, Chinese and Italian shear records. Only VRatioItalian holds arrays,
    ''' which stay shared when the envelope is copied.
    ''' </summary>
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public VRatioASCEMajor As S_SteelCheckShearASCE
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public VRatioChineseMajor As S_SteelCheckShearRatioChinese
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public VRatioItalian As S_SteelCheckShearItalian
		' Shear Interaction Ratio along Major Axis Section
	
	' Minor Axis SHEAR envelopes
	Public nVminor As Int32
		' Number of locations
	Public LCVminor As Int32
		' Combo for worst shear ratio at any station
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public VRatioMinor As S_SteelCheckShearRatio
    ''' <summary>
    ''' The minor axis repeats the major axis group without an Italian record.
    ''' </summary>
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public VRatioASCEMinor As S_SteelCheckShearASCE
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public VRatioChineseMinor As S_SteelCheckShearRatioChinese
		' Shear Interaction Ratio along Minor Axis Section
		
	' Maximum SHEAR envelopes
	Public nVmax As Int32
		' Number of locations
	Public LCVmax As Int32
		' Combo for worst shear ratio at any station
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public VRatioMax As S_SteelCheckShearIndian
		' Maximum Shear Interaction Ratio 

	' Combined SHEAR envelopes
	Public nVcombined As Int32
		' Number of locations
	Public LCVcombined As Int32
		' Combo for worst shear ratio at any station
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public VRatioCombined As S_SteelCheckShearIndian
		' Combined Shear Interaction Ratio
	' Continuity Plate Thickness Prediction Envelopes
	
	Public LCAcp As Int32
		' Combo for worst required area of continuity plate at any Beam/Column joint
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public AreaCP As S_SteelCheckContinuityPlate
		' Area Continuity plate predictions for display as joint patterns
	
	' Doubler Plate Thickness Prediction Envelopes
	Public LCtdp As Int32
		' Combo for worst required thickness of doubler plate at any Beam/Column joint
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public thickDP As S_SteelCheckDoublerPlate
		' Doubler Plate thickness predictions for display as joint patterns
	
	' Brace Connection to Beam Envelopes
	Public LCBCCRatioMajor As Int32
		'Combo for worst BCCRatio for M3 and V2 at any Beam/Brace-Column connection
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public BCCRatioMajor As S_SteelCheckBCCRatio
		'BCCRatio for M3 and V2 for display as joint pattern
	Public LCBCCRatioMinor As Int32
		'Combo for worst BCCRatio for M2 and V3 at any Beam/Brace-Column connection
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public BCCRatioMinor As S_SteelCheckBCCRatio
		'BCCRatio for M2 and V3 for display as joint pattern
	
	' Major Axis Reaction Envelopes
	Public LCVmajorLeft As Int32
		' Combo for worst left V2 reaction at any Brace connection
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public VRmajorLeft As S_SteelCheckReaction
		' Left Brace major Axis Reaction
	Public LCVmajorRight As Int32
		' Combo for worst right V2 reaction at any Brace connection
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public VRmajorRight As S_SteelCheckReaction
		' Right Brace major Axis Reaction
	' Axial Compression Envelopes
	Public LCAxialCompression As Int32
		' Combo for worst axial compression at any Brace connection
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public AxialCompression As S_SteelCheckReaction
		' Brace Axial Compression value
	' Axial Tension Envelopes
	Public LCAxialTension As Int32
		' Combo for worst axial tension at any Brace connection
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public AxialTension As S_SteelCheckReaction
		' Brace Axial tension value
		
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public CheckDLDeflection As RatioCheck
	''' <summary>
	''' The five deflection kinds each have a check, a ratio, a location and a combo. A new kind
	''' needs an entry in all four groups and matching limits in S_SteelData.
	''' </summary>
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public CheckSLDeflection As RatioCheck
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public CheckLLDeflection As RatioCheck
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public CheckTLDeflection As RatioCheck
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Public CheckTLMCDeflection As RatioCheck
	''' <summary>
	''' The deflection ratios are Doubles, but their locations are Int32, unlike the Double Loc
	''' fields of the ratio records.
	''' </summary>
	Public DLDeflectionRatio As Double
	Public SLDeflectionRatio As Double
	Public LLDeflectionRatio As Double
	Public TLDeflectionRatio As Double
	Public TLMCDeflectionRatio As Double
	Public DLloc As Int32
	Public SLloc As Int32
	Public LLloc As Int32
	Public TLloc As Int32
	Public TLMCloc As Int32
	''' <summary>
	''' LC fields hold combos as Int32 values, while the ratio records name their worst combo by the
	''' LEQ string.
	''' </summary>
	Public LCdl As Int32
	Public LCsl As Int32
	Public LCll As Int32
	Public LCtl As Int32
	Public LCtlmc As Int32
End Structure
End Namespace
