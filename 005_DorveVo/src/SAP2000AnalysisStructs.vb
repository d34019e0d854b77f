' Defines COM-visible value types that carry analysis settings and results between .NET and COM
' callers. Fields declared with Dim inside a Structure are public. Under the default sequential
' layout, their declaration order is the unmanaged order, so inserting, removing or reordering a
' field changes what COM code reads. MarshalAs attributes fix how values cross: VariantBool sends
' a Boolean as a 16-bit VARIANT_BOOL, BStr sends strings as BSTRs, SafeArray with VT_R8 or VT_I4
' sends Double or Integer arrays, and Struct embeds a nested structure by value. The structures
' hold no logic, so whoever fills them sets any count fields.
Imports System.Runtime.InteropServices

''' <summary>
''' One Integer comes first, followed by 22 Double fields in the marshalled block.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> Public Structure INTEGRATIONARRAY
    Dim IntegrationType As Integer
    Dim Ng As Double
    Dim nB As Double
    Dim Wt As Double
    Dim Cg As Double
    Dim Cb As Double
    Dim CT As Double
    Dim Hg As Double
    Dim Hb As Double
    Dim Ha As Double
    Dim CHg As Double
    Dim CHb As Double
    Dim CHa As Double
    Dim CHaM As Double
    Dim MSt1 As Double
    Dim MSt2 As Double
    Dim MSt3 As Double
    Dim MSg0 As Double
    Dim msg1 As Double
    Dim msg2 As Double
    Dim MSb0 As Double
    Dim MSb1 As Double
    Dim MSb2 As Double
End Structure

''' <summary>
''' StaticCorrect is the only VARIANT_BOOL; the other fields are plain Integers and Doubles, each
''' marshalled at its natural size.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> Public Structure LAARRAY
    Dim thnumber As Integer
    Dim ltype As Integer
    Dim load As Integer
    Dim Func As Integer
    Dim TF As Double
    Dim CSys As Integer
    Dim Ang As Double
    Dim sf As Double
    Dim at As Double
    Dim TargetPar As Double
    <MarshalAs(UnmanagedType.VariantBool)> Dim StaticCorrect As Boolean
    Dim RitzMaxCyc As Integer
    Dim PhaseAngle As Double
End Structure

''' <summary>
''' Shares the thnumber field name with LAARRAY, but it is a separate Integer; nothing here links
''' the two structures.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> Public Structure MDARRAY
    Dim thnumber As Integer
    Dim Mode As Integer
    Dim Damp As Double
End Structure

''' <summary>
''' The four arrays are sent as SAFEARRAYs of VT_R8. The structure does not fix their lengths, so
''' each can differ and is set by the code that fills it.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> Public Structure MODEEXTARRAY
    Dim rDampingElem As Double
    Dim rDampingCompModal As Double
    Dim iMissMass As Integer
    Dim rStiff As Double
    Dim rMass As Double
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_R8)> Dim rParticFactor() As Double
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_R8)> Dim rDirectFactor() As Double
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_R8)> Dim rDynamicRatio() As Double
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_R8)> Dim rStaticRatio() As Double
End Structure

''' <summary>
''' Six flags sent as VARIANT_BOOL come before the two Integer fields; on the COM side a true flag
''' reads as -1 and a false one as 0.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> Public Structure NONLINEARITYARRAY
    <MarshalAs(UnmanagedType.VariantBool)> Dim nlframetc As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim nlframeh As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim nlcabletc As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim nllinktc As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim nllinko As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim TimeDepMatProp As Boolean
    Dim nlgeomtype As Integer
    Dim nlmattype As Integer
End Structure

''' <summary>
''' The largest settings block here, mixing Integers, Doubles and VARIANT_BOOL flags. Its field
''' order is the layout COM callers see, so adding a field in the middle shifts every later field
''' for any consumer built against the old order.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> Public Structure SOLUTIONCONTROLARRAY
    Dim MaxModes As Integer
    Dim MinModes As Integer
    Dim ModeType As Integer
    Dim EigenTol As Double
    Dim EigenCutOff As Double
    Dim EigenShiftFreq As Double
    Dim AllowAutoFreqShift As Integer
    Dim NumBucklingModes As Integer
    Dim nstep As Integer
    Dim DT As Double
    Dim DTMax As Double
    Dim DTMin As Double
    Dim MaxFailedSubSteps As Integer
    Dim MaxTotalSteps As Integer
    Dim TolConvF As Double
    Dim TolConvD As Double
    Dim toleventF As Double
    Dim TolEventD As Double
    Dim MaxIterCS As Integer
    Dim MaxIterNR As Integer
    <MarshalAs(UnmanagedType.VariantBool)> Dim UseEventStepping As Boolean
    Dim MaxLineSearchPerIter As Integer
    Dim TolLineSearch As Double
    Dim LineSearchStepFact As Double
    Dim control As Integer
    Dim unloadtype As Integer
    <MarshalAs(UnmanagedType.VariantBool)> Dim SaveMultipleSteps As Boolean
    Dim MinSavedStates As Integer
    Dim MaxSavedStates As Integer
    <MarshalAs(UnmanagedType.VariantBool)> Dim saveinitialstatefirst As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim saveinitialstateother As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim savefirstevent As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim saveeveryevent As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim savemaxmin As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim saveslopechange As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim PositiveOnly As Boolean
    Dim minsteps As Integer
    Dim maxsteps As Integer
    Dim TargetDisp As Double
    Dim DispType As Integer
    Dim tstat As Double
    Dim ftol As Double
    Dim etol As Double
    Dim Cf As Double
    Dim itmax As Integer
    Dim itmin As Integer
    Dim StagedSaveOption As Integer
    Dim StagedMinSteps As Integer
    Dim StagedMinStepsTD As Integer
