Namespace SAP2000Form
' This structure stores the Steel Check Shear Ratio values for a Station (End I, I/4 etc) in a frame
<System.Runtime.InteropServices.ComVisible(true)> _
Public Structure S_SteelCheckShearRatio
	''' <summary>
	''' S_SteelEnvelopes uses this record once for the major axis and once for the minor, so one
	''' instance describes a single axis.
	''' </summary>
	Public Done As Integer ' Indicates whether the shear ratio is calculated
	Public Warning As Integer ' Indicates whether the modapprox shear warning is applicable
	Public Failure As Integer ' Indicates whether the modapprox shear failure is applicable
	Public ratio As Double ' The maximum shear ratio (Actual/Allowable) for a frame station at any assigned combo
	Public Loc As Double ' The location corresponding to this ratio
	''' <summary>
	''' LEQ crosses COM as a BSTR and is Nothing until a combo name is assigned.
	''' </summary>
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Public LEQ As String ' The combo corresponding to this ratio
	Public V As Double ' The maximum Actual Shear value at any assigned combination
	Public Fv As Double ' The Allowable Shear value corresponding to the actual shear in that combo (not necessarily the corresponding combo)
	Public ForceV As Double ' The V3 shear corresponding to the Actual Shear value in that combo (appropriately signed)
	Public ForceT As Double ' The torsional moment corresponding to the Actual Shear value in that combo (appropriately signed)
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public IsSpecialCombo As Boolean
End Structure
End Namespace
