Namespace SAP2000Form
'This structure stores the End force values for Brace force verification
<System.Runtime.InteropServices.ComVisible(true)> _
Public Structure S_SteelCheckForces
    Public Done As Int32
	Public xp As Double
		' at End I Axial force along 2 and 3 direction
	Public XMminor As Double
	Public XMmajor As Double
		' at End I Moment along 2 and 3 direction
	Public XVmajor As Double
	Public XVminor As Double
		' at End I Shear force along 2 and 3 direction
	Public XTorsion As Double
		' at End I Torsion
	Public zp As Double
		' at End J Axial force along 2 and 3 direction
	Public ZMminor As Double
	Public ZMmajor As Double
		' at End J Moment along 2 and 3 direction
	Public ZVmajor As Double
	Public ZVminor As Double
		' at End J Shear force along 2 and 3 direction
	Public ZTorsion As Double
		' at End J Torsion
End Structure

End Namespace