End Structure

''' <summary>
''' Numberlnumbers is its own Integer, stored beside the lnumber SAFEARRAY of VT_I4. Nothing ties it
''' to the array length, so code that resizes lnumber must update it as well.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> Public Structure S_AD
    Dim mlnumber As Integer
    Dim vcnumber As Integer
    Dim sf As Double
    Dim lmin As Integer
    Dim lmax As Integer
    Dim Numberlnumbers As Integer
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_I4)> Dim lnumber() As Integer
    Dim tmpAssignNum As Integer
End Structure

''' <summary>
''' Embeds five preference structures by value. It then carries flags and Integers that
''' S_DesignPrefOverData also declares, such as IRanSuccessfully, FORM_GRAY and FormCancelled, but
''' each structure holds its own fields.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> Public Structure S_DesignComboData
    Dim flag As Integer
    Dim ComboType As Integer
    Dim DesignCodeType As Integer
    <MarshalAs(UnmanagedType.Struct)> Dim SteelPreferences As SAP2000Form.S_SteelPreferences
    <MarshalAs(UnmanagedType.Struct)> Dim ConcretePreferences As SAP2000Form.S_ConcretePreferences
    <MarshalAs(UnmanagedType.Struct)> Dim AluminumPreferences As SAP2000Form.S_AluminumPreferences
    <MarshalAs(UnmanagedType.Struct)> Dim ColdFormedPreferences As SAP2000Form.S_ColdFormedPreferences
    <MarshalAs(UnmanagedType.Struct)> Dim BridgeDesignPreferences As SAP2000Form.S_BridgeDesignPreferences
    <MarshalAs(UnmanagedType.VariantBool)> Dim SteelResultsAvailable As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim ConcreteResultsAvailable As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim ConcreteEnvelopesAvailable As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim AluminumResultsAvailable As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim ColdFormedResultsAvailable As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim UserDefaultCombo As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim IRanSuccessfully As Boolean
    Dim FORM_GRAY As Integer
    Dim FormCancelled As Integer
    <MarshalAs(UnmanagedType.VariantBool)> Dim ChineseVersion As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim IndianVersion As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim UseExternalResourceFile As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim ModelIsUnlocked As Boolean
End Structure

''' <summary>
''' item has no MarshalAs attribute, so it takes the interop marshaler's default for a String array,
''' unlike the annotated arrays elsewhere here. NumberItems is stored beside it as a separate
''' Integer.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> Public Structure S_DesignPrefOverData
    Dim DesignCodeType As Integer
    Dim flag As Integer
    Dim PrefOverMode As Integer
    <MarshalAs(UnmanagedType.Struct)> Dim InDBZeroFormat As SAP2000Form.S_InDBZeroFormat
    <MarshalAs(UnmanagedType.Struct)> Dim InDBFormat As SAP2000Form.S_InDBFormat
    <MarshalAs(UnmanagedType.VariantBool)> Dim DBAlwaysUseCurrentUnits As Boolean
    <MarshalAs(UnmanagedType.Struct)> Dim InDBIndex As SAP2000Form.S_InDBIndex
    <MarshalAs(UnmanagedType.VariantBool)> Dim IRanSuccessfully As Boolean
    Dim FORM_GRAY As Integer
    Dim FormCancelled As Integer
    <MarshalAs(UnmanagedType.VariantBool)> Dim ChineseVersion As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim IndianVersion As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim UseExternalResourceFile As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Dim ModelIsUnlocked As Boolean
    Dim NumberItems As Integer
    Dim item() As String
End Structure

''' <summary>
''' Three fields: two Integers with a Double between them.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> Public Structure S_RF
    Dim mlnumber As Integer
    Dim nlane As Integer
    Dim sf As Double
End Structure

''' <summary>
''' NoStop is the only Boolean, and it is sent as a VARIANT_BOOL.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> Public Structure TARGETFORCEARRAY
    Dim TolConvF As Double
    Dim MaxIter As Integer
    <MarshalAs(UnmanagedType.VariantBool)> Dim NoStop As Boolean
    Dim AccelFact As Double
End Structure

''' <summary>
''' NumberOperations is a separate Integer next to seven SAFEARRAY fields, from Operation through
''' sf. The code that fills them sets their lengths, and the two strings are sent as BSTRs.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> Public Structure TYNLStage
    Dim duration As Double
    <MarshalAs(UnmanagedType.BStr)> Dim Comment As String
    <MarshalAs(UnmanagedType.VariantBool)> Dim output As Boolean
    <MarshalAs(UnmanagedType.BStr)> Dim OutputName As String
    Dim NumberOperations As Integer
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_I4)> Dim Operation() As Integer
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_I4)> Dim ObjectType() As Integer
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_I4)> Dim obj() As Integer
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_R8)> Dim Age() As Double
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_I4)> Dim ltype() As Integer
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_I4)> Dim load() As Integer
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_R8)> Dim sf() As Double
End Structure

''' <summary>
''' Three Doubles in x, y, z order, marshalled as 24 contiguous bytes under the default sequential
''' layout.
''' </summary>
<Runtime.InteropServices.ComVisible(True)> Public Structure TYPoint
    Dim x As Double
    Dim y As Double
    Dim z As Double
End Structure
