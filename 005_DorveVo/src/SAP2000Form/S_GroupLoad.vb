' Declares one COM-visible group-load record whose x, y, z and Value arrays carry no count field.
' Their lengths therefore come from the arrays themselves, and nothing here keeps the four lengths
' equal.
Namespace SAP2000Form

	<System.Runtime.InteropServices.ComVisible(True)> _
	Public Structure S_GroupLoad
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim description As String
		Dim nCase As Integer
		Dim CSys As Integer
		Dim plane As Integer
		Dim Component As Integer
		Dim FrameDistributionType As Integer
		Dim FrameDistributionAngle As Double
		Dim ObjTypeLoaded As Integer
		Dim LoadExtent As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim Quick As Boolean
		Dim x() As Double
		Dim y() As Double
		Dim z() As Double
		Dim Value() As Double
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim UniformLoad As Boolean
	End Structure

End Namespace
