Namespace SAP2000Form
' This structure stores the reduced properties per Design Code definition
<System.Runtime.InteropServices.ComVisible(true)> _
Public Structure S_SteelCheckModifiedGeomASCE

	''' <summary>
	''' The axial and flexure centroid shifts are stored apart, so one section can carry different
	''' shifts for each.
	''' </summary>
	Public Done As Int32

	'Axial Section Modified properties
		Public DeltaXcg As Double
		Public DeltaYcg As Double

		Public AreaReduced As Double

		'Flexure Section Modified properties
		Public DeltaXcgFlexure As Double
		Public DeltaYcgFlexure As Double

		Public ImajorReduced As Double
		Public IminorReduced As Double

		''' <summary>
		''' Section moduli are kept as four values, T and C for each of major and minor.
		''' </summary>
		Public SmajorTReduced As Double
		Public SmajorCReduced As Double
		Public SminorTReduced As Double
		Public SminorCReduced As Double
End Structure
End Namespace
