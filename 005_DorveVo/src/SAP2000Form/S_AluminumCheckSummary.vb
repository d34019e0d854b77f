' Holds integer status fields, a governing ratio with its type, combination, special-combo flag
' and location. The same value is embedded inline in S_AluminumCheck and S_AluminumEnvelopes, so
' each copy is independent.
Namespace SAP2000Form

    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Structure S_AluminumCheckSummary
        Dim Done As Integer
        Dim Fail As Integer
        Dim Failure As Integer
        Dim Warning As Integer
        Dim ratio As Double
        Dim RatioType As Integer
        Dim Combo As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim IsSpecialCombo As Boolean
        Dim Loc As Double
    End Structure

End Namespace
