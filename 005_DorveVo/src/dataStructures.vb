' Declares COM-visible structures that carry analysis case data across COM, with MarshalAs
' attributes fixing how each field crosses: Booleans as VARIANT_BOOL, strings as BSTR, and arrays
' as SAFEARRAYs of doubles, integers or records. ANALYSISCASEARRAY is the large record and holds
' the others, either as nested structures or as record arrays. Every array is declared after an
' Integer count field whose name matches it. The array carries its own bounds apart from that
' count, so code that fills or resizes one must update the other.
Option Explicit On

Imports System.Runtime.InteropServices

<ComVisible(True)> _
Public Structure ADDITIONALFREQUENCIESARRAY
    ''' <summary>
    ''' VariantBool sends these flags as the 16-bit COM VARIANT_BOOL, where True is -1 and False is
    ''' 0, instead of the default 4-byte Win32 BOOL.
    ''' </summary>
    <MarshalAs(UnmanagedType.VariantBool)> Public FreqAddModal As Boolean       'load cases the user has selected (modal for example)
    <MarshalAs(UnmanagedType.VariantBool)> Public FreqAddModalDev As Boolean    'load cases the user has selected for deviations (modal for example) need to add default
    <MarshalAs(UnmanagedType.VariantBool)> Public FreqAddSpecified As Boolean   'frequency the user added 
    ''' <summary>
    ''' Count matched by name with FreqModalDev below, so set it whenever that array is resized.
    ''' </summary>
    Public FreqNumModalDev As Integer   'frequency the user added 
    ''' <summary>
    ''' Goes across as a SAFEARRAY of VT_R8, which is 8-byte doubles.
    ''' </summary>
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_R8)> Public FreqModalDev() As Double
    Public FreqNumSpecified As Integer    'load cases the user has selected for deviations (modal for example) need to add default
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_R8)> Public FreqSpecified() As Double
End Structure

