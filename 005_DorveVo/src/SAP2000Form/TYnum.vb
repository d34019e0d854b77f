Option Strict Off
Imports System.Runtime.InteropServices
Namespace SAP2000Form
''' <summary>
''' Six Doubles in a row give a 48-byte record with no padding, and the fields form two separate
''' triples.
''' </summary>
<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_VECT
    Dim x As Double
    Dim y As Double
    Dim z As Double

    Dim xx As Double
    Dim yy As Double
    Dim zz As Double
End Structure

''' <summary>
''' S_VirginDisps: all records in this file are flat value records with no methods; copying one
''' copies its numbers but shares any array fields.
''' </summary>
<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_VirginDisps
    ''' <summary>
    ''' Nine records in this file (S_VirginDisps, S_VirginForces, S_VirginForcesBridgeSC,
    ''' S_VirginNodalForces and the five stress and shell-force records other than
    ''' S_VirginShellLayerStresses) begin with these same six fields in this order, so their leading
    ''' offsets match.
    ''' </summary>
    Dim obj As Integer
    Dim elm As Integer
    Dim ACase As Integer
    Dim Combo As Integer
    ''' <summary>
    ''' Brackets let the keyword Step serve as a field name; member access such as r.step needs no
    ''' brackets.
    ''' </summary>
    Dim [step] As Integer
    ''' <summary>
    ''' Worked offsets: obj 0, elm 4, ACase 8, Combo 12 and step 16 fill 20 bytes, so under default
    ''' packing 4 padding bytes follow and StepNum starts at 24; every record here with five leading
    ''' Integers has the same gap.
    ''' </summary>
    Dim StepNum As Double
    Dim x As Double
    Dim y As Double
    Dim z As Double
    Dim xx As Double
    Dim yy As Double
    Dim zz As Double
End Structure

''' <summary>
''' Six section force fields follow StepNum, then RD, then nine centroid coordinates grouped by the
''' FX, FY and FZ suffixes.
''' </summary>
<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_VirginForces
    Dim obj As Integer
    Dim elm As Integer
    Dim ACase As Integer
    Dim Combo As Integer
    Dim [step] As Integer
    Dim StepNum As Double
    Dim P As Double
    Dim V2 As Double
    Dim V3 As Double
    Dim T As Double
    Dim M2 As Double
    Dim M3 As Double
    Dim RD As Double
    Dim XCentroidForFX As Double
    Dim YCentroidForFX As Double
    Dim ZCentroidForFX As Double
    Dim XCentroidForFY As Double
    Dim YCentroidForFY As Double
    Dim ZCentroidForFY As Double
    Dim XCentroidForFZ As Double
    Dim YCentroidForFZ As Double
    Dim ZCentroidForFZ As Double
End Structure

<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_VirginForcesBridgeSC
    Dim obj As Integer
    Dim elm As Integer
    Dim ACase As Integer
    Dim Combo As Integer
    Dim [step] As Integer
    Dim StepNum As Double
    ''' <summary>
    ''' Nothing in this structure ties Value's length to Numvalues; keep the two in step when
    ''' filling.
    ''' </summary>
    Dim Numvalues As Integer
    ''' <summary>
    ''' Value stays Nothing until sized; Visual Basic upper bounds are inclusive, so Numvalues = 3
    ''' needs ReDim Value(2), while ReDim Value(3) would leave a fourth slot.
    ''' </summary>
    Dim Value() As Double
    Dim RD As Double
End Structure

''' <summary>
''' gdname is declared Integer, not String, so it holds a number; this record has no obj or elm
''' fields, and its Value is a single Double rather than an array.
''' </summary>
<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_VirginGeneralizedDisps
    Dim gdname As Integer
    Dim ACase As Integer
    Dim Combo As Integer
    Dim [step] As Integer
    Dim StepNum As Double
    Dim Value As Double
End Structure

<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_VirginHingeFiberStates
    ''' <summary>
    ''' Six Integers (obj, HingeNum, FiberNum, ACase, Combo, step) fill 24 bytes, so StepNum needs
    ''' no padding here, unlike the records with five leading Integers.
    ''' </summary>
    Dim obj As Integer
    Dim HingeNum As Integer
    Dim FiberNum As Integer
    Dim ACase As Integer
    Dim Combo As Integer
    Dim [step] As Integer
    Dim StepNum As Double
    Dim U1Stress As Double
    Dim U1PlasticStrain As Double
    Dim U1PlasticStrainMax As Double
    Dim U1PlasticStrainMin As Double
    ''' <summary>
    ''' HingeState and hingestatus are two separate Integer fields, and setting one leaves the other
    ''' unchanged.
    ''' </summary>
    Dim HingeState As Integer
    Dim hingestatus As Integer
    Dim RD As Double
End Structure

<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_VirginHingeStates
    Dim obj As Integer
    Dim HingeNum As Integer
    Dim ACase As Integer
    Dim Combo As Integer
    Dim [step] As Integer
    Dim StepNum As Double
    ''' <summary>
    ''' From P to RatioOfForceToPointBForceMin the Doubles run in blocks: six forces, then the
    ''' current, Max and Min plastic values for the six components U1 to R3, then the force ratio
    ''' with its Max and Min.
    ''' </summary>
    Dim P As Double
    Dim V2 As Double
    Dim V3 As Double
    Dim T As Double
    Dim M2 As Double
    Dim M3 As Double
    Dim U1Plastic As Double
    Dim U2Plastic As Double
    Dim U3Plastic As Double
    Dim R1Plastic As Double
    Dim R2Plastic As Double
    Dim R3Plastic As Double
    Dim U1PlasticMax As Double
    Dim U2PlasticMax As Double
    Dim U3PlasticMax As Double
    Dim R1PlasticMax As Double
    Dim R2PlasticMax As Double
    Dim R3PlasticMax As Double
    Dim U1PlasticMin As Double
    Dim U2PlasticMin As Double
    Dim U3PlasticMin As Double
    Dim R1PlasticMin As Double
    Dim R2PlasticMin As Double
    Dim R3PlasticMin As Double
    Dim RatioOfForceToPointBForce As Double
    Dim RatioOfForceToPointBForceMax As Double
    Dim RatioOfForceToPointBForceMin As Double
    ''' <summary>
    ''' Each state or status block is an overall Integer followed by one Integer per component, U1
    ''' through R3, in the same order as the plastic blocks above.
    ''' </summary>
    Dim HingeState As Integer
    Dim U1HingeState As Integer
    Dim U2HingeState As Integer
    Dim U3HingeState As Integer
    Dim R1HingeState As Integer
    Dim R2HingeState As Integer
    Dim R3HingeState As Integer
    Dim hingestatus As Integer
    Dim U1HingeStatus As Integer
    Dim U2HingeStatus As Integer
    Dim U3HingeStatus As Integer
    Dim R1HingeStatus As Integer
    Dim R2HingeStatus As Integer
    Dim R3HingeStatus As Integer
    ''' <summary>
    ''' InterpolationCurveNumber and InterpolationFactor are read as a pair by index, so resize both
    ''' to the same bound.
    ''' </summary>
    Dim NumberInterpolationItems As Integer
    ''' <summary>
    ''' Worked sizing: NumberInterpolationItems = 2 pairs with ReDim InterpolationCurveNumber(1) and
    ''' ReDim InterpolationFactor(1), because the bounds are inclusive.
    ''' </summary>
    Dim InterpolationCurveNumber() As Integer
    Dim InterpolationFactor() As Double
    Dim ForceFactor As Double
    Dim DeformFactor2 As Double
    Dim DeformFactor3 As Double
    Dim RD As Double
