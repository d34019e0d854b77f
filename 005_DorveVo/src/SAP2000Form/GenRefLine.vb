' Declares COM-visible value-type records for a general reference line. S_GenRefLine holds its
' header data plus four point lists, each paired with an Integer count. The elements of those
' lists are S_GenRefLineDefinePoint, S_GenRefLineDiscPoint or S_GenRefLineDrawingPoint records.
' Nothing here ties a count to its array's length, so code that fills an array must also set the
' matching count.
Namespace SAP2000Form

	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_GenRefLine
		''' <summary>
		''' VariantBool makes COM see these Booleans as 16-bit VARIANT_BOOL values, where True is
		''' -1, and BStr on Name makes the string marshal as a BSTR.
		''' </summary>
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim Name As String
		Dim CSys As Integer
		Dim DevElev As Integer  'only used for display
		Dim NumberDefinePointPlans As Integer
		''' <summary>
		''' Copying an S_GenRefLine copies the array references, not the points, so both copies
		''' share these elements and each sees the other's edits.
		''' </summary>
		Dim DefinePointPlan() As S_GenRefLineDefinePoint
		Dim NumberDefinePointElevs As Integer
		Dim DefinePointElev() As S_GenRefLineDefinePoint
		Dim NumberDiscPointPlans As Integer
		Dim DiscPointPlan() As S_GenRefLineDiscPoint
		Dim NumberDiscPointElevs As Integer
		Dim DiscPointElev() As S_GenRefLineDiscPoint
		Dim NumberDrawingPoints As Integer
		Dim DrawingPoint() As S_GenRefLineDrawingPoint
		Dim MaxCurveDiscLength As Double
		Dim MaxCurveDiscAngle As Double
		Dim XL As Double 'only used during drawing
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Selected As Boolean 'at least some part is selected
		Dim color As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Visible As Boolean
	End Structure

	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_GenRefLineDefinePoint
		Dim x As Double
		Dim y As Double
		Dim z As Double
		Dim s As Double
		Dim curvetype As Integer
		Dim CurveLength As Double
		Dim Radius As Double
		Dim ParabolaAxisAngle As Double
		Dim ParabolaSlopeChangeRateInPercent As Double
		Dim BezierParent As Integer
		Dim BSplineParent As Integer
		Dim NumberControlPoints As Integer
		Dim NumberDiscPoints As Integer
		Dim CurveOrder As Integer  'used to be RadiusSign
		Dim inwindow() As Boolean
	End Structure

	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_GenRefLineDiscPoint
		Dim x As Double
		Dim y As Double
		Dim z As Double
		Dim s As Double
	End Structure

	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_GenRefLineDrawingPoint
		Dim x As Double
		Dim y As Double
		Dim z As Double
		Dim s As Double
		Dim Ratio As Double 'Length portion used in order to compute the location
		Dim inwindow() As Boolean
	End Structure

End Namespace
