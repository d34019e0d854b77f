Namespace SAP2000Form
' This structure stores the Steel Check Italian factors values for the PMM Ratios
<System.Runtime.InteropServices.ComVisible(true)> _
Public Structure S_SteelCheckFactorsItalian
	Public Done As Int32
	
	'Stores the Italian factors
	Public omega As Double
	Public Omega1 As Double
	''' <summary>
	''' Factor14Applied is the only VARIANT_BOOL here. Moving it changes the offsets of the Double
	''' fields that follow.
	''' </summary>
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public Factor14Applied As Boolean
	Public lateralfactor As Double
	Public alpha As Double
	Public SigmaAdm As Double
End Structure
End Namespace
