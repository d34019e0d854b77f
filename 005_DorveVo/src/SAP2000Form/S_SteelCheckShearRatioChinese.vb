Namespace SAP2000Form
' This structure stores the Steel Shear ratio calculations only needed for Chinese Codes
 <System.Runtime.InteropServices.ComVisible(true)> _
Public Structure S_SteelCheckShearRatioChinese
	
	Public Done As Int32

	Public Beta1Shear As Double
	
	''' <summary>
	''' ConsiderFictitiousShear is a Boolean here but an Int32 in S_SteelData. Converting True to an
	''' integer gives -1.
	''' </summary>
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public ConsiderFictitiousShear As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public Fictitious As Boolean
	Public Vfictitious As Double
	Public FvAllow As Double

End Structure
End Namespace
