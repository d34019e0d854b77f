Namespace SAP2000Form
' This structure stores the reduced properties per Design Code definition
<System.Runtime.InteropServices.ComVisible(true)> _
Public Structure S_SteelCheckShearASCE

	''' <summary>
	''' Torsion, Vshear and Vtorsion default to 0. S_SteelEnvelopes holds one instance per axis.
	''' </summary>
	Public Done As Int32
        ' Axial Section properties
	Public Torsion As Double
	' Shear Section properties
	Public Vshear As Double
	Public Vtorsion As Double
End Structure
End Namespace
