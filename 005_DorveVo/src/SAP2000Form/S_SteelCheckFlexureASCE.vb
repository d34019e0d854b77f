Namespace SAP2000Form
' This structure stores the reduced properties per Design Code definition
<System.Runtime.InteropServices.ComVisible(true)> _
Public Structure S_SteelCheckFlexureASCE

	''' <summary>
	''' LoadTheta and the four angle fields default to 0. The values alone cannot tell a zero result
	''' from an unset field.
	''' </summary>
	Public Done As Int32

    Public LoadTheta As Double

    Public AngleMyc As Double
    Public AngleMyt As Double
    Public AngleMb As Double
    Public AngleMe As Double

End Structure
End Namespace
