Namespace SAP2000Form
' This structure stores the Steel Check PMM Ratio values for a Station (End I, I/4 etc) in a frame
<System.Runtime.InteropServices.ComVisible(true)> _
Public Structure S_SteelCheckPMMRatio
	''' <summary>
	''' Ifail and ICOM must stay where they are, because removing either shifts every later field
	''' seen over COM. LEQ crosses COM as a BSTR and is Nothing in a new instance.
	''' </summary>
	Public Done As Int32
		' possibility value of 1 (done) and 0 (to be done)
	Public Ifail As Int32
		' Filler DO NOT TOUCH
	Public Warning As Int32
		' PMM Warning counter at this station ( 0 -no exceed the yielding stress, 1 - exceeds the yielding stress)
	Public Failure As Int32
		' PMM failure counter at this station  ( 0 - to be done, 1 - has failed)
	Public ratio As Double
		' PMM design ratio (worst combination) at this station 
	Public Loc As Double
		' Location of worst combination of this station (x  coordinate along this frame section)
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Public LEQ As String
		' Worst combination name of this station
	Public ICOM As Int32
		' Filler DO NOT TOUCH
	
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public IsSpecialCombo As Boolean
	
	Public CT As Int32
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public AxialOnly As Boolean
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Public Compression As Boolean
	
	Public RatioAxial As Double
	Public RatioMajor As Double
	Public RatioMinor As Double
	Public RatioVMajor As Double
	Public RatioVMinor As Double
	Public RatioTorsion As Double
	
	''' <summary>
	''' VB ignores case, so Mx1 and mx2 to mx6 form one series. The ox, Mx and Fx groups each run 1
	''' to 6.
	''' </summary>
	Public ox1 As Double
	Public ox2 As Double
	Public ox3 As Double
	Public ox4 As Double
	Public ox5 As Double
	Public ox6 As Double
	Public Mx1 As Double
	Public mx2 As Double
	Public mx3 As Double
	Public mx4 As Double
	Public mx5 As Double
	Public mx6 As Double
	Public Fx1 As Double
	Public Fx2 As Double
	Public Fx3 As Double
	Public Fx4 As Double
	Public Fx5 As Double
	Public Fx6 As Double
End Structure
End Namespace
