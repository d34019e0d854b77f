' Holds one ASD nominal-load punching check record. It contains Integer Done, n, Combo, chord and
' Brace fields; Double geometry, force and Q values; the P/M and pa/Ma sets; ratios; a BSTR LEQ;
' and Integer Warning and Failure fields. The structure computes nothing, and every value comes
' from whatever fills it.
Namespace SAP2000Form
<System.Runtime.InteropServices.ComVisible(vbTrue), _
 System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.sequential)> _
Public Structure S_PunchAPIASDNominalLoad
    Public Done As Integer
    Public n As Integer
    Public Combo As Integer
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public OneThirdIncrease As Boolean
    Public Fyc As Double
    Public chord As Integer
    Public Brace As Integer
    Public braceangle As Double
    Public gap As Double

    Public tChord As Double
    Public tBrace As Double

    Public DChord As Double
    Public dBrace As Double

    Public tau As Double
    Public beta As Double
    Public Gamma As Double

    Public JointClass As Integer
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> _
    Public Overlap As Boolean

    Public QBeta As Double
    Public Qg As Double
    Public ChordAxialForce As Double
    Public ChordInPlaneMoment As Double
    Public ChordOutOfPlaneMoment As Double
    Public BraceAxialForce As Double
    Public BraceInPlaneMoment As Double
    Public BraceOutOfPlaneMoment As Double

    ''' <summary>
    ''' Where S_PunchAPIASDPunchShear holds Qq values, this record holds Qu values, each followed by
    ''' the same Qf trio, so the two cannot be copied field for field.
    ''' </summary>
    Public QuAxial As Double
    Public QuInPlaneMoment As Double
    Public QuOutOfPlaneMoment As Double
    Public QfAxial As Double
    Public QfInPlaneMoment As Double
    Public QfOutOfPlaneMoment As Double

    Public P As Double
    Public MInPlane As Double
    Public MOutOfPlane As Double
    Public pa As Double
    Public MaInPlane As Double
    Public MaOutOfPlane As Double

    Public PPerp As Double
    Public TW As Double
    Public l As Double
    Public L1OverL As Double
    Public L2 As Double
    Public PPerpAllow As Double
    Public ratio1 As Double
    Public ratio2 As Double
    Public ratio3 As Double
    ''' <summary>
    ''' ratiogov is a stored field beside ratio1 to ratio3, not derived here, so changing a ratio
    ''' leaves it unchanged unless the filling code recomputes it.
    ''' </summary>
    Public ratiogov As Double
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public LEQ As String
    Public Warning As Integer
    Public Failure As Integer
End Structure
End Namespace
