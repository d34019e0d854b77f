' COM-visible value type holding one window's drafting-handle state: the mouse-down position and
' handle owner, the highlighted object, and arrays of points, lines, areas, texts and owners with
' their counts. Booleans marshal as VARIANT_BOOL and strings as BSTR for COM clients.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
<ComVisible(True)>
Public Structure strDraftingHandles
    Public ipw As Integer
    <MarshalAsAttribute(UnmanagedType.VariantBool)> Public Active As Boolean
    <MarshalAsAttribute(UnmanagedType.BStr)> Public type As String
    <MarshalAsAttribute(UnmanagedType.VariantBool)> Public MouseDownForHandle As Boolean
    Public MouseDownX As Double
    Public MouseDownY As Double
    Public MouseDownHandleOwnerNo As Integer
    <MarshalAsAttribute(UnmanagedType.VariantBool)> Public PerformSpecialMouseUpAction As Boolean
    <MarshalAsAttribute(UnmanagedType.VariantBool)> Public MouseDown As Boolean
    Public HighlitedObjectNumber As Integer
    <MarshalAsAttribute(UnmanagedType.BStr)> Public HighlitedObjectType As String
    Public NumberPoints As Integer
    Public NumberLines As Integer
    Public NumberAreas As Integer
    Public NumberTexts As Integer
    Public NumberOwners As Integer
    Public Points() As strDraftingPoint
    Public lines() As strDraftingLine
    Public Areas() As strDraftingArea
    Public Texts() As strDraftingText
    Public Owners() As strDraftingOwner
    ''' <summary>
    ''' Zeroes every count and reallocates each array with a single element at index 0. Until this
    ''' runs the arrays are Nothing; afterwards they exist while the counts report no items.
    ''' </summary>
    Public Sub Initialize()
        NumberPoints = 0
        NumberLines = 0
        NumberAreas = 0
        NumberTexts = 0
        NumberOwners = 0
        ReDim Points(0)
        ReDim lines(0)
        ReDim Areas(0)
        ReDim Texts(0)
        ReDim Owners(0)
    End Sub
End Structure
