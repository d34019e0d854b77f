' Declares COM-visible lane records. S_Lane holds a name, flags and three counted lists of
' S_LaneData, S_LaneLayoutPoint and S_LO records. S_LaneOld keeps only the name and two flags, and
' S_LaneDataForDrawingPoint holds a point with per-window flags. Each list's count is a separate
' Integer that code must keep in step with its array.
Namespace SAP2000Form

	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_Lane
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim Name As String
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Selected As Boolean
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
		Dim NumberLaneDatas As Integer
		Dim LaneData() As S_LaneData
		Dim NumberLaneLayoutPoints As Integer
		Dim LaneLayoutPoint() As S_LaneLayoutPoint
		Dim CSys As Integer
		Dim color As Integer
		''' <summary>
		''' SelectedForInfluenceLines, like the inwindow arrays below, is a Boolean array with no
		''' MarshalAs attribute, unlike the VariantBool scalar flags of this record.
		''' </summary>
		Dim SelectedForInfluenceLines() As Boolean
		Dim LaneDefType As Integer
		Dim LaneGroup As Integer
		Dim NumberLOs As Integer
		''' <summary>
		''' NumberLOs is kept apart from the LO array, so code that resizes one must update the
		''' other; the array itself is shared between copies of an S_Lane.
		''' </summary>
		Dim LO() As S_LO
		Dim MaxDistAlongLane As Double
		Dim MaxDistAcrossLane As Double
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim DiscretizeBasedOnSpanLength As Boolean
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim DiscretizeBasedOnLaneLength As Boolean
		Dim DiscFactorForSpanLength As Double
		Dim DiscFactorForLaneLength As Double
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim LeftEdgeIsExterior As Boolean
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim RightEdgeIsExterior As Boolean
	End Structure

	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_LO
		Dim Elt As Integer
		Dim Eccen As Double
		Dim Width As Double
	End Structure

	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_LaneData
		Dim LayoutLine As Integer
		Dim BeginStation As Double
		Dim Offset As Double
		Dim Width As Double
	End Structure

	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_LaneLayoutPoint
		Dim x As Double
		Dim y As Double
		Dim z As Double
		Dim Width As Double
		Dim Curvature As Double
		''' <summary>
		''' inwindow is a separate array for each point, so a default point has it as Nothing until
		''' it is allocated.
		''' </summary>
		Dim inwindow() As Boolean

	End Structure

	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_LaneOld
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim Name As String
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Selected As Boolean
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim alive As Boolean
	End Structure

	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_LaneDataForDrawingPoint
		Dim x As Double
		Dim y As Double
		Dim z As Double
		Dim inwindow() As Boolean

	End Structure


End Namespace
