Namespace SAP2000Form
'This structure stores the End force values for Brace force verification
<System.Runtime.InteropServices.ComVisible(true)> _
Public Structure S_SteelCheckForcesItalian
	''' <summary>
	''' The four equivalent moments default to 0. Keep the LTB pair ahead of the plain pair to
	''' preserve the COM layout.
	''' </summary>
	Public Done As Int32
	
	' Factors
	Public MeqPMMLTBMajor As Double
	Public MeqPMMLTBMinor As Double
	Public MeqPMMMajor As Double
	Public MeqPMMMinor As Double
End Structure
End Namespace
