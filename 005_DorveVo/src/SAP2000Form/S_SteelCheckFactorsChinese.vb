' Holds one frame's Chinese-code check factors and is embedded by value in S_SteelEnvelopes as
' PMMFactorsChinese. Most quantities come as Major/Minor pairs, one field per bending axis.
' Several names (KLoverRLimitC, BetatMajor, EtaChina, phibMajor, GammaMajor and others) also
' appear with the same Double type in S_SteelData. Being COM-visible, its fields marshal in
' declaration order, with Booleans as two-byte VARIANT_BOOL.
Namespace SAP2000Form
' This structure stores the Steel Check factors values for the PMM Ratios
<System.Runtime.InteropServices.ComVisible(true)> _
Public Structure S_SteelCheckFactorsChinese
	Public Done As Int32
	
	' These exist in S_SteelCheckFactors
	Public ox1 As Double
	Public ox2 As Double
	Public ox3 As Double
	''' <summary>
	''' The three ox and three Mx fields here match the first three of the six ox and mx fields
	''' declared in S_SteelCheckPMMRatio.
	''' </summary>
	Public Mx1 As Double
	Public mx2 As Double
	Public mx3 As Double
	
	Public SpecialCombo As Int32
	
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public SeismicLoad As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public SeismicSpecial As Boolean
	
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public IsBrace As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public IsBracedFrame As Boolean
	
	''' <summary>
	''' Declared as Int32, unlike the Double factors that follow, so it holds only whole-number
	''' values.
	''' </summary>
	Public SeismicIntensity As Int32
	Public ImportanceFactor As Double
	Public SeismicMF As Double
	Public DualSystemSMF As Double
	Public StrengthRegulatoryFactor As Double
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public RelativelyTallBuilding As Boolean
	''' <summary>
	''' This field and the three flags below are Boolean here, but S_SteelData declares
	''' TransferColumn, Rolled, GasCut and PinConnected as Int32. Moving a value between the two
	''' structures needs an explicit conversion.
	''' </summary>
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public TransferColumn As Boolean
	Public Gamma_0 As Double
	Public Gamma_RE As Double
	
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public Rolled As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public GasCut As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public PinConnected As Boolean
		
	Public NetAreaRatio As Double
	
	''' <summary>
	''' Each axis has an Int32 type followed by three Double alpha values, kept in matching Major
	''' and Minor groups.
	''' </summary>
	Public TypeMajor As Int32
	Public TypeMinor As Int32
	Public Alpha1Major As Double
	Public Alpha2Major As Double
	Public Alpha3Major As Double
	Public Alpha1Minor As Double
	Public Alpha2Minor As Double
	Public Alpha3Minor As Double
	Public LambdaMajor As Double
	Public LambdaMinor As Double
	Public LambdanMajor As Double
	Public LambdanMinor As Double
	''' <summary>
	''' The compression limit and tension limit are separate fields and are also declared with the
	''' same names in S_SteelData.
	''' </summary>
	Public KLoverRLimitC As Double
	Public LoverRLimitT As Double
	Public PhiMajor As Double
	Public PhiMinor As Double
	Public PsiMajor As Double
	Public PsiMinor As Double
	Public EulerNMajor As Double
	Public EulerNMinor As Double
	Public GammaMajor As Double
	Public GammaMinor As Double
	Public BetamMajor As Double
	Public BetamMinor As Double
	Public BetatMajor As Double
	Public BetatMinor As Double
	Public EtaChina As Double
	Public phibMajor As Double
	Public phibMinor As Double
End Structure
End Namespace