End Structure

''' <summary>
''' Unlike most records here, this one has no Combo, step or StepNum fields.
''' </summary>
<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_VirginModalLoadParRatios
    Dim ACase As Integer
    Dim ItemType As Integer
    Dim Item As Integer
    Dim dof As Integer
    ''' <summary>
    ''' Static is a Visual Basic keyword, so the field needs brackets here but not after a dot.
    ''' </summary>
    Dim [Static] As Double
    Dim Dynamic As Double
End Structure

<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_VirginModalParFactors
    Dim ACase As Integer
    Dim [step] As Integer
    Dim StepNum As Double
    Dim Period As Double
    Dim Ux As Double
    Dim Uy As Double
    Dim UZ As Double
    Dim RX As Double
    Dim Ry As Double
    Dim RZ As Double
    Dim ModalMass As Double
    Dim ModalStiff As Double
End Structure

''' <summary>
''' The Sum fields are stored values in their own right, and nothing here derives SumUx from Ux, so
''' each one is set independently.
''' </summary>
<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_VirginModalParMassRatios
    Dim ACase As Integer
    Dim [step] As Integer
    Dim StepNum As Double
    Dim Period As Double
    Dim Ux As Double
    Dim Uy As Double
    Dim UZ As Double
    Dim RX As Double
    Dim Ry As Double
    Dim RZ As Double
    Dim SumUx As Double
    Dim SumUy As Double
    Dim SumUz As Double
    Dim SumRx As Double
    Dim SumRy As Double
    Dim SumRz As Double
End Structure

<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_VirginModalPeriods
    Dim ACase As Integer
    Dim [step] As Integer
    Dim StepNum As Double
    Dim Period As Double
    Dim Frequency As Double
    Dim CircFreq As Double
    Dim EigenValue As Double
End Structure

