Namespace SAP2000Form
' This structure stores all the Steel Check API values for Pipe Members for a given frame
<System.Runtime.InteropServices.ComVisible(true)> _
Public Structure S_SteelCheckPipeAPI

	''' <summary>
	''' Fields are laid out in declared order for COM; add new ones after ApiFx.
	''' </summary>
	Public Done As Int32

	''' <summary>
	''' Keep the sign convention stated below when filling pressure, since its sign changes the
	''' yield criteria.
	''' </summary>
	Public pressure As Double
	
		' Internal pressure (>0 increases yield criteria)
	Public ApiShoop As Double
		' Longitudinal stress
	Public ApiFhc As Double
		' Hoop stress due to Compression
	Public ApiFhe As Double
		' Hoop stress due to Bending
	Public ApiFxe As Double
		' Euler flexural buckling stress
	Public ApiFxc As Double
		' local buckling stress
	Public ApiA As Double
		' Factor
	Public ApiB As Double
		' Factor
	Public ApiEta As Double
		' Factor
	Public ApiFx As Double
	
		' Flexural stress for local buckling analysis
		
End Structure
End Namespace
