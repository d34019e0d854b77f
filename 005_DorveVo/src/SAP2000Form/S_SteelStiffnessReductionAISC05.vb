' Defines a COM-visible record, laid out in declaration order, holding one Done integer and six
' doubles; reordering the fields changes the unmanaged layout.
Option Strict Off
Imports System.Runtime.InteropServices
Imports System
Imports System.Windows.Forms
Namespace SAP2000Form
<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_SteelStiffnessReductionAISC05
    Dim Done As Integer
    Dim AlphaPrOverPy As Double
    Dim AlphaPrOverPeMajor As Double
    Dim AlphaPrOverPeMinor As Double
    Dim Taub As Double
    Dim EAmodifier As Double
    Dim EImodifier As Double
End Structure
End Namespace
