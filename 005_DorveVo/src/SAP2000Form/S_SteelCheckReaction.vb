' Holds one force and its special-combo flag. S_SteelEnvelopes uses it for four brace envelopes.
Namespace SAP2000Form
<System.Runtime.InteropServices.ComVisible(true)> _
Public Structure S_SteelCheckReaction
	Public Done As Int32
	Public Force As Double
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public IsSpecialCombo As Boolean
End Structure
End Namespace
