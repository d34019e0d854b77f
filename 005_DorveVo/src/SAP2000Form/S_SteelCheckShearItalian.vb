Namespace SAP2000Form
' This structure stores the Italian shear force and stresses in an Italian steel section
<System.Runtime.InteropServices.ComVisible(true)> _
Public Structure S_SteelCheckShearItalian
	''' <summary>
	''' This holds the same per-location array set as S_SteelCheckShearIndian, without the ratio and
	''' combo fields.
	''' </summary>
	Public Done As Integer ' Indicates whether the shear ratio is calculated
	
	' Save the calculations as members of this structure.
	' Faster than to re-compute them
	
	Public GoverningLocation As Integer
	Public NumCheckLocation As Integer
	''' <summary>
	''' The arrays are Nothing until allocated and are shared by reference when the structure is
	''' copied.
	''' </summary>
	Public CheckLocation() As String
	Public TauVmajor() As Double
	Public TauVminor() As Double
	Public TauTorsion() As Double
	Public TauTotal() As Double
	Public SigmaP() As Double
	Public SigmaMmajor() As Double
	Public SigmaMminor() As Double
	Public SigmaTotal() As Double
	Public Sigmaid() As Double
	Public VRatio() As Double
End Structure
End Namespace
