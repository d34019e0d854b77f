Namespace SAP2000Form
<System.Runtime.InteropServices.ComVisible(true)> _
Public Structure S_SteelCheckGeomTransformation
	''' <summary>
	''' Done is followed by one Double. New transformed properties go after majoralpha so its offset
	''' stays fixed.
	''' </summary>
	Public Done As Int32
	
	' Stores the transformed properties at Moment End 
		Public majoralpha As Double
		
End Structure
End Namespace
