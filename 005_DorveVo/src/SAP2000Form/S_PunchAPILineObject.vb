' Holds per-line values for the punching check. It contains an ID and Integer type fields, Double
' geometry and weld values, an AngleIsUserDefined flag, and its own DontDoPunchingCheck flag
' alongside the one in S_PunchAPIData.
Namespace SAP2000Form
<System.Runtime.InteropServices.ComVisible(vbTrue), _
 System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.sequential)> _
Public Structure S_PunchAPILineObject
    Public LineObjectID As Integer
    Public RD As Double
    Public LineType As Integer
    Public classification As Integer
    Public sdesign As Integer
    Public gap As Double
    Public Angle As Double
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public AngleIsUserDefined As Boolean
    ''' <summary>
    ''' qq, Qu, Qf and PhiJ are unsized Double arrays, Nothing until allocated; this structure
    ''' neither fixes nor links their lengths.
    ''' </summary>
    Public qq() As Double

    Public Qu() As Double
    Public Qf() As Double
    Public PhiJ() As Double

    Public WeldThick As Double
    Public Vwa As Double
    Public PhiWeld As Double

    Public l As Double
    Public CircumferenceContactRatio As Double
    Public OverLappingWeldLength As Double

    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public DontDoPunchingCheck As Boolean
End Structure
End Namespace