''' <summary>
''' This record starts with step and has no ACase, Combo or obj fields, so StepNum lands at offset 8
''' after 4 padding bytes.
''' </summary>
<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_VirginNLStaticCurves
    Dim [step] As Integer
    Dim StepNum As Double
    Dim baseforce As Double
    Dim basemoment As Double
    Dim displacement As Double
    Dim rotation As Double
    ''' <summary>
    ''' VARIANT_BOOL again: clients see -1 for True, not 1.
    ''' </summary>
    <MarshalAs(UnmanagedType.VariantBool)> Dim nocapacitycurve As Boolean
    Dim SaCapacity As Double
    Dim SdCapacity As Double
    Dim SaDemand As Double
    Dim SdDemand As Double
    Dim TEff As Double
    Dim BetaEff As Double
    Dim alpha As Double
    Dim PFPhi As Double
    ''' <summary>
    ''' The nine range counts and numHingesTotal are independent Integers, and nothing in the
    ''' structure computes the total from the others.
    ''' </summary>
    Dim numAtoB As Integer
    Dim numBtoC As Integer
    Dim numCtoD As Integer
    Dim numDtoE As Integer
    Dim numBeyondE As Integer
    Dim numAtoIO As Integer
    Dim numIOtoLS As Integer
    Dim numLStoCP As Integer
    Dim numBeyondCP As Integer
    Dim numHingesTotal As Integer
End Structure

<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_VirginNodalForces
    Dim obj As Integer
    Dim elm As Integer
    Dim ACase As Integer
    Dim Combo As Integer
    Dim [step] As Integer
    Dim StepNum As Double
    Dim Fx As Double
    Dim Fy As Double
    Dim Fz As Double
    Dim Mx As Double
    Dim My As Double
    Dim Mz As Double
End Structure

<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_VirginPlaneStresses
    Dim obj As Integer
    Dim elm As Integer
    Dim ACase As Integer
    Dim Combo As Integer
    Dim [step] As Integer
    Dim StepNum As Double
    ''' <summary>
    ''' The plane, shell and solid stress records differ only in the type of their last field, and
    ''' their six leading fields match.
    ''' </summary>
    <MarshalAs(UnmanagedType.Struct)> Dim Stresses As PLANEASOLIDSTRESSESARRAY
End Structure

<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_VirginPlotFunctionTraces
    Dim [step] As Integer
    Dim StepNum As Double
    Dim Value As Double
End Structure

<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_VirginRSModalInfos
    ''' <summary>
    ''' acasers and aCaseModal are two Integer fields ahead of step; together with step they fill 12
    ''' bytes, so StepNum starts at 16 after 4 padding bytes.
    ''' </summary>
    Dim acasers As Integer
    Dim aCaseModal As Integer
    Dim [step] As Integer
    Dim StepNum As Double
    Dim Period As Double
    Dim dampratio As Double
    Dim U1Acc As Double
    Dim U2Acc As Double
    Dim U3Acc As Double
    Dim U1Amp As Double
    Dim U2Amp As Double
    Dim U3Amp As Double
End Structure

<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_VirginShellForces
    Dim obj As Integer
    Dim elm As Integer
    Dim ACase As Integer
    Dim Combo As Integer
    Dim [step] As Integer
    Dim StepNum As Double
    <MarshalAs(UnmanagedType.Struct)> Dim resultants As SHELLRESULTANTSARRAY
End Structure

<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_VirginShellLayerStresses
    Dim obj As Integer
    Dim elm As Integer
    ''' <summary>
    ''' Layer and integrationpoint sit between elm and ACase, so seven Integers fill 28 bytes and
    ''' StepNum starts at 32, not at 24 as in the other stress records.
    ''' </summary>
    Dim Layer As Integer
    Dim integrationpoint As Integer
    Dim ACase As Integer
    Dim Combo As Integer
    Dim [step] As Integer
    Dim StepNum As Double
    <MarshalAs(UnmanagedType.Struct)> Dim Stresses As SHELLLAYERSTRESSESARRAY
End Structure

<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_VirginShellStresses
    Dim obj As Integer
    Dim elm As Integer
    Dim ACase As Integer
    Dim Combo As Integer
    Dim [step] As Integer
    Dim StepNum As Double
    <MarshalAs(UnmanagedType.Struct)> Dim Stresses As SHELLSTRESSESARRAY
End Structure

<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_VirginSolidStresses
    Dim obj As Integer
    Dim elm As Integer
    Dim ACase As Integer
    Dim Combo As Integer
    Dim [step] As Integer
    Dim StepNum As Double
    <MarshalAs(UnmanagedType.Struct)> Dim Stresses As SOLIDSTRESSESARRAY
End Structure

<ComVisible(True), StructLayout(LayoutKind.Sequential)> Public Structure S_VirginStresses
    Dim obj As Integer
    Dim elm As Integer
    Dim ACase As Integer
    Dim Combo As Integer
    Dim [step] As Integer
    Dim StepNum As Double
    ''' <summary>
    ''' Both arrays stay Nothing until sized, and no count field here records their lengths.
    ''' </summary>
    Dim resultants() As Double
    ''' <summary>
    ''' Unlike the stress records above, resultants and Stresses here are plain Double arrays rather
    ''' than nested records.
    ''' </summary>
    Dim Stresses() As Double
End Structure
End Namespace
