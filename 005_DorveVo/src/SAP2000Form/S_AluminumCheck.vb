' Carries a flat set of aluminum check values as one COM-visible value type: a nested
' S_AluminumCheckSummary, then ratio, location and equation fields, material and section values,
' allowable and critical stresses, major and minor shear groups, and deflection values, limits and
' ratios. Nothing here computes; code elsewhere fills and reads the fields, and
' S_AluminumEnvelopes embeds one of these as its Details field. A new instance starts with every
' number at 0, every flag False and every string Nothing.
Namespace SAP2000Form

    ''' <summary>
    ''' ComVisible exposes the structure to COM. A Visual Basic structure is laid out sequentially
    ''' by default, so inserting, removing or reordering a field moves every later field for
    ''' unmanaged callers.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure S_AluminumCheck
        ''' <summary>
        ''' Dim inside a Structure declares a Public field, so this and every field below is public.
        ''' The summary is stored inline and is copied along with the enclosing value.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> Dim AluminumCheckSummary As S_AluminumCheckSummary
        Dim Ifail As Integer
        Dim PMMRatioFailure As Integer
        Dim PMMRatioWarning As Integer
        Dim CT As Integer
        Dim ratio As Double
        Dim Loc As Double
        ''' <summary>
        ''' BStr marshals the string as a COM BSTR, and a string left as Nothing crosses as a null
        ''' BSTR.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim LEQ As String
        Dim x1 As Double
        Dim x2 As Double
        Dim x3 As Double
        Dim a11 As Double
        Dim Bminor As Double
        Dim Bmajor As Double
        Dim fac As Double
        Dim Fat As Double
        Dim FBminor As Double
        Dim FBmajor As Double
        Dim FPEminor As Double
        Dim FPEmajor As Double
        Dim CMminor As Double
        Dim CMmajor As Double
        Dim CB As Double
        Dim xkminor As Double
        Dim xkmajor As Double
        Dim xlminor As Double
        Dim xlmajor As Double
        Dim xp As Double
        Dim XVmajor As Double
        Dim XVminor As Double
        Dim XTorsion As Double
        Dim XMminor As Double
        Dim XMmajor As Double
        Dim XMminorPrincipal As Double
        Dim XMmajorPrincipal As Double
        Dim ICOM As Integer
        Dim lateralfactor As Double
        ''' <summary>
        ''' VariantBool sends True as -1 and False as 0 in two bytes. Without it a Boolean field
        ''' would marshal as a four-byte Win32 BOOL, which would change the layout for COM callers.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim UseLateralFactor As Boolean
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim BridgeTypeStructure As Boolean
        Dim nu As Double
        Dim nY As Double
        Dim NA As Double
        Dim Phiy As Double
        Dim phib As Double
        Dim Phic As Double
        Dim Phiu As Double
        Dim Phicc As Double
        Dim Phicp As Double
        Dim PHIV As Double
        Dim Phivp As Double
        Dim Phiw As Double
        ''' <summary>
        ''' These four flags are independent fields. The structure does not enforce any combination
        ''' of them, so whatever pairing is valid is left to the code that sets them.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim WroughtAlloy As Boolean
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim CastAlloy As Boolean
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim MoldCast As Boolean
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim SandCast As Boolean
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim AlumDesignation As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim Temper As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Dim TModifier As String
        Dim Fty As Double
        Dim Ftu As Double
        Dim Fcy As Double
        Dim Fsy As Double
        Dim Fsu As Double
        Dim fy As Double
        ''' <summary>
        ''' Six B, D, C triples follow, one for each suffix (fc, fp, ft, br, tb, fs). Visual Basic
        ''' names are case-insensitive, so a new field that differs from one of these only by case
        ''' would collide with it.
        ''' </summary>
        Dim bfc As Double
        Dim Dfc As Double
        Dim Cfc As Double
        Dim Bfp As Double
        Dim Dfp As Double
        Dim Cfp As Double
        Dim Bft As Double
        Dim Dft As Double
        Dim Cft As Double
        Dim Bbr As Double
        Dim Dbr As Double
        Dim Cbr As Double
        Dim Btb As Double
        Dim Dtb As Double
        Dim Ctb As Double
        Dim Bfs As Double
        Dim Dfs As Double
        Dim Cfs As Double
        ''' <summary>
        ''' K1C through c2, like xkmajor, CMmajor, CB, fy and the FB and FV allowables, have the
        ''' same name and type as fields in S_AluminumData. Nothing here copies between the two
        ''' structures.
        ''' </summary>
        Dim K1C As Double
        Dim K2C As Double
        Dim K1B As Double
        Dim K2B As Double
        Dim KtSafetyFactor As Double
        Dim c1 As Double
        Dim c2 As Double
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim NearWeldSection As Boolean
        Dim fac0 As Double
        Dim FcFlange As Double
        Dim FcWeb As Double
        Dim FbTensionMajor As Double
        Dim FbTensionMinor As Double
        Dim FbFlangeCompressionMajor As Double
        Dim FbFlangeCompressionMinor As Double
        Dim FbWebCompressionMajor As Double
        Dim FbWebCompressionMinor As Double
        Dim FecAxial As Double
        Dim FcrAxial As Double
        Dim FrcAxial As Double
        Dim FebMajor As Double
        Dim FcrMajor As Double
        Dim FrbMajor As Double
        Dim FebMinor As Double
        Dim FcrMinor As Double
        Dim FrbMinor As Double
        ''' <summary>
        ''' The major and minor shear groups run in the same order. Failure and warning fields are
        ''' Integer, and the ratio, force and allowable fields are Double.
        ''' </summary>
        Dim VRatioMajorFailure As Integer
        Dim VRatioMajorWarning As Integer
        Dim VRmajor As Double
        Dim VLOCmajor As Integer
        Dim Vmajor As Double
        Dim FVmajor As Double
        Dim VRatioMinorFailure As Integer
        Dim VRatioMinorWarning As Integer
        Dim VRminor As Double
        Dim VLOCminor As Double
        Dim Vminor As Double
        Dim FVminor As Double
        ''' <summary>
        ''' Six cases (DL, DLnsf, SDL, LL, TL, TLMC) each appear as a deflection, a limit and a
        ''' ratio, matched by suffix. RatioDeflectionMax is a separate field that stays 0 until
        ''' something sets it.
        ''' </summary>
        Dim DeflectionDL As Double
        Dim DeflectionDLnsf As Double
        Dim DeflectionSDL As Double
        Dim DeflectionLL As Double
        Dim DeflectionTL As Double
        Dim DeflectionTLMC As Double
        Dim LimitDeflectionDL As Double
        Dim LimitDeflectionDLnsf As Double
        Dim LimitDeflectionSDL As Double
        Dim LimitDeflectionLL As Double
        Dim LimitDeflectionTL As Double
        Dim LimitDeflectionTLMC As Double
        Dim RatioDeflectionDL As Double
        Dim RatioDeflectionDLnsf As Double
        Dim RatioDeflectionSDL As Double
        Dim RatioDeflectionLL As Double
        Dim RatioDeflectionTL As Double
        Dim RatioDeflectionTLMC As Double
        Dim RatioDeflectionMax As Double
    End Structure

End Namespace
