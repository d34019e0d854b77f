' Defines integer codes and display names for five curve types, and maps each curve discretization
' level to a number.
Option Strict Off
Option Explicit On

Module modCurveData

	''' <summary>
	''' Codes run 0 to 4, and each is paired with one of the text constants below.
	''' </summary>
	Public Const CURVETYPE_STRAIGHT As Integer = 0
	Public Const CURVETYPE_CIRCULAR As Integer = 1
	Public Const CURVETYPE_MULTILINEAR As Integer = 2
	Public Const CURVETYPE_BEZIER As Integer = 3
	Public Const CURVETYPE_SPLINE As Integer = 4
	Public Const CURVETYPE_STRAIGHT_TEXT As String = "Straight"
	Public Const CURVETYPE_CIRCULAR_TEXT As String = "Circular Curve"
	Public Const CURVETYPE_MULTILINEAR_TEXT As String = "Multilinear Curve"
	Public Const CURVETYPE_BEZIER_TEXT As String = "Bezier Curve"
	Public Const CURVETYPE_SPLINE_TEXT As String = "Spline Curve"
	
	''' <summary>
	''' Values rise from section 0.5 through fine 6 and medium 24 to coarse 48. An enum value
	''' outside these four cases returns the Double default of 0.
	''' </summary>
	Public Function CurveDiscretization(ByVal discretization As EnuCURVEDISCRETIZATION) As Double
		Select Case discretization
			
			Case EnuCURVEDISCRETIZATION.CURVEDISCRETIZATION_SECTION
				CurveDiscretization = 0.5
			Case EnuCURVEDISCRETIZATION.CURVEDISCRETIZATION_FINE
				CurveDiscretization = 6
			Case EnuCURVEDISCRETIZATION.CURVEDISCRETIZATION_MEDIUM
				CurveDiscretization = 24
			Case EnuCURVEDISCRETIZATION.CURVEDISCRETIZATION_COARSE
				CurveDiscretization = 48
		End Select
	End Function
	
End Module
