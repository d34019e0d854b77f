Namespace SAP2000Form
'This structure stores the Torsional shear force and stresses in an Indian steel section
<System.Runtime.InteropServices.ComVisible(true)> _
Public Structure S_SteelCheckShearIndian
	''' <summary>
	''' Integer is the same 32-bit type as Int32, so this layout matches the Int32 Done fields
	''' elsewhere.
	''' </summary>
	Public Done As Integer ' Indicates whether the shear ratio is calculated
	Public Warning As Integer ' Indicates whether the modapprox shear warning is applicable
	Public Failure As Integer ' Indicates whether the modapprox shear failure is applicable
	Public TauMax As Double ' The maximum shear stress calculated by the program
	''' <summary>
	''' Example: with sigmay 250, TauMaxAllow is 0.585*250 = 146.25, and a TauMax of 117 gives a
	''' ratio of 0.8.
	''' </summary>
	Public TauMaxAllow As Double ' The Maximum shear stress allowed by the program (0.585*sigmay)
	Public ratio As Double ' ratio of TauMax/TauMaxallow
	
		' chinese code derived data
	Public VLOCmax As Double
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Public LEQVmax As String
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public IsSpecialCombo As Boolean
	Public GoverningLocation As Integer
	Public NumCheckLocation As Integer
	''' <summary>
	''' The per-location arrays are Nothing until allocated, and nothing ties their length to
	''' NumCheckLocation. Copying the structure copies array references, so both copies share the
	''' same elements.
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
