' Holds one ASD punching-shear check record, laid out like S_PunchAPIASDNominalLoad up to the
' chord and brace forces. After those it holds Qq and Qf factors, vp and vpa values per axial,
' in-plane and out-of-plane component, then ratios, LEQ and Warning/Failure.
Namespace SAP2000Form
<System.Runtime.InteropServices.ComVisible(vbTrue), _
 System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.sequential)> _
Public Structure S_PunchAPIASDPunchShear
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

    Public QqAxial As Double
    Public QqInPlaneMoment As Double
    Public QqOutOfPlaneMoment As Double
    Public QfAxial As Double
    Public QfInPlaneMoment As Double
    Public QfOutOfPlaneMoment As Double
    ''' <summary>
    ''' vp and vpa come as three matching pairs (Axial, InPlaneMoment, OutOfPlaneMoment). The
    ''' structure does not relate a vp value to its vpa partner, so any ratio between them is left
    ''' to the filling code.
    ''' </summary>
    Public vpAxial As Double
    Public vpInPlaneMoment As Double
    Public vpOutOfPlaneMoment As Double
    Public vpaAxial As Double
    Public vpaInPlaneMoment As Double
    Public vpaOutOfPlaneMoment As Double

    Public PPerp As Double
    Public TW As Double
    Public l As Double
    ''' <summary>
    ''' L1 is stored directly here, whereas both nominal-load records keep L1OverL in its place.
    ''' </summary>
    Public L1 As Double
    Public L2 As Double
    Public PPerpAllow As Double
    Public ratio1 As Double
    Public ratio2 As Double
    Public ratio3 As Double
    ''' <summary>
    ''' ratiogov sits beside ratio1 to ratio3 as a plain field and is not derived from them here.
    ''' </summary>
    Public ratiogov As Double
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public LEQ As String
    Public Warning As Integer
    Public Failure As Integer


End Structure
End Namespace
