' Defines a COM-visible record, laid out in declaration order for interop, of one Done integer and
' three doubles.
Option Strict Off
Imports System.Runtime.InteropServices
Imports System
Imports System.Windows.Forms
Namespace SAP2000Form
<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_SteelTorsionCapacity
    Dim Done As Integer
    Dim XTorsion As Double
    Dim TorsionCapacity As Double
    Dim Tn As Double
End Structure
End Namespace