<ComVisible(True)> _
Public Structure ANALYSISCASEARRAY

    ''' <summary>
    ''' BStr makes each string a length-prefixed COM BSTR instead of a plain character pointer.
    ''' </summary>
    <MarshalAs(UnmanagedType.BStr)> Public Name As String

    <MarshalAs(UnmanagedType.BStr)> Public GUID As String

    <MarshalAs(UnmanagedType.BStr)> Public notes As String
    <MarshalAs(UnmanagedType.BStr)> Public oldname As String
    Public casetype As Integer
    Public ntype As Integer                         'types of loads
    Public previous As Integer      'previous load condition number
    Public modalcase As Integer
    Public HyperStaticCase As Integer
    Public Auto As Integer
    Public atype As Integer

    Public NumberLAs As Integer
    ''' <summary>
    ''' VT_RECORD with SafeArrayUserDefinedSubType sends an array of LAARRAY records, so LAARRAY
    ''' itself must be a structure that COM can marshal as a record.
    ''' </summary>
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_RECORD, SafeArrayUserDefinedSubType:=GetType(LAARRAY))> Public LA() As LAARRAY

    Public ndjoints As Integer
    ''' <summary>
    ''' The element type is nested in SAP2000Form, so this structure's layout depends on that type.
    ''' </summary>
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_RECORD, SafeArrayUserDefinedSubType:=GetType(SAP2000Form.TYNLCDisp))> Public djoints() As SAP2000Form.TYNLCDisp

    Public nstages As Integer
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_RECORD, SafeArrayUserDefinedSubType:=GetType(TYNLStage))> Public Stage() As TYNLStage

    <MarshalAs(UnmanagedType.VariantBool)> Public loadnewonly As Boolean

    Public dirtype As Integer
    Public dirSF As Double
    Public modc As Integer
    Public PeriodicRigidCombType As Integer
    Public f1 As Double
    Public F2 As Double
    Public td As Double
    Public DampType As Integer
    Public Damp As Double
    Public solutiontype As Integer
    Public MotionType As Integer

    ''' <summary>
    ''' Nested structures are held inline as values, so assigning an ANALYSISCASEARRAY copies them,
    ''' but every array field in the copy still refers to the same array as the source.
    ''' </summary>
    <MarshalAs(UnmanagedType.Struct)> Public Integration As INTEGRATIONARRAY
    <MarshalAs(UnmanagedType.Struct)> Public SolControl As SOLUTIONCONTROLARRAY
    <MarshalAs(UnmanagedType.Struct)> Public Nonlinearity As NONLINEARITYARRAY
    <MarshalAs(UnmanagedType.Struct)> Public TargetForce As TARGETFORCEARRAY

    Public numberMDs As Integer
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_RECORD, SafeArrayUserDefinedSubType:=GetType(MDARRAY))> Public Md() As MDARRAY

    Public numberFDs As Integer
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_RECORD, SafeArrayUserDefinedSubType:=GetType(FDARRAY))> Public FD() As FDARRAY

    <MarshalAs(UnmanagedType.Struct)> Public dd As DDARRAY

    Public nlanes As Integer
    Public NumberADs As Integer
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_RECORD, SafeArrayUserDefinedSubType:=GetType(S_AD))> Public AD() As S_AD
    Public NumberRFs As Integer
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_RECORD, SafeArrayUserDefinedSubType:=GetType(S_RF))> Public RF() As S_RF

    Public FreqFirst As Double
    Public FreqLast As Double
    Public FreqNumIncs As Integer

    <MarshalAs(UnmanagedType.Struct)> Public AddFreqs As ADDITIONALFREQUENCIESARRAY

    <MarshalAs(UnmanagedType.Struct)> Public HysDamping As HYSTERETICDAMPINGARRAY

    Public DesignType As Integer
    Public DesignTypeOption As Integer
    Public eccenacase As Integer
    Public Eccen As Double
    ''' <summary>
    ''' This is the only count ahead of the three Override arrays, so all three share it and should
    ''' be sized alike.
    ''' </summary>
    Public NumOverride As Integer
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_I4)> Public OverrideStory() As Integer
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_I4)> Public OverrideDiaph() As Integer
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_R8)> Public OverrideValue() As Double

    <MarshalAs(UnmanagedType.VariantBool)> Public resultsavailable As Boolean
    Public kStatus As Integer
    Public j1Step As Integer
    Public j2Step As Integer
    <MarshalAs(UnmanagedType.VariantBool)> Public ResultsSaved As Boolean
    Public resultstype As Integer
    Public nresults As Integer
    <MarshalAs(UnmanagedType.VariantBool)> Public SelectedForRun As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Public SelectedForSavingResults As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Public SelectedForDeletingResults As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Public SelectedForRecovery As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Public SelectedForPrinting As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Public SelectedForOutput As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Public Selected As Boolean
    <MarshalAs(UnmanagedType.VariantBool)> Public alive As Boolean
    Public n As Integer
    Public ListOrder As Integer

    <MarshalAs(UnmanagedType.VariantBool)> Public generated As Boolean


    Public NumberModeExts As Integer
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_RECORD, SafeArrayUserDefinedSubType:=GetType(MODEEXTARRAY))> Public ModeExt() As MODEEXTARRAY

End Structure

<ComVisible(True)> _
Public Structure ANALYSISCASEARRAY01

    ''' <summary>
    ''' Holds only the NumberADs and AD pair, declared exactly as in ANALYSISCASEARRAY, so the two
    ''' fields copy one for one between the structures.
    ''' </summary>
    Public NumberADs As Integer
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_RECORD, SafeArrayUserDefinedSubType:=GetType(S_AD))> Public AD() As S_AD

End Structure

<ComVisible(True)> _
Public Structure DDARRAY
    ''' <summary>
    ''' Every field is a Double, so DDARRAY needs no MarshalAs and lays out as six consecutive
    ''' 8-byte values.
    ''' </summary>
    Public dampa As Double
    Public dampb As Double
    Public dampf1 As Double
    Public dampf2 As Double
    Public dampd1 As Double
    Public dampd2 As Double
End Structure

<ComVisible(True)> _
Public Structure FDARRAY
    Public freq As Double
    Public Damp As Double
End Structure
<ComVisible(True)> _
Public Structure HYSTERETICDAMPINGARRAY
    ''' <summary>
    ''' HysIntNumFreqs is the one count ahead of the three interpolation arrays, so all three should
    ''' be resized together.
    ''' </summary>
    Public HysDampingType As Integer
    Public HysConMassCoeff As Double
    Public HysConStiffCoeff As Double
    Public HysIntFreqUnits As Integer
    Public HysIntNumFreqs As Integer
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_R8)> Public HysIntFreq() As Double
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_R8)> Public HysIntMassCoeff() As Double
    <MarshalAs(UnmanagedType.SafeArray, SafeArraySubType:=VarEnum.VT_R8)> Public HysIntStiffCoeff() As Double
End Structure
