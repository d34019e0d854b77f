Namespace SAP2000Form
' This structure stores the Steel Check Summary values for a Station (End I, I/4 etc) in a frame
<System.Runtime.InteropServices.ComVisible(true)> _
Public Structure S_SteelCheckSummary
	''' <summary>
	''' Combo must stay in place; removing it shifts IsSpecialCombo and Loc for COM callers.
	''' RatioType uses only the values 1 and 2.
	''' </summary>
	Public Done As Int32
		' possibility value of 1 (done) and 0 (to be done)
	Public Fail As Int32
		' failure counter at this point ( 0-pass 1-fail)
	Public Warning As Int32
		' PMM or Shear Warning counter at this station ( 0 -no exceed the yielding stress, 1 - exceeds the yielding stress)
	Public Failure As Int32
		' PMM or Shear failure counter at this station  ( 0 - to be done, 1 - has failed)
	Public ratio As Double
		' PMM/Shear design ratio at this station 
	Public RatioType As Int32
		' Ratio Type 1 - PMM , 2 - Shear
	Public Combo As Int32
		' Filler DO NOT TOUCH
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public IsSpecialCombo As Boolean
		' Worst combination is special combo?
	Public Loc As Double
		' Location of worst combination of this station (x  coordinate along this frame section)
End Structure
End Namespace
