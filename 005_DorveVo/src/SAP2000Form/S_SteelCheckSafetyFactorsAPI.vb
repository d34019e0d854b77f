Namespace SAP2000Form
' This structure stores the Steel Check flexural buckling factor Cc for the PMM Ratios
<System.Runtime.InteropServices.ComVisible(true)> _
Public Structure S_SteelCheckSafetyFactorsAPI
	''' <summary>
	''' All five phi factors are 0 in a new instance, so each must be set before the record is read.
	''' </summary>
	Public Done As Int32
	
	Public phib As Double
	
		' Safety Factors
	Public Phic As Double
	
		' Safety Factors
	Public PHIT As Double
	Public PHIV As Double
    Public Phih As Double
		' Safety Factors
End Structure
End Namespace
