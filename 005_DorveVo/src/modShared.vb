' Defines COM-visible structures for drafting lines, areas, points, text and owners, plus a module
' holding two global fields shared across the project. Option Strict Off permits implicit
' narrowing conversions and late binding throughout the code that follows.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Each endpoint is three Doubles; clr and alpha are separate Integers, and IsDotted is sent as a
''' VARIANT_BOOL.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> Public Structure strDraftingLine
    Dim OwnerId As Integer
    Dim x1 As Double
    Dim y1 As Double
    Dim z1 As Double
    Dim x2 As Double
    Dim y2 As Double
    Dim z2 As Double

    Dim clr As Integer

    Dim alpha As Integer
    <MarshalAs(UnmanagedType.VariantBool)> Dim IsDotted As Boolean

    Dim width As Double
End Structure

''' <summary>
''' Unlike the other drafting structures, its coordinates are Single arrays, stored beside Numpt as
''' a separate count.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> Public Structure strDraftingArea
    Dim OwnerId As Integer
    Dim Numpt As Integer

    Dim x() As Single
    Dim y() As Single
    Dim z() As Single

    Dim clr As Integer
    Dim alpha As Integer

End Structure

''' <summary>
''' Holds both a real position and a projected one, with HProj as one more projected value.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> Public Structure strDraftingPoint
    Dim OwnerId As Integer
    Dim Xreal As Double
    Dim Yreal As Double
    Dim Zreal As Double
    Dim XProj As Double
    Dim YProj As Double
    Dim ZProj As Double
    Dim HProj As Double
    Dim clr As Integer
    Dim alpha As Integer
    Dim size As Double
End Structure

<System.Runtime.InteropServices.ComVisible(True)> Public Structure strDraftingText
    Dim OwnerId As Integer
    <MarshalAs(UnmanagedType.BStr)> Dim Info As String
    Dim X As Double
    Dim Y As Double
    Dim Z As Double
    Dim clr As Integer
    Dim alpha As Integer
    Dim size As Double
    Dim angle As Double
End Structure

''' <summary>
''' The only drafting structure with no OwnerId field.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> Public Structure strDraftingOwner

    <MarshalAs(UnmanagedType.BStr)> Dim Info As String
    Dim X As Double
    Dim Y As Double
    Dim Z As Double
    Dim dx As Double
    Dim dy As Double
    <MarshalAs(UnmanagedType.VariantBool)> Dim PerformSpecialMouseUpAction As Boolean

End Structure

<System.Runtime.InteropServices.ComVisible(True)> Module modShared

    ''' <summary>
    ''' Public module-level fields are shared by all code in the project, so any caller can change
    ''' them and every reader sees the latest value.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> Public GlobalToolisDrawing As Boolean
    <System.Runtime.InteropServices.ComVisible(True)> Public GlobalDAXY As SAP2000Form.DAXYARRAY

End Module
