' Declares two COM-visible records: a station paired with a double, and a header whose Item array,
' counted by NumberItems, holds those pairs.
Imports System.Runtime.InteropServices
Namespace SAP2000Form
<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_SuperElevStation
    Dim station As Double
    Dim SuperElev As Double
End Structure


<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_SuperElevation
    Dim type As Integer
    Dim ConstantPercent As Double
    Dim NumberItems As Integer
    Dim Item() As S_SuperElevStation
End Structure
End Namespace
