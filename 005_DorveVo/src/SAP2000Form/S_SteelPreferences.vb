Option Strict Off
Imports System.Runtime.InteropServices
Imports System
Imports System.Windows.Forms
Namespace SAP2000Form
''' <summary>
''' One flat record holds settings for every design code; fields for codes not in use are still
''' marshaled, so field order matters even for them.
''' </summary>
<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_SteelPreferences
    ''' <summary>
    ''' Sequential layout makes declaration order the binary order, so inserting, removing or
    ''' reordering any field below shifts the offset of every later field on the unmanaged side;
    ''' Code itself goes over as a BSTR pointer, not as inline characters.
    ''' </summary>
    <MarshalAs(UnmanagedType.BStr)> Dim Code As String

    ''' <summary>
    ''' The six Integer fields from here to SDC take 4 bytes each and have no range check, so any
    ''' Integer value passes through unchanged.
    ''' </summary>
    Dim THDesign As Integer
    Dim RSDesign As Integer
    Dim MLDesign As Integer
    Dim IFT As Integer
    Dim Zone As Integer
    Dim SDC As Integer
    ''' <summary>
    ''' Doubles take 8 bytes and, under the default packing of 8, start on an 8-byte boundary, so
    ''' padding is inserted wherever a Double would otherwise begin off that boundary.
    ''' </summary>
    Dim ImportanceFactor As Double
    Dim SystemRho As Double
    Dim SystemSds As Double
    Dim systemR As Double
    Dim Omega0 As Double
    Dim systemCd As Double
    Dim IeFaSa02 As Double
    Dim SystemRd As Double
    Dim SystemRo As Double
    ''' <summary>
    ''' Worked layout: Code, the six Integers and the nine Doubles end at byte 104 in both 32-bit
    ''' and 64-bit processes, so PunchMethod sits at 104 and lateralfactor at 112, after 4 bytes of
    ''' padding.
    ''' </summary>
    Dim PunchMethod As Integer
    Dim lateralfactor As Double

    ''' <summary>
    ''' These flags are Integer, not Boolean, so they marshal as 4-byte values rather than
    ''' VARIANT_BOOL; CBool turns any nonzero value into True.
    ''' </summary>
    Dim IgnoreSeismicCode As Integer
    Dim IgnoreSpecialSeismicLoad As Integer

    Dim IsDoublerPlatePlugWelded As Integer

    ''' <summary>
    ''' DesignProvision and the three method selections below are plain Integers, and the structure
    ''' keeps no list of allowed values.
    ''' </summary>
    Dim DesignProvision As Integer

    Dim AnalysisMethod As Integer
    Dim SecondOrderMethod As Integer
    Dim StiffnessReductionMethod As Integer

    Dim NotionalLoadCoeff As Double

    ''' <summary>
    ''' Phi and Omega factors are kept as separate fields per code, so changing one set leaves the
    ''' others unchanged.
    ''' </summary>
    Dim phibAISC05 As Double
    Dim phiCAISC05 As Double
    Dim phiTyAISC05 As Double
    Dim phiTfAISC05 As Double
    Dim phivAISC05 As Double
    Dim phivRolledIAISC05 As Double
    Dim phiTorsionAISC05 As Double

    Dim OmegaBAISC05 As Double
    Dim OmegaCAISC05 As Double
    Dim OmegaTyAISC05 As Double
    Dim OmegaTfAISC05 As Double
    Dim OmegavAISC05 As Double
    Dim OmegavRolledIAISC05 As Double
    Dim OmegaTorsionAISC05 As Double

    Dim HSSWeldingType As Integer
    Dim ReduceHSSThickness As Integer

    Dim phibLRFD99 As Double
    Dim phiCLRFD99 As Double
    Dim phiTyLRFD99 As Double
    Dim phiTfLRFD99 As Double
    Dim phivLRFD99 As Double
    Dim phiTorsionLRFD99 As Double
    Dim phiCAngleLRFD99 As Double

    Dim phibLRFD As Double
    Dim phiCLRFD As Double
    Dim phiTLRFD As Double
    Dim phivLRFD As Double
    Dim phiCAngleLRFD As Double

    Dim phifAASHTOLRFD As Double
    Dim phivAASHTOLRFD As Double
    Dim PhicAASHTOLRFD As Double
    Dim phiuTAASHTOLRFD As Double
    Dim phiyTAASHTOLRFD As Double

    Dim phibCSA As Double
    Dim phiCCSA As Double
    Dim phiTCSA As Double
    Dim PhiVCSA As Double

    Dim phibCSAS1605 As Double
    Dim phiCCSAS1605 As Double
    Dim phiTCSAS1605 As Double
    Dim PhiVCSAS1605 As Double

    Dim SlenderProcedure As Integer
    Dim EuroGammaM0 As Double
    Dim EuroGammaM1 As Double

    Dim Euro05Country As Integer
    Dim Euro05Combos As Integer
    Dim Euro05GammaM0 As Double
    Dim Euro05GammaM1 As Double
    Dim Euro05GammaM2 As Double
    Dim Euro05KFactorMethod As Integer

    Dim NSInteractionMethod As Integer
    Dim TallBuilding As Integer

    Dim Gamma0 As Double

    Dim IgnoreBoverT As Integer
    Dim BeamAsFlexoCompression As Integer

    ''' <summary>
    ''' The deflection limits form two matching sets of five Doubles, one without and one with the
    ''' Abs suffix, each in the order DL, SL, LL, TL, TLMC; keep both sets in the same order when
    ''' adding a limit.
    ''' </summary>
    Dim ConsiderDeflection As Integer
    Dim RelativeDeflection As Integer
    Dim DLDeflectionLimit As Double
    Dim SLDeflectionLimit As Double
    Dim LLDeflectionLimit As Double
    Dim TLDeflectionLimit As Double
    Dim TLMCDeflectionLimit As Double
    Dim DLDeflectionLimitAbs As Double
    Dim SLDeflectionLimitAbs As Double
    Dim LLDeflectionLimitAbs As Double
    Dim TLDeflectionLimitAbs As Double
    Dim TLMCDeflectionLimitAbs As Double

    ''' <summary>
    ''' CalculateCamber and CamberRoundDown are Integer flags on either side of five Double camber
    ''' settings.
    ''' </summary>
    Dim CalculateCamber As Integer
    Dim PercentCamberWDL As Double
    Dim CamberIgnoreLimit As Double
    Dim CamberAbsMaxLimit As Double
    Dim CamberRelMaxLimit As Double
    Dim CamberInterval As Double
    Dim CamberRoundDown As Integer

    Dim Patternllrf As Double

    ''' <summary>
    ''' MaxIteration and SRLimit close the record, so a field added after them moves no existing
    ''' offset, unlike one inserted earlier.
    ''' </summary>
    Dim MaxIteration As Integer
    Dim SRLimit As Double

End Structure
End Namespace
