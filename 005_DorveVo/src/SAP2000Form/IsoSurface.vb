' When REDUCEDISOFUNCTIONALITY is 0, declares three COM-visible records, each pairing one Double
' array with a VariantBool existence flag; otherwise none of them is compiled.
#If REDUCEDISOFUNCTIONALITY = 0 Then
Namespace SAP2000Form

	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_JFLoadAsmbld
		Dim F() As Double
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim LoadExists As Boolean
	End Structure

	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_MassAsmbld
		Dim XJPM() As Double
		''' <summary>
		''' MassExists is separate from XJPM, so a default record reports False with XJPM still
		''' Nothing.
		''' </summary>
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim MassExists As Boolean
	End Structure

	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_JGDLoadAsmbld
		Dim d() As Double
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim LoadExists As Boolean
	End Structure

End Namespace
#End If
