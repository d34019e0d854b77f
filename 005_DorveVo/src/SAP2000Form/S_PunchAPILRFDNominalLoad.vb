' Holds one LRFD nominal-load punching check record in the ASD records' general order, but without
' a OneThirdIncrease flag or an l field. It uses PD/MD and Puj/Muj sets with PhiJ factors, has
' PPerpCapacity in place of PPerpAllow, and ends with five ratios plus ratiogov, LEQ and
' Warning/Failure.
Namespace SAP2000Form
<System.Runtime.InteropServices.ComVisible(vbTrue), _
 System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.sequential)> _
Public Structure S_PunchAPILRFDNominalLoad
    Public Done As Integer
    Public n As Integer
    Public Combo As Integer
    ''' <summary>
    ''' With no OneThirdIncrease flag, Fyc follows Combo directly, so code copying between this and
    ''' an ASD record cannot go field for field.
    ''' </summary>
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

    Public QuAxial As Double
    Public QuInPlaneMoment As Double
    Public QuOutOfPlaneMoment As Double
    Public QfAxial As Double
    Public QfInPlaneMoment As Double
    Public QfOutOfPlaneMoment As Double

    Public PD As Double
    Public MDInPlane As Double
    Public MDOutOfPlane As Double
    Public Puj As Double
    Public MujInPlane As Double
    Public MujOutOfPlane As Double
    ''' <summary>
    ''' PhiJAxial, PhiJInM and PhiJOutM are stored values, one per axial, in-plane and out-of-plane
    ''' component, and are not computed by the structure.
    ''' </summary>
    Public PhiJAxial As Double
    Public PhiJInM As Double
    Public PhiJOutM As Double

    Public PPerp As Double
    Public TW As Double
    Public L1OverL As Double
    Public L2 As Double
    Public PPerpCapacity As Double
    Public ratio1 As Double
    Public ratio2 As Double
    Public ratio3 As Double
    Public ratio4 As Double
    Public ratio5 As Double
    Public ratiogov As Double
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> _
    Public LEQ As String
    Public Warning As Integer
    Public Failure As Integer


End Structure
End Namespace
