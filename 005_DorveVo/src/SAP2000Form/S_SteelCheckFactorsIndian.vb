Namespace SAP2000Form
' This structure stores the Steel Check Indian factors values for the PMM Ratios
<System.Runtime.InteropServices.ComVisible(true)> _
Public Structure S_SteelCheckFactorsIndian

	''' <summary>
	''' Apart from Done, every field is a Double, so a new instance starts with all factors at 0.
	''' </summary>
	Public Done As Int32
	
	'Stores the Indian Factors
	Public c1 As Double
	Public c2 As Double
	Public K1 As Double
	Public K2 As Double
	Public coefX As Double
	Public coefY As Double
	Public omegaIndian As Double
	Public psi As Double
	Public powerN As Double
	Public fcb As Double
	Public lateralfactor As Double
End Structure
End Namespace
