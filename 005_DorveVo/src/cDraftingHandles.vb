' Keeps one shared set of editing handles for the object highlighted in a model window, and draws,
' hit-tests and drags them. ShowObjectNodes resets the shared DraftingHandles record and activates
' it. It then builds owners and handle points at the point, line-end or area-vertex coordinates
' read from cSapDataStructures, and DrawDraftingHandles paints them through GDI+ calls or the
' child form's DirectX lists. On mouse down, MouseDownForPointerToolCheck and
' PerformHandleMouseDown test the click against the stored points, lines and texts and record
' which owner was grabbed. PerformHandleMouseMove draws rubber-band lines chosen by the type
' string, and PerformHandleMouseUp clears the DirectX lists and resets the record. All collections
' are 1-based arrays with separate counts, and each item's OwnerId indexes the Owners array, so
' that owner must exist before drawing or clicking.
Imports DorveVo.SAP2000Form

Public Class cDraftingHandles

#Region " DataStructures "
    ''' <summary>
    ''' One straight handle segment between two model-space ends. OwnerId ties it to an entry in
    ''' Owners, and clr is passed to both drawing paths. IsDotted, width and alpha reach only the
    ''' GDI+ DrawLine call in DrawDraftingHandles; the DirectX line call does not receive them.
    ''' </summary>
    Structure strDraftingLine
        Dim OwnerId As Integer
        Dim x1 As Double
        Dim y1 As Double
        Dim z1 As Double
        Dim x2 As Double
        Dim y2 As Double
        Dim z2 As Double
        Dim clr As Integer
        Dim alpha As Integer
        Dim IsDotted As Boolean
        Dim width As Double
    End Structure
    ''' <summary>
    ''' A filled polygon handle whose vertices sit in x, y and z at indices 1 to Numpt.
    ''' AddDraftingHandlesArea sizes these arrays 0 to Numpt, so slot 0 stays unused, and it narrows
    ''' the caller's Double coordinates to Single when copying.
    ''' </summary>
    Structure strDraftingArea
        Dim OwnerId As Integer
        Dim Numpt As Integer
        Dim x() As Single
        Dim y() As Single
        Dim z() As Single
        Dim clr As Integer
        Dim alpha As Integer
    End Structure
    ''' <summary>
    ''' A handle point. Xreal, Yreal and Zreal hold the model coordinates that the drawing code
    ''' uses. XProj and YProj are what the GDI+ hit tests compare with the cursor;
    ''' AddDraftingHandlesPoint fills all four projected fields once, when the point is added.
    ''' </summary>
    Structure strDraftingPoint
        Dim OwnerId As Integer
        Dim clr As Integer
        Dim alpha As Integer
        Dim XProj, YProj, ZProj, HProj As Double
        Dim Xreal, Yreal, Zreal As Double
    End Structure
    ''' <summary>
    ''' What a group of handles belongs to. Info is a label and X, Y, Z the position the owner was
    ''' created at. dx and dy are the handle size that DrawDraftingHandles passes to the circle
    ''' drawing for every point of this owner. PerformSpecialMouseUpAction is copied into the shared
    ''' record when one of the owner's handles is clicked.
    ''' </summary>
    Structure strDraftingOwner
        Dim Info As String
        Dim X As Double
        Dim Y As Double
        Dim Z As Double
        Dim dx As Double
        Dim dy As Double
        Dim PerformSpecialMouseUpAction As Boolean
    End Structure
    ''' <summary>
    ''' A text label handle anchored at X, Y, Z. The angle is in degrees, since DrawDraftingHandles
    ''' converts it with PI/180, and size is passed to the stick-font drawing on the GDI+ path.
    ''' </summary>
    Structure strDraftingText
        Dim OwnerId As Integer
        Dim Info As String
        Dim angle As Double
        Dim size As Double
        Dim X As Double
        Dim Y As Double
        Dim Z As Double
        Dim clr As Integer
        Dim alpha As Integer
    End Structure
    ''' <summary>
    ''' The complete handle state for one window. It holds the activity and mouse flags, the window
    ''' number ipw, the highlighted object, the five 1-based collections with their counts, and
    ''' type, the string that selects mouse-move and mouse-up behaviour.
    ''' </summary>
    Structure strDraftingHandles
        ''' <summary>
        ''' Set by ActivateDraftingHandles and DeactivateDraftingHandles and cleared on mouse up;
        ''' MouseDownForPointerToolCheck hit-tests handles only while it is True.
        ''' </summary>
        Dim Active As Boolean
        ''' <summary>
        ''' Set only when a click picked no handle; while it is True, DoSnapForHandles skips its
        ''' hover test and just refreshes the snap display.
        ''' </summary>
        Dim MouseDown As Boolean
        Dim MouseDownForHandle As Boolean
        ''' <summary>
        ''' Owner index of the grabbed handle. The line mouse-move code reads it as endpoint number
        ''' 1 or 2, and the area mouse-move code reads it as the vertex number.
        ''' </summary>
        Dim MouseDownHandleOwnerNo As Integer
        ''' <summary>
        ''' Grab position: the click itself for point and line hits, but the projected text anchor
        ''' for text hits.
        ''' </summary>
        Dim MouseDownX As Double
        Dim MouseDownY As Double
        Dim PerformSpecialMouseUpAction As Boolean

        ''' <summary>
        ''' Window the handles belong to. PerformHandleMouseMove ignores moves from other windows,
        ''' and MouseDownForPointerToolCheck tests handles only for clicks in this window.
        ''' </summary>
        Dim ipw As Integer
        Dim HighlitedObjectNumber As Integer
        Dim HighlitedObjectType As String

        ''' <summary>
        ''' Each count is the highest used index of its array. The Add functions never write index
        ''' 0, and an array may be larger than its count because it grows in steps of 100.
        ''' </summary>
        Dim NumberLines As Integer
        Dim lines() As strDraftingLine
        Dim NumberAreas As Integer
        Dim Areas() As strDraftingArea
        Dim NumberPoints As Integer
        Dim Points() As strDraftingPoint
        Dim NumberOwners As Integer
        Dim Owners() As strDraftingOwner
        Dim NumberTexts As Integer
        Dim Texts() As strDraftingText
        ''' <summary>
        ''' Holds one of the exact strings set by the ShowModificationHandles functions. Any other
        ''' value, including the empty string set on reset, makes mouse move and mouse up skip their
        ''' type-specific drawing.
        ''' </summary>
        Dim type As String

        ''' <summary>
        ''' Reallocates all five arrays to slots 0 to 1000 with default entries; the counts, flags
        ''' and type are left as they are.
        ''' </summary>
        Public Sub Initialize()
            ReDim lines(1000)
            ReDim Points(1000)
            ReDim Owners(1000)
            ReDim Texts(1000)
            ReDim Areas(1000)
        End Sub
    End Structure
#End Region
    ''' <summary>
    ''' The single shared record through which the functions here share handle state; there is one
    ''' set of handles at a time, tied to the window in ipw.
    ''' </summary>
    Public Shared DraftingHandles As DorveVo.strDraftingHandles
#Region " Set Draft On "
    ''' <summary>
    ''' Only sets the flag. The handles must be built separately, which ShowObjectNodes does right
    ''' after resetting and activating.
    ''' </summary>
    Public Shared Function ActivateDraftingHandles() As Boolean
        DraftingHandles.Active = True
        Return True
    End Function
#End Region
#Region " Set Draft Off "
    ''' <summary>
    ''' Clears only the Active flag and leaves the stored handles in place, so
    ''' MouseDownForPointerToolCheck stops testing them.
    ''' </summary>
    Public Shared Function DeactivateDraftingHandles() As Boolean
        DraftingHandles.Active = False
        Return True
    End Function
#End Region
#Region " InitializeDraftingHandles "
    ''' <summary>
    ''' Resets the shared record for a new highlighted object. It stores the window and object,
    ''' zeroes every count and the grab fields, empties type, and reallocates the arrays to 0..1000.
    ''' Active is not touched, so callers must activate or deactivate afterwards.
    ''' </summary>
    Public Shared Function IntializeDraftingHandles(ByRef ipw As Integer, ByRef HighlitedObjectNumber As Integer, ByRef HighlitedObjectType As String) As Boolean

        DraftingHandles.ipw = ipw
        DraftingHandles.HighlitedObjectNumber = HighlitedObjectNumber
        DraftingHandles.HighlitedObjectType = HighlitedObjectType

        DraftingHandles.NumberLines = 0
        DraftingHandles.NumberPoints = 0
        DraftingHandles.NumberTexts = 0
        DraftingHandles.NumberOwners = 0
        DraftingHandles.NumberAreas = 0
        DraftingHandles.MouseDownForHandle = False
        DraftingHandles.MouseDownHandleOwnerNo = 0
        DraftingHandles.PerformSpecialMouseUpAction = False
        DraftingHandles.type = ""

        ReDim DraftingHandles.lines(1000)
        ReDim DraftingHandles.Points(1000)
        ReDim DraftingHandles.Owners(1000)
        ReDim DraftingHandles.Texts(1000)
        ReDim DraftingHandles.Areas(1000)
        Return True
    End Function
#End Region
#Region " AddDraftingHandlesOwner "
    ''' <summary>
    ''' Appends an owner and returns True. The new owner's index is the new count, so the first
    ''' owner after a reset is 1, and the handles added next must use that number as their OwnerId.
    ''' With UBound 1000 and 1000 owners, 1001 &gt; 1000 triggers ReDim Preserve to 0..1100, which
    ''' keeps the existing entries.
    ''' </summary>
    Private Shared Function AddDraftingHandlesOwner(ByRef Info As String, ByRef X As Double, ByRef Y As Double, ByVal Z As Double, ByRef dx As Double, ByRef dy As Double, Optional ByVal PerformSpecialMouseUpAction As Boolean = False) As Boolean
        If DraftingHandles.NumberOwners + 1 > UBound(DraftingHandles.Owners) Then
            ReDim Preserve DraftingHandles.Owners(DraftingHandles.NumberOwners + 100)
        End If
        DraftingHandles.NumberOwners = DraftingHandles.NumberOwners + 1
        DraftingHandles.Owners(DraftingHandles.NumberOwners).Info = Info
        DraftingHandles.Owners(DraftingHandles.NumberOwners).X = X
        DraftingHandles.Owners(DraftingHandles.NumberOwners).Y = Y
        DraftingHandles.Owners(DraftingHandles.NumberOwners).Z = Z
        DraftingHandles.Owners(DraftingHandles.NumberOwners).dx = dx
        DraftingHandles.Owners(DraftingHandles.NumberOwners).dy = dy
        DraftingHandles.Owners(DraftingHandles.NumberOwners).PerformSpecialMouseUpAction = PerformSpecialMouseUpAction
        Return True
    End Function
#End Region
#Region " AddDraftingHandlesText "
    ''' <summary>
    ''' Appends a text handle using the same grow-by-100 pattern as the other Add functions. A text
    ''' that can be clicked must carry an OwnerId within Owners, because PerformHandleMouseDown
    ''' reads Owners(OwnerId) on a hit.
    ''' </summary>
    Private Shared Function AddDraftingHandlesText(ByRef OwnerId As Integer, ByRef Info As String, ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef clr As Integer, ByRef alpha As Integer, ByRef size As Double, ByRef angle As Double) As Boolean
        If DraftingHandles.NumberTexts + 1 > UBound(DraftingHandles.Texts) Then
            ReDim Preserve DraftingHandles.Texts(DraftingHandles.NumberTexts + 100)
        End If
        DraftingHandles.NumberTexts = DraftingHandles.NumberTexts + 1
        DraftingHandles.Texts(DraftingHandles.NumberTexts).OwnerId = OwnerId
        DraftingHandles.Texts(DraftingHandles.NumberTexts).Info = Info
        DraftingHandles.Texts(DraftingHandles.NumberTexts).angle = angle
        DraftingHandles.Texts(DraftingHandles.NumberTexts).size = size
        DraftingHandles.Texts(DraftingHandles.NumberTexts).X = X
        DraftingHandles.Texts(DraftingHandles.NumberTexts).Y = Y
        DraftingHandles.Texts(DraftingHandles.NumberTexts).Z = Z
        DraftingHandles.Texts(DraftingHandles.NumberTexts).clr = clr
        DraftingHandles.Texts(DraftingHandles.NumberTexts).alpha = alpha
        Return True
    End Function
#End Region
#Region " ChangeTextForSpecificOwnerID "
    ''' <summary>
    ''' Replaces the label of every text whose OwnerId equals the given value, so several texts
    ''' under one owner all change together. If none match, nothing changes and the result is still
    ''' True. OwnerId arrives as Double and is compared against the Integer field after widening.
    ''' </summary>
    Private Shared Function ChangeTextForSpecificOwnerID(ByRef OwnerId As Double, ByRef NewText As String) As Boolean
        Dim it As Integer
        For it = 1 To DraftingHandles.NumberTexts
            If DraftingHandles.Texts(it).OwnerId = OwnerId Then
                DraftingHandles.Texts(it).Info = NewText
            End If
        Next it
        Return True
    End Function
#End Region
#Region " AddDraftingHandlesLine "
    ''' <summary>
    ''' Appends one handle segment with model-space ends. The coordinates are stored unprojected,
    ''' and DrawDraftingHandles projects them, or passes them on unchanged, at each redraw.
    ''' </summary>
    Private Shared Function AddDraftingHandlesLine(ByRef OwnerId As Integer, ByRef x1 As Double, ByRef y1 As Double, ByRef z1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef z2 As Double, ByRef clr As Integer, ByRef alpha As Integer, ByRef IsDotted As Boolean, ByRef width As Double) As Boolean
        If DraftingHandles.NumberLines + 1 > UBound(DraftingHandles.lines) Then
            ReDim Preserve DraftingHandles.lines(DraftingHandles.NumberLines + 100)
        End If
        DraftingHandles.NumberLines = DraftingHandles.NumberLines + 1
        DraftingHandles.lines(DraftingHandles.NumberLines).OwnerId = OwnerId
        DraftingHandles.lines(DraftingHandles.NumberLines).x1 = x1
        DraftingHandles.lines(DraftingHandles.NumberLines).y1 = y1
        DraftingHandles.lines(DraftingHandles.NumberLines).z1 = z1
        DraftingHandles.lines(DraftingHandles.NumberLines).x2 = x2
        DraftingHandles.lines(DraftingHandles.NumberLines).y2 = y2
        DraftingHandles.lines(DraftingHandles.NumberLines).z2 = z2
        DraftingHandles.lines(DraftingHandles.NumberLines).clr = clr
        DraftingHandles.lines(DraftingHandles.NumberLines).alpha = alpha
        DraftingHandles.lines(DraftingHandles.NumberLines).IsDotted = IsDotted
        DraftingHandles.lines(DraftingHandles.NumberLines).width = width
        Return True
    End Function
#End Region
#Region " AddDraftingHandlesArea "
    ''' <summary>
    ''' Appends a polygon handle by copying vertices 1 to NumPt from the caller's arrays, which must
    ''' reach at least index NumPt. Each area gets freshly allocated arrays, so later changes to the
    ''' caller's arrays do not reach it. A NumPt of 0 gives single-slot arrays and copies nothing.
    ''' </summary>
    Private Shared Function AddDraftingHandlesArea(ByRef OwnerId As Integer, ByRef NumPt As Integer, ByRef x() As Double, ByRef y() As Double, ByRef z() As Double, ByRef clr As Integer, ByRef alpha As Integer) As Boolean
        Dim it As Integer

        If DraftingHandles.NumberAreas + 1 > UBound(DraftingHandles.Areas) Then
            ReDim Preserve DraftingHandles.Areas(DraftingHandles.NumberAreas + 100)
        End If
        DraftingHandles.NumberAreas = DraftingHandles.NumberAreas + 1
        DraftingHandles.Areas(DraftingHandles.NumberAreas).OwnerId = OwnerId
        DraftingHandles.Areas(DraftingHandles.NumberAreas).Numpt = NumPt
        ReDim DraftingHandles.Areas(DraftingHandles.NumberAreas).x(0 To NumPt)
        ReDim DraftingHandles.Areas(DraftingHandles.NumberAreas).y(0 To NumPt)
        ReDim DraftingHandles.Areas(DraftingHandles.NumberAreas).z(0 To NumPt)


        ' Index 0 of the source arrays is skipped, which matches the 1-based vertex arrays built
        ' by the diamond builder and the circle drawing.
        For it = 1 To NumPt
            DraftingHandles.Areas(DraftingHandles.NumberAreas).x(it) = x(it)
            DraftingHandles.Areas(DraftingHandles.NumberAreas).y(it) = y(it)
            DraftingHandles.Areas(DraftingHandles.NumberAreas).z(it) = z(it)
        Next it
        DraftingHandles.Areas(DraftingHandles.NumberAreas).clr = clr
        DraftingHandles.Areas(DraftingHandles.NumberAreas).alpha = alpha
        Return True
    End Function
#End Region
#Region " AddDraftingHandlesPoint "
    ''' <summary>
    ''' Appends a handle point and records both its model coordinates and the projected values
    ''' computed for the shared record's window, so IntializeDraftingHandles must have set ipw
    ''' first. It returns False, and the callers in this class do not check the result.
    ''' </summary>
    Private Shared Function AddDraftingHandlesPoint(ByRef OwnerId As Integer, ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef clr As Integer, ByRef alpha As Integer, ws As WINDOWSTATEARRAY) As Boolean
        If DraftingHandles.NumberPoints + 1 > UBound(DraftingHandles.Points) Then
            ReDim Preserve DraftingHandles.Points(DraftingHandles.NumberPoints + 100)
        End If
        DraftingHandles.NumberPoints = DraftingHandles.NumberPoints + 1
        Dim i As Integer
        i = DraftingHandles.NumberPoints
        DraftingHandles.Points(i).OwnerId = OwnerId
        DraftingHandles.Points(i).Xreal = X
        DraftingHandles.Points(i).Yreal = Y
        DraftingHandles.Points(i).Zreal = Z
        ' The projection is taken once, when the point is added. The GDI+ hit tests read XProj and
        ' YProj as stored, while the DirectX path recomputes the screen position from the real
        ' coordinates on each test.
        c2D.SetProjectedCoor(DraftingHandles.ipw, DraftingHandles.Points(i).Xreal, _
                                DraftingHandles.Points(i).Yreal, DraftingHandles.Points(i).Zreal, DraftingHandles.Points(i).XProj, _
                                DraftingHandles.Points(i).YProj, DraftingHandles.Points(i).ZProj, DraftingHandles.Points(i).HProj, ws)

        DraftingHandles.Points(i).clr = clr
        DraftingHandles.Points(i).alpha = alpha
        Return False
    End Function
#End Region
#Region " Add Drawing Node "
    ''' <summary>
    ''' Builds a diamond marker at the midpoint of segment (X1,Y1)-(X2,Y2) as four handle lines plus
    ''' one filled area, all under OwnerId. Pixel is ten screen pixels in model units; the diamond
    ''' reaches Pixel/2 along the segment and Pixel across it. Example with PixelsPerUnit 10 and
    ''' segment (0,0)-(4,0): Pixel is 1, the midpoint is (2,0), NX is 1 and NY is 0, giving vertices
    ''' (1.5,0), (2,-1), (2.5,0) and (2,1).
    ''' </summary>
    Private Shared Function AddDraftingHandlesPoint(ByVal ipw As Integer, ByRef OwnerId As Integer, ByRef X1 As Double, ByRef Y1 As Double, ByRef Z1 As Double, ByRef X2 As Double, ByRef Y2 As Double, ByRef Z2 As Double, ByRef clr As Integer, ByRef alpha As Integer) As Boolean

        Dim Child As ChildForm
        Child = xMdi.GetChildForm(ipw)
        Dim Pixel, rx, ry, NX, NY As Double
        Dim LineX(4), LineY(4), mx, my As Double
        Dim BoxZ(4) As Double

        Pixel = 10 / Child.DllDrawPw.PixelsPerUnit
        rx = Pixel : ry = 1 / Child.DllDrawPw.PixelsPerUnit
        mx = (X1 + X2) / 2.0#
        my = (Y1 + Y2) / 2.0#
        Dim mz As Double = (Z1 + Z2) / 2.0#

        ' Check for Zero length segments
        Dim Length As Double
        ' Length uses only the X and Y differences, so a segment that differs only in Z counts as
        ' zero length and adds nothing. The early return also keeps the divisions below from
        ' dividing by zero.
        Length = Math.Sqrt((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2)
        If Length <= 0.0# Then
            Return False
        End If
        ' (NX, NY) is the segment's unit direction in plan, and (NY, -NX) is perpendicular to it;
        ' vertices 1 and 3 lie along the direction, and 2 and 4 lie across it.
        NX = (X2 - X1) / Length
        NY = (Y2 - Y1) / Length
        LineX(1) = mx + (-Pixel / 2.0# * NX + 0 * NY)
        LineY(1) = my + (-Pixel / 2.0# * NY + 0 * NX)
        BoxZ(1) = mz
        LineX(2) = mx + (0 * NX + rx * NY)
        LineY(2) = my + (0 * NY - rx * NX)
        BoxZ(2) = mz
        LineX(3) = mx + (Pixel / 2.0# * NX + 0 * NY)
        LineY(3) = my + (Pixel / 2.0# * NY + 0 * NX)
        BoxZ(3) = Z1
        LineX(4) = mx + (0 * NX + -rx * NY)
        LineY(4) = my + (0 * NY + rx * NX)
        BoxZ(4) = mz

        ' The four edges close the diamond in the order 1-2-3-4-1. The area call receives the same
        ' vertex arrays at indices 1 to 4, so the fill matches the outline.
        AddDraftingHandlesLine(OwnerId, LineX(1), LineY(1), mz, LineX(2), LineY(2), mz, clr, alpha, False, 1.0#)
        AddDraftingHandlesLine(OwnerId, LineX(2), LineY(2), mz, LineX(3), LineY(3), Z1, clr, alpha, False, 1.0#)
        AddDraftingHandlesLine(OwnerId, LineX(3), LineY(3), Z1, LineX(4), LineY(4), mz, clr, alpha, False, 1.0#)
        AddDraftingHandlesLine(OwnerId, LineX(4), LineY(4), mz, LineX(1), LineY(1), mz, clr, alpha, False, 1.0#)
        AddDraftingHandlesArea(OwnerId, 4, LineX, LineY, BoxZ, clr, alpha)
    End Function
#End Region
#Region " Draw Node "
    ''' <summary>
    ''' Draws a square of half-width dx and half-height dy around a point using one-pixel GDI+
    ''' lines, and fills it at alpha 128 when isFilled is set. The window's Orthoview value decides
    ''' where the offsets are applied. For 3 the corners are built from the coordinates as given;
    ''' for 4 the centre is projected first and dx, dy are added to the projected position; for any
    ''' other value each model-space corner is projected on its own at the same Z.
    ''' </summary>
    Private Function DrawPointNode(ByVal ipw As Integer, ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef dx As Double, ByRef dy As Double, ByRef clr As Integer, ws As WINDOWSTATEARRAY, Optional ByVal isFilled As Boolean = False) As Boolean


        Dim Child As ChildForm
        Child = xMdi.GetChildForm(ipw)

        Dim ix1, iy1, ix2, iy2, ix3, iy3, ix4, iy4 As Double
        Dim ix1zero, iy1zero, ix2zero, iy2zero, ix3zero, iy3zero, ix4zero, iy4zero As Double
        Dim iz1zero, iz2zero, iz3zero, iz4zero As Double
        If cSapDataStructures.ws(ipw).Display.Orthoview = 3 Then
            ix1 = X - dx : iy1 = Y - dy
            ix2 = X + dx : iy2 = Y - dy
            ix3 = X + dx : iy3 = Y + dy
            ix4 = X - dx : iy4 = Y + dy
            ' The line width 1/PixelsPerUnit is one pixel in drawing units, for example 0.05 at 20
            ' pixels per unit.
            cGdiPlus.DrawLine(ipw, ix1, iy1, ix2, iy2, clr, (1 / Child.DllDrawPw.PixelsPerUnit), False, 128, False, 0, False)
            cGdiPlus.DrawLine(ipw, ix2, iy2, ix3, iy3, clr, (1 / Child.DllDrawPw.PixelsPerUnit), False, 128, False, 0, False)
            cGdiPlus.DrawLine(ipw, ix3, iy3, ix4, iy4, clr, (1 / Child.DllDrawPw.PixelsPerUnit), False, 128, False, 0, False)
            cGdiPlus.DrawLine(ipw, ix4, iy4, ix1, iy1, clr, (1 / Child.DllDrawPw.PixelsPerUnit), False, 128, False, 0, False)
        ElseIf cSapDataStructures.ws(ipw).Display.Orthoview = 4 Then
            ' Only the projected x and y of the centre, ix1zero and iy1zero, are read afterwards.
            c2D.SetProjectedCoor(ipw, X, Y, Z, ix1zero, iy1zero, iz1zero, iz2zero, ws)
            ix1 = ix1zero - dx : iy1 = iy1zero - dy
            ix2 = ix1zero + dx : iy2 = iy1zero - dy
            ix3 = ix1zero + dx : iy3 = iy1zero + dy
            ix4 = ix1zero - dx : iy4 = iy1zero + dy
            cGdiPlus.DrawLine(ipw, ix1, iy1, ix2, iy2, clr, (1 / Child.DllDrawPw.PixelsPerUnit), False, 128, False, 0, False)
            cGdiPlus.DrawLine(ipw, ix2, iy2, ix3, iy3, clr, (1 / Child.DllDrawPw.PixelsPerUnit), False, 128, False, 0, False)
            cGdiPlus.DrawLine(ipw, ix3, iy3, ix4, iy4, clr, (1 / Child.DllDrawPw.PixelsPerUnit), False, 128, False, 0, False)
            cGdiPlus.DrawLine(ipw, ix4, iy4, ix1, iy1, clr, (1 / Child.DllDrawPw.PixelsPerUnit), False, 128, False, 0, False)
        Else
            ix1 = X - dx : iy1 = Y - dy
            ix2 = X + dx : iy2 = Y - dy
            ix3 = X + dx : iy3 = Y + dy
            ix4 = X - dx : iy4 = Y + dy
            c2D.SetProjectedCoor(ipw, ix1, iy1, Z, ix1zero, iy1zero, iz1zero, iz4zero, ws)
            c2D.SetProjectedCoor(ipw, ix2, iy2, Z, ix2zero, iy2zero, iz1zero, iz4zero, ws)
            c2D.SetProjectedCoor(ipw, ix3, iy3, Z, ix3zero, iy3zero, iz1zero, iz4zero, ws)
            c2D.SetProjectedCoor(ipw, ix4, iy4, Z, ix4zero, iy4zero, iz1zero, iz4zero, ws)
            cGdiPlus.DrawLine(ipw, ix1zero, iy1zero, ix2zero, iy2zero, clr, (1 / Child.DllDrawPw.PixelsPerUnit), False, 128, False, 0, False)
            cGdiPlus.DrawLine(ipw, ix2zero, iy2zero, ix3zero, iy3zero, clr, (1 / Child.DllDrawPw.PixelsPerUnit), False, 128, False, 0, False)
            cGdiPlus.DrawLine(ipw, ix3zero, iy3zero, ix4zero, iy4zero, clr, (1 / Child.DllDrawPw.PixelsPerUnit), False, 128, False, 0, False)
            cGdiPlus.DrawLine(ipw, ix4zero, iy4zero, ix1zero, iy1zero, clr, (1 / Child.DllDrawPw.PixelsPerUnit), False, 128, False, 0, False)

        End If
        ' The fill polygon reuses the corners from whichever branch ran, taking the projected
        ' corners in the last case. For 3 the order runs round the rectangle as (x1,y1), (x1,y3),
        ' (x2,y3), (x2,y1).
        If isFilled Then
            Dim Boxx(4) As Single
            Dim Boxy(4) As Single
            If cSapDataStructures.ws(ipw).Display.Orthoview = 3 Then
                Boxx(1) = ix1 : Boxy(1) = iy1
                Boxx(2) = ix1 : Boxy(2) = iy3
                Boxx(3) = ix2 : Boxy(3) = iy3
                Boxx(4) = ix2 : Boxy(4) = iy1
            ElseIf cSapDataStructures.ws(ipw).Display.Orthoview = 4 Then
                Boxx(1) = ix1 : Boxy(1) = iy1
                Boxx(2) = ix2 : Boxy(2) = iy2
                Boxx(3) = ix3 : Boxy(3) = iy3
                Boxx(4) = ix4 : Boxy(4) = iy4
            Else
                Boxx(1) = ix1zero : Boxy(1) = iy1zero
                Boxx(2) = ix2zero : Boxy(2) = iy2zero
                Boxx(3) = ix3zero : Boxy(3) = iy3zero
                Boxx(4) = ix4zero : Boxy(4) = iy4zero
            End If
            If cSapDataStructures.ws(ipw).Display.Orthoview = 0 Then
                cGdiPlus.DrawnSided(ipw, Boxx, Boxy, 4, clr, clr, 128, True, ws)
            Else
                cGdiPlus.DrawnSided(ipw, Boxx, Boxy, 4, clr, clr, 128, True, ws)
            End If
        End If
        Return False

    End Function
#End Region
#Region " Draw Node Circle "
    ''' <summary>
    ''' Draws a 24-sided circle of radius dx around a point and fills it at alpha 128 when isFilled
    ''' is set. It returns False without drawing when the window has no child form, or when the
    ''' child uses DirectX and Child.dx is Nothing. LineX and LineY collect the start of each of the
    ''' 24 segments at indices 1 to 24, which forms the closed polygon used by the fill.
    ''' </summary>
    Private Shared Function DrawPointNodeCircle(ByVal ipw As Integer, ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef dx As Double, ByRef dy As Double, ByRef clr As Integer, ws As WINDOWSTATEARRAY, Optional ByVal isFilled As Boolean = False) As Boolean
        Dim Child As ChildForm
        Child = xMdi.GetChildForm(ipw)
        If Child Is Nothing Then
            Return False
        End If
        If Child.CurrentGraphics = GraphicType.DirectX AndAlso Child.dx Is Nothing Then
            Return False
        End If

        Dim i As Integer
        Dim iz(24) As Single
        Dim LineX(24), LineY(24) As Single
        ' On the DirectX path the centre is transformed first, after projecting it when Orthoview
        ' is ViewNone. The circle is then built around the transformed centre at depth 0.1, and
        ' each segment is added to the DirectX handle lines.
        If Child.CurrentGraphics = GraphicType.DirectX Then
            Dim zero, zone As Double
            Dim Xstart, Ystart, Xend, Yend As Double
            Dim x9, y9 As Double
            Dim ws1 As WINDOWSTATEARRAY
            ws1 = cSapDataStructures.OneWs(ipw)
            If ws1.Display.Orthoview = eOrthoView.ViewNone Then
                c2D.SetProjectedCoor(ipw, X, Y, Z, x9, y9, zone, zero, ws)
                Child.dx.TransformRealToScreen(x9, y9, zone, x9, y9, zone)
            Else
                Child.dx.TransformRealToScreen(X, Y, Z, x9, y9, zone)
            End If
            For i = 1 To 24
                ' Each step covers 2π/24, which is 15 degrees. With dx 5 and i equal to 1, the
                ' segment runs from (x9+5, y9) to about (x9+4.83, y9+1.29).
                Xstart = x9 + dx * Math.Cos((2 * Math.PI / 24) * (i - 1))
                Ystart = y9 + dx * Math.Sin((2 * Math.PI / 24) * (i - 1))
                Xend = x9 + dx * Math.Cos((2 * Math.PI / 24) * i)
                Yend = y9 + dx * Math.Sin((2 * Math.PI / 24) * i)
                LineX(i) = Xstart
                LineY(i) = Ystart
                iz(i) = 0.1
                Child.dx.DXAddOneHandleLine(Xstart, Ystart, 0.1, Xend, Yend, 0.1, clr, True)
            Next i
        Else
            Dim x2, y2, x1, y1, zero, zone, ztwo As Double
            Dim ix1, iy1, ix2, iy2 As Double
            Dim x9, y9 As Double
            Dim ws1 As WINDOWSTATEARRAY
            ws1 = cSapDataStructures.OneWs(ipw)

            ' On GDI+, Pers builds the circle directly in the given coordinates, and ViewNone
            ' draws it around the projected centre. Other views project each segment end
            ' separately at the point's Z, so LineX and LineY then hold projected positions.
            If ws1.Display.Orthoview = eOrthoView.Pers Then
                For i = 1 To 24
                    x1 = X + dx * Math.Cos((2 * Math.PI / 24) * (i - 1))
                    y1 = Y + dx * Math.Sin((2 * Math.PI / 24) * (i - 1))
                    x2 = X + dx * Math.Cos((2 * Math.PI / 24) * (i))
                    y2 = Y + dx * Math.Sin((2 * Math.PI / 24) * (i))
                    LineX(i) = x1
                    LineY(i) = y1
                    cGdiPlus.DrawLine(ipw, x1, y1, x2, y2, clr, (1 / Child.DllDrawPw.PixelsPerUnit), False, 128, False, 0, False)
                Next i
            ElseIf ws1.Display.Orthoview = eOrthoView.ViewNone Then
                c2D.SetProjectedCoor(ipw, X, Y, Z, x9, y9, zone, zero, ws)
                For i = 1 To 24
                    x1 = x9 + dx * Math.Cos((2 * Math.PI / 24) * (i - 1))
                    y1 = y9 + dx * Math.Sin((2 * Math.PI / 24) * (i - 1))
                    x2 = x9 + dx * Math.Cos((2 * Math.PI / 24) * (i))
                    y2 = y9 + dx * Math.Sin((2 * Math.PI / 24) * (i))
                    LineX(i) = x1
                    LineY(i) = y1
                    cGdiPlus.DrawLine(ipw, x1, y1, x2, y2, clr, (1 / Child.DllDrawPw.PixelsPerUnit), False, 128, False, 0, False)
                Next i
            Else
                For i = 1 To 24
                    x1 = X + dx * Math.Cos((2 * Math.PI / 24) * (i - 1))
                    y1 = Y + dx * Math.Sin((2 * Math.PI / 24) * (i - 1))
                    x2 = X + dx * Math.Cos((2 * Math.PI / 24) * (i))
                    y2 = Y + dx * Math.Sin((2 * Math.PI / 24) * (i))
                    c2D.SetProjectedCoor(ipw, x1, y1, Z, ix1, iy1, ztwo, zero, ws)
                    c2D.SetProjectedCoor(ipw, x2, y2, Z, ix2, iy2, ztwo, zero, ws)
                    LineX(i) = ix1
                    LineY(i) = iy1
                    cGdiPlus.DrawLine(ipw, ix1, iy1, ix2, iy2, clr, (1 / Child.DllDrawPw.PixelsPerUnit), False, 128, False, 0, False)
                Next i
            End If
        End If
        If isFilled Then
            If Child.CurrentGraphics = GraphicType.DirectX Then
                ' The DirectX fill uses the same 24 vertices with depth 0.1 from iz, the values
                ' set while the outline was built.
                Child.dx.DXAddOneHandleArea(clr, 128, 24, True, LineX, LineY, iz)
            Else
                Dim ws1 As WINDOWSTATEARRAY
                ws1 = cSapDataStructures.OneWs(ipw)
                If ws1.Display.Orthoview = 0 Then
                    cGdiPlus.DrawnSided(ipw, LineX, LineY, 24, clr, clr, 128, True, ws)
                Else
                    cGdiPlus.DrawnSided(ipw, LineX, LineY, 24, clr, clr, 128, True, ws)
                End If

            End If
        End If
        Return False
    End Function
#End Region

#Region " Modification Handles for certain Objects "

    ''' <summary>
    ''' Builds the single handle for point object ObjectNumber: owner 1 at its gx, gy, gz with a
    ''' size of five pixels, plus handle point 1 in blue at full alpha, then draws it. OwnerId 1
    ''' matches owner 1 only because IntializeDraftingHandles has just reset the owner count to 0.
    ''' </summary>
    Public Shared Function ShowModificationHandlesForPointObject(ByRef ipw As Integer, ByRef ObjectNumber As Integer, ws As WINDOWSTATEARRAY) As Boolean
        Dim Child As ChildForm
        Child = xMdi.GetChildForm(ipw)
        Dim PixelX, PixelY As Double
        ' The DirectX path measures handle sizes in units of 1.0, while on GDI+ one pixel is
        ' 1/PixelsPerUnit. At 20 pixels per unit the GDI+ handle size PixelX * 5 is 0.25.
        If Child.CurrentGraphics = GraphicType.DirectX Then
            PixelX = 1.0#
            PixelY = 1.0#
        Else
            PixelX = 1 / Child.DllDrawPw.PixelsPerUnit
            PixelY = 1 / Child.DllDrawPw.PixelsPerUnit
        End If
        Dim tx, ty, tz As Double
        With cSapDataStructures.PointObjects(ObjectNumber)
            tx = .gx
            ty = .gy
            tz = .gz
        End With
        ' This exact string selects the point branch in PerformHandleMouseMove and
        ' PerformHandleMouseUp.
        DraftingHandles.type = "Point Object Modification"
        AddDraftingHandlesOwner("Drag Point Object Handle", tx, ty, tz, PixelX * 5.0#, PixelY * 5.0#)
        ' ColorTranslator.ToOle gives the OLE color integer, which is the form stored in clr and
        ' XORed with the background for highlighting.
        AddDraftingHandlesPoint(1, tx, ty, tz, ColorTranslator.ToOle(Color.Blue), 255, ws)
        DrawDraftingHandles(ws)
    End Function
#End Region
    ''' <summary>
    ''' Paints every stored handle in the order points, lines, areas, texts. Items whose OwnerId
    ''' equals a non-zero HighlitedOwnerID get their color XORed with the background color. It exits
    ''' without drawing when the child form is missing or a DirectX child has no dx.
    ''' </summary>
    Public Shared Function DrawDraftingHandles(ByVal ws As WINDOWSTATEARRAY, Optional ByRef HighlitedOwnerID As Integer = 0) As Boolean
        ' Involves in translating the drawing of the points etc into the appropriate x and y that is 
        ' corresponded to as a window opens maximized etc. Also takes into account the type of drawing
        ' therefore whether the drawing is of a 2D mode(plan, elevation)
        Dim xfar, yfar, xQ, yQ, xxx, yyy, PerpX, X, Y As Double

        Dim i As Integer
        Dim PixelX, PixelY, z1 As Double
        Dim ObjectInfo As String
        Dim ipw As Integer
        ipw = DraftingHandles.ipw
        ' Selects the drawing target for window ipw before any GDI+ call; this runs before the
        ' child checks, so it happens even when the function exits early.
        cGdiPlus.SetDLLDrawForChildForm(ipw)
        Dim child As ChildForm
        child = xMdi.GetChildForm(ipw)
        If child Is Nothing Then
            Exit Function
        End If
        If child.CurrentGraphics = GraphicType.DirectX AndAlso child.dx Is Nothing Then
            Exit Function
        End If

        If child.CurrentGraphics = GraphicType.DirectX Then
            ' Reinitializing the DirectX handle lists first means each call rebuilds them from the
            ' stored handles, rather than adding another copy on every hover redraw.
            child.dx.DXInitializeHandleLinesAndTexts()
        End If
        Dim xx, xOffset As Double
        For i = 1 To DraftingHandles.NumberPoints
            With DraftingHandles.Points(i)
                ' The point's owner supplies the circle size, so Owners(.OwnerId) must be a filled
                ' entry; OwnerId 0 would read the unused slot 0 with a size of zero.
                PixelX = DraftingHandles.Owners(.OwnerId).dx
                PixelY = DraftingHandles.Owners(.OwnerId).dy
                ' The highlighted point gets a second filled circle, 1.5 times larger and in the
                ' XOR color, drawn over the normal one; a radius of 5 becomes 7.5.
                If (Not HighlitedOwnerID = 0) And (.OwnerId = HighlitedOwnerID) Then
                    DrawPointNodeCircle(ipw, .Xreal, .Yreal, .Zreal, PixelX, PixelY, .clr, ws, True)
                    DrawPointNodeCircle(ipw, .Xreal, .Yreal, .Zreal, PixelX * 1.5, PixelY * 1.5, .clr Xor cSapDataStructures.ac.BackGround, ws, True)
                Else
                    DrawPointNodeCircle(ipw, .Xreal, .Yreal, .Zreal, PixelX, PixelY, .clr, ws, True)
                End If
            End With
        Next i
        For i = 1 To DraftingHandles.NumberLines
            With DraftingHandles.lines(i)
                If (Not HighlitedOwnerID = 0) And (.OwnerId = HighlitedOwnerID) Then
                    If child.CurrentGraphics = GraphicType.DirectX Then
                        child.dx.DXAddOneHandleLine(.x1, .y1, .z1, .x2, .y2, .z2, .clr Xor cSapDataStructures.ac.BackGround, False)
                    Else
                        ' In Pers the line ends go to DrawLine unchanged. In other views both ends
                        ' are projected first, and only the projected x and y reach DrawLine.
                        If cSapDataStructures.OneWs(ipw).Display.Orthoview = eOrthoView.Pers Then
                            cGdiPlus.DrawLine(ipw, .x1, .y1, .x2, .y2, .clr Xor cSapDataStructures.ac.BackGround, DraftingHandles.lines(i).width, DraftingHandles.lines(i).IsDotted, DraftingHandles.lines(i).alpha, False, 0, False)
                        Else
                            c2D.SetProjectedCoor(ipw, .x1, .y1, .z1, X, Y, z1, PerpX, ws)
                            c2D.SetProjectedCoor(ipw, .x2, .y2, .z2, xfar, yfar, z1, PerpX, ws)

                            cGdiPlus.DrawLine(ipw, X, Y, xfar, yfar, .clr Xor cSapDataStructures.ac.BackGround, DraftingHandles.lines(i).width, DraftingHandles.lines(i).IsDotted, DraftingHandles.lines(i).alpha, False, 0, False)
                        End If
                    End If
                Else
                    If child.CurrentGraphics = GraphicType.DirectX Then
                        child.dx.DXAddOneHandleLine(.x1, .y1, .z1, .x2, .y2, .z2, .clr, False)
                    Else
                        If cSapDataStructures.OneWs(ipw).Display.Orthoview = eOrthoView.Pers Then
                            cGdiPlus.DrawLine(ipw, .x1, .y1, .x2, .y2, .clr, DraftingHandles.lines(i).width, DraftingHandles.lines(i).IsDotted, DraftingHandles.lines(i).alpha, False, 0, False)
                        Else
                            c2D.SetProjectedCoor(ipw, .x1, .y1, .z1, xQ, yQ, z1, PerpX, ws)
                            c2D.SetProjectedCoor(ipw, .x2, .y2, .z2, xxx, yyy, z1, PerpX, ws)
                            cGdiPlus.DrawLine(ipw, xQ, yQ, xxx, yyy, .clr, DraftingHandles.lines(i).width, DraftingHandles.lines(i).IsDotted, DraftingHandles.lines(i).alpha, False, 0, False)
                        End If

                    End If
                End If
            End With
        Next i
        For i = 1 To DraftingHandles.NumberAreas

            With DraftingHandles.Areas(i)
                If (Not HighlitedOwnerID = 0) And (.OwnerId = HighlitedOwnerID) Then
                    If child.CurrentGraphics = GraphicType.DirectX Then

                        ' Area vertices reach both drawing paths in model coordinates, together
                        ' with Numpt and the stored alpha; only the color changes for the
                        ' highlighted owner.
                        child.dx.DXAddOneHandleArea(.clr Xor cSapDataStructures.ac.BackGround, .alpha, .Numpt, False, .x, .y, .z)
                    Else
                        cGdiPlus.DrawnSided3D(ipw, .x, .y, .z, .Numpt, .clr Xor cSapDataStructures.ac.BackGround, .clr Xor cSapDataStructures.ac.BackGround, .alpha, False, ws)
                    End If
                Else
                    If child.CurrentGraphics = GraphicType.DirectX Then
                        child.dx.DXAddOneHandleArea(.clr, .alpha, .Numpt, False, .x, .y, .z)
                    Else
                        cGdiPlus.DrawnSided3D(ipw, .x, .y, .z, .Numpt, .clr, .clr, .alpha, False, ws)
                    End If
                End If
            End With
        Next i

        For i = 1 To DraftingHandles.NumberTexts
            With DraftingHandles.Texts(i)
                Dim upperleft, upperright, downleft, downright, xx1, xx2, yy1, yy2 As Double
                ' The text anchor is projected once per text, and xx1 and xx2 receive the
                ' projected x and y. These are the position used for GDI+ text and its outline
                ' box.
                c2D.SetProjectedCoor(ipw, .X, .Y, .Z, xx1, xx2, yy1, yy2, ws)
                If (Not HighlitedOwnerID = 0) And (.OwnerId = HighlitedOwnerID) Then

                    If child.CurrentGraphics = GraphicType.DirectX Then
                        ' On DirectX the text is passed as a 20-unit baseline centred on the
                        ' anchor along angle degrees. upperleft and downleft hold its start x and
                        ' y, and upperright and downright its end. For angle 0 it runs from (X-10,
                        ' Y) to (X+10, Y); for 90 it runs from (X, Y-10) to (X, Y+10).
                        upperleft = .X - 10 * Math.Cos(.angle * Math.PI / 180)
                        downleft = .Y - 10 * Math.Sin(.angle * Math.PI / 180)
                        upperright = .X + 10 * Math.Cos(.angle * Math.PI / 180)
                        downright = .Y + 10 * Math.Sin(.angle * Math.PI / 180)
                        child.dx.DXAddOneHandleText(.Info, upperleft, downleft, .Z, upperright, downright, .Z, .clr Xor cSapDataStructures.ac.BackGround)

                    Else
                        ' A highlighted GDI+ text also gets an outline box, rotated to the text
                        ' angle; the text itself keeps its normal color.
                        Dim fback As Rectangle = DrawRectangleAroundstring(ipw, .Info, xx1, xx2, .angle)
                        xFonts.DrawStickFontNewForSnap(ipw, .Info, xx1, xx2, .size, 1, .angle, "C", .clr)
                    End If
                Else
                    If child.CurrentGraphics = GraphicType.DirectX Then
                        upperleft = .X - 10 * Math.Cos(.angle * Math.PI / 180)
                        downleft = .Y - 10 * Math.Sin(.angle * Math.PI / 180)
                        upperright = .X + 10 * Math.Cos(.angle * Math.PI / 180)
                        downright = .Y + 10 * Math.Sin(.angle * Math.PI / 180)
                        child.dx.DXAddOneHandleText(.Info, upperleft, downleft, .Z, upperright, downright, .Z, .clr)
                    Else
                        xFonts.DrawStickFontNewForSnap(ipw, .Info, xx1, xx2, .size, 1, .angle, "C", .clr)
                    End If
                End If
            End With
        Next i
        ' The highlighted owner's fields are read here, so HighlitedOwnerID must lie within the
        ' Owners array.
        If HighlitedOwnerID > 0 Then
            With DraftingHandles.Owners(HighlitedOwnerID)
                ObjectInfo = .Info
                xx = .X
                xOffset = .Y
                PixelX = .dx
                PixelY = .dy
            End With
        End If

    End Function
    ''' <summary>
    ''' Draws a black outline box the size of the text's measured extent, centred on the device
    ''' position of (xx, yy) and rotated by angle degrees. The text is measured with the
    ''' visual-style renderer for a normal dialog window. Any exception, such as the renderer
    ''' failing when visual styles are unavailable, is caught and nothing is drawn.
    ''' </summary>
    Public Shared Function DrawRectangleAroundstring(ByVal ipw As Integer, ByVal text As String, ByVal xx As Double, ByVal yy As Double, ByVal angle As Double) As Rectangle


        Dim gr1 As Graphics = cGdiPlus.GetCurrentGraphics(ipw)
        Try


            Dim CenterText As Rectangle

            Dim renderer As New Windows.Forms.VisualStyles.VisualStyleRenderer(Windows.Forms.VisualStyles.VisualStyleElement.CreateElement(Windows.Forms.VisualStyles.VisualStyleElement.Window.Dialog.[Normal].ClassName, Windows.Forms.VisualStyles.VisualStyleElement.Window.Dialog.[Normal].Part, Windows.Forms.VisualStyles.VisualStyleElement.Window.Dialog.[Normal].State))

            CenterText = renderer.GetTextExtent(gr1, text, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)

            Dim x, y As Integer
            ' The centre comes from cGdiPlus.getXOrdinate and getYordinate and replaces the
            ' measured extent's X and Y; only the extent's Width and Height are kept.
            x = cGdiPlus.getXOrdinate(xx)
            y = cGdiPlus.getYordinate(yy)
            CenterText.X = x
            CenterText.Y = y

            ' The box is placed around the origin so that the rotation turns it about its own
            ' centre. A 60 by 14 extent gives the rectangle (-30, -7, 60, 14).
            Dim rec As Rectangle = New Rectangle(-CenterText.Width / 2, -CenterText.Height / 2, _
        CenterText.Width, CenterText.Height)

            ' Translate, rotate and draw, then undo the rotation and translation in reverse order,
            ' which returns the Graphics transform to its earlier state for later drawing. The
            ' angle is negated because GDI+ rotates clockwise on screen for positive angles.
            gr1.TranslateTransform(CenterText.X, CenterText.Y)
            gr1.RotateTransform(-angle)
            gr1.DrawRectangle(Pens.Black, rec)
            gr1.RotateTransform(angle)
            gr1.TranslateTransform(-CenterText.X, -CenterText.Y)
        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Builds two handles for line object ObjectNumber, one at each end. Owner 1 and point 1 sit at
    ''' the first end, and owner 2 and point 2 at the second, added in that order so the owner
    ''' index, the point OwnerId and the end number agree. PerformHandleMouseMoveForLineObject
    ''' relies on this, reading the grabbed owner number as the end being moved.
    ''' </summary>
    Public Shared Function ShowModificationHandlesForLineObject(ByRef ipw As Integer, ByRef ObjectNumber As Integer, ws As WINDOWSTATEARRAY) As Boolean
        Dim PixelX, PixelY As Double
        Dim Child As ChildForm
        Child = xMdi.GetChildForm(ipw)
        If Child.CurrentGraphics = GraphicType.DirectX Then
            PixelX = 1.0#
            PixelY = 1.0#
        Else
            PixelX = 1.0# / Child.DllDrawPw.PixelsPerUnit
            PixelY = 1.0# / Child.DllDrawPw.PixelsPerUnit
        End If
        Dim pt1, pt2 As Integer
        Dim x1, y1, z1, x2, y2, z2 As Double
        With cSapDataStructures.LineObjects(ObjectNumber)
            pt1 = cSapDataStructures.LineObjects(ObjectNumber).point(1)
            pt2 = cSapDataStructures.LineObjects(ObjectNumber).point(2)
            With cSapDataStructures.PointObjects(pt1)
                x1 = .gx
                y1 = .gy
                z1 = .gz
            End With
            With cSapDataStructures.PointObjects(pt2)
                x2 = .gx
                y2 = .gy
                z2 = .gz
            End With
        End With
        ' This string routes mouse moves to PerformHandleMouseMoveForLineObject.
        DraftingHandles.type = "Line Object Modification"

        AddDraftingHandlesOwner("Drag Line Object Handle", x1, y1, z1, PixelX * 5.0#, PixelY * 5.0#)
        AddDraftingHandlesPoint(1, x1, y1, z1, ColorTranslator.ToOle(Color.Blue), 255, ws)
        AddDraftingHandlesOwner("Drag Line Object Handle", x2, y2, z2, PixelX * 5.0#, PixelY * 5.0#)
        AddDraftingHandlesPoint(2, x2, y2, z2, ColorTranslator.ToOle(Color.Blue), 255, ws)

        DrawDraftingHandles(ws)
        Return True
    End Function
    ''' <summary>
    ''' Adds one owner and one handle point per vertex, in vertex order, so vertex pt of the area
    ''' becomes owner pt and point pt. PerformHandleMouseMoveForAreaObject reads the grabbed owner
    ''' number back as a vertex index. An area with numpnts 0 adds nothing, but the handles are
    ''' still redrawn.
    ''' </summary>
    Public Shared Function ShowModificationHandlesForAreaObject(ByRef ipw As Integer, ByRef ObjectNumber As Integer, ws As WINDOWSTATEARRAY) As Boolean
        Dim Child As ChildForm
        Child = xMdi.GetChildForm(ipw)
        Dim PixelX, PixelY As Double
        If Child.CurrentGraphics = GraphicType.DirectX Then
            PixelX = 1.0#
            PixelY = 1.0#
        Else
            PixelX = 1.0# / Child.DllDrawPw.PixelsPerUnit
            PixelY = 1.0# / Child.DllDrawPw.PixelsPerUnit
        End If

        ' This string routes mouse moves to PerformHandleMouseMoveForAreaObject.
        DraftingHandles.type = "Area Object Modification"

        Dim pt As Integer
        Dim thispt As Integer
        Dim tx, ty, tz As Double
        With cSapDataStructures.AreaObjects(ObjectNumber)
            For pt = 1 To .numpnts

                With cSapDataStructures.AreaObjects(ObjectNumber)
                    thispt = .point(pt)
                End With
                With cSapDataStructures.PointObjects(thispt)
                    tx = .gx
                    ty = .gy
                    tz = .gz
                End With
                AddDraftingHandlesOwner("Drag Area Object Handle", tx, ty, tz, PixelX * 5.0#, PixelY * 5.0#)
                AddDraftingHandlesPoint(pt, tx, ty, tz, ColorTranslator.ToOle(Color.Blue), 255, ws)

            Next pt
        End With
        DrawDraftingHandles(ws)
        Return True

    End Function


    ''' <summary>
    ''' Checks whetheres the mouse click has actually selected a handle, which would perform handle move
    ''' and whether the mouse-up action is to occur as opposed to a mouse-up for the pointer tool.
    ''' </summary>
    ''' <param name="Sourcepw ">Child Window Number. </param>
    ''' <returns>Returns FALSE if a handle was picked and MouseDown is to be performed for the handle.
    ''' Returns TRUE if no handle picked and standard select tool mouse down is applicable.</returns>
    ''' <remarks></remarks>
    Public Shared Function MouseDownForPointerToolCheck(ByVal Sourcepw As Integer, ByVal x As Double, ByVal y As Double, ByVal ex As Double, ByVal ey As Double) As Boolean
        ' Cleared on every click so that an earlier grab does not carry over;
        ' PerformHandleMouseDown sets it again when a handle is hit.
        DraftingHandles.MouseDownForHandle = False
        If (DraftingHandles.Active) Then
            ' Handles are tested only while they are active and only for clicks in the window that
            ' owns them.
            If (DraftingHandles.ipw = Sourcepw) Then
                If (PerformHandleMouseDown(Sourcepw, x, y, ex, ey) = True) Then
                    Return False
                End If
            End If
        End If
        ' Reached only when no handle was picked; while MouseDown is True, DoSnapForHandles skips
        ' its hover test.
        DraftingHandles.MouseDown = True
        Return True

    End Function
    ''' <summary>
    ''' Hover test at cursor (X, Y). It tries points, then lines, then texts, stops at the first
    ''' item within the snap distance, redraws all handles with that item's owner highlighted, and
    ''' returns True. If nothing is near, it redraws without a highlight and returns False. While a
    ''' handle drag or plain press is in progress it only refreshes the snap display. The early
    ''' exits for a missing child or a DirectX child without dx return False.
    ''' </summary>
    Public Shared Function DoSnapForHandles(ByRef ipw As Integer, ByRef X As Double, ByRef Y As Double) As Boolean
        Dim zfar, xQ, yfar, ZNear, zJack, PerpX, x11, y11, z1, X1, y1, x4, y4, z4 As Double
        Dim Distance As Double
        DoSnapForHandles = False
        Dim i As Integer
        Dim OwnerId As Integer

        Dim child As ChildForm
        child = xMdi.GetChildForm(ipw)
        If child Is Nothing Then
            Exit Function
        End If
        If child.CurrentGraphics = GraphicType.DirectX AndAlso child.dx Is Nothing Then
            Exit Function
        End If

        Dim StandardPixelSnapSize As Double

        Dim ws As WINDOWSTATEARRAY
        ws = cSapDataStructures.OneWs(ipw)


        ' During a handle drag the handles are redrawn by PerformHandleMouseMove, so this branch
        ' only resets the drawing area and refreshes the snap display.
        If DraftingHandles.MouseDownForHandle Then

            cGdiPlus.SetCurrentDA(ipw, 0, False, False, False)
            cSnap.RefreshCurrentShownSnap(ipw, False, ws)
        ElseIf DraftingHandles.MouseDown Then
            cGdiPlus.SetCurrentDA(ipw, 0, False, False, False)
            cSnap.RefreshCurrentShownSnap(ipw, False, ws)
        ElseIf CheckIfEditInfoControlAreVisible(ipw) Then
            cGdiPlus.SetCurrentDA(ipw, 0, False, False, False)
            DrawDraftingHandles(ws, OwnerId)


        Else
            Dim x9, y9 As Double, z9 As Double
            ' The threshold uses the same units as the positions it is compared with: 1.0 per
            ' pixel on DirectX, drawing units on GDI+. With PixelSnapSize 8 and 20 pixels per
            ' unit, the GDI+ threshold is 0.4.
            If child.CurrentGraphics = GraphicType.DirectX Then
                StandardPixelSnapSize = cSapDataStructures.Dimensions.PixelSnapSize
            Else
                StandardPixelSnapSize = cSapDataStructures.Dimensions.PixelSnapSize / child.DllDrawPw.PixelsPerUnit

            End If

            For i = 1 To DraftingHandles.NumberPoints
                With DraftingHandles.Points(i)
                    ' On GDI+ the XProj and YProj stored at add time are used as they are. On
                    ' DirectX the position is recomputed from the real coordinates on each call,
                    ' projecting first when Orthoview is ViewNone.
                    x9 = .XProj
                    y9 = .YProj
                    If child.CurrentGraphics = GraphicType.DirectX Then
                        Dim ws1 As WINDOWSTATEARRAY
                        ws1 = cSapDataStructures.OneWs(ipw)
                        If ws1.Display.Orthoview = eOrthoView.ViewNone Then
                            c2D.SetProjectedCoor(ipw, .Xreal, _
                            .Yreal, .Zreal, x9, _
                            y9, z9, zJack, ws)
                            child.dx.TransformRealToScreen(x9, y9, z9, x9, y9, z9)

                        Else

                            child.dx.TransformRealToScreen(.Xreal, .Yreal, .Zreal, x9, y9, z9)


                        End If
                    End If
                    ' Only a distance strictly below the threshold counts, so a point exactly 0.4
                    ' away with a threshold of 0.4 is not hit.
                    Distance = Math.Sqrt((x9 - X) ^ 2 + (y9 - Y) ^ 2)
                    If Distance < StandardPixelSnapSize Then
                        OwnerId = .OwnerId
                        Exit For
                    End If
                End With
            Next i
            ' A point hit takes priority over any line or text, because the later loops are not
            ' reached.
            If OwnerId > 0 Then
                cGdiPlus.SetCurrentDA(ipw, 0, False, False, False)
                DrawDraftingHandles(ws, OwnerId)
                Return True
            End If

            For i = 1 To DraftingHandles.NumberLines
                With DraftingHandles.lines(i)
                    x11 = .x1
                    y11 = .y1
                    z1 = .z1
                    X1 = .x2
                    y1 = .y2
                    z4 = .z2

                    ' In Pers the stored line ends are tested directly; in other views they are
                    ' projected first. cSnap.FindLineSnapClick decides the hit, and zfar and PerpX
                    ' are not read afterwards.
                    If cSapDataStructures.ws(ipw).Display.Orthoview = eOrthoView.Pers Then

                        If cSnap.FindLineSnapClick(X, Y, x11, y11, X1, y1, zfar, PerpX, StandardPixelSnapSize, True) Then
                            OwnerId = .OwnerId
                            Exit For
                        End If
                    Else
                        c2D.SetProjectedCoor(ipw, x11, y11, z1, xQ, yfar, ZNear, zJack, ws)
                        c2D.SetProjectedCoor(ipw, X1, y1, z4, x4, y4, ZNear, zJack, ws)

                        If cSnap.FindLineSnapClick(X, Y, xQ, yfar, x4, y4, zfar, PerpX, StandardPixelSnapSize, True) Then
                            OwnerId = .OwnerId
                            Exit For
                        End If
                    End If
                End With
            Next i
            If OwnerId > 0 Then
                cGdiPlus.SetCurrentDA(ipw, 0, False, False, False)
                DrawDraftingHandles(ws, OwnerId)
                Return True
            End If
            For i = 1 To DraftingHandles.NumberTexts
                With DraftingHandles.Texts(i)
                    ' Each text is projected on every call and tested only by the distance from
                    ' its anchor, not from its drawn extent.
                    c2D.SetProjectedCoor(ipw, .X, .Y, .Z, x9, y9, ZNear, zJack, ws)

                    Distance = Math.Sqrt((x9 - X) ^ 2 + (y9 - Y) ^ 2)
                    If Distance < StandardPixelSnapSize Then
                        OwnerId = .OwnerId
                        Exit For
                    End If
                End With
            Next i
            If OwnerId > 0 Then
                cGdiPlus.SetCurrentDA(ipw, 0, False, False, False)
                DrawDraftingHandles(ws, OwnerId)
                Return True
            End If

            ' When nothing is hit, the handles are redrawn without a highlight so that an earlier
            ' hover highlight disappears.
            cGdiPlus.SetCurrentDA(ipw, 0, False, False, False)
            DrawDraftingHandles(ws)
            Return False
        End If

    End Function
    ''' <summary>
    ''' Hit-tests a click in the same order as DoSnapForHandles: points, then lines, then texts. On
    ''' the first hit it records the grab in the shared record and returns True; the record gets
    ''' MouseDownForHandle, the owner number, the grab position and the owner's special mouse-up
    ''' flag. It returns False when nothing is hit, when the child is missing, or when a DirectX
    ''' child has no dx. Lines are projected before testing in every view.
    ''' </summary>
    Public Shared Function PerformHandleMouseDown(ByRef ipw As Integer, ByRef X As Double, ByRef Y As Double, Ex As Double, Ey As Double) As Boolean
        Dim zfar, xQ, yfar, ZNear, zJack, PerpX, x11, y11, z1, X1, y1, x4, y4, z4 As Double
        Dim Distance As Double
        Dim i As Integer
        Dim OwnerId As Integer

        Dim child As ChildForm
        child = xMdi.GetChildForm(ipw)
        Dim StandardPixelSnapSize As Double

        Dim ws As WINDOWSTATEARRAY
        ws = cSapDataStructures.OneWs(ipw)

        ' Reset before testing so that a miss does not leave the previous owner's flag in place.
        DraftingHandles.PerformSpecialMouseUpAction = False

        Dim XX, YY, ZZ As Double
        If child Is Nothing Then
            Exit Function
        End If
        If child.CurrentGraphics = GraphicType.DirectX AndAlso child.dx Is Nothing Then
            Exit Function
        End If

        ' Same threshold as the hover test, so a point or text that highlights on hover is the one
        ' a click grabs.
        If child.CurrentGraphics = GraphicType.DirectX Then
            StandardPixelSnapSize = cSapDataStructures.Dimensions.PixelSnapSize
        Else
            StandardPixelSnapSize = cSapDataStructures.Dimensions.PixelSnapSize / child.DllDrawPw.PixelsPerUnit

        End If


        For i = 1 To DraftingHandles.NumberPoints
            With DraftingHandles.Points(i)
                x11 = .XProj
                y11 = .YProj
                If child.CurrentGraphics = GraphicType.DirectX Then
                    Dim ws1 As WINDOWSTATEARRAY
                    ws1 = cSapDataStructures.OneWs(ipw)
                    If ws1.Display.Orthoview = eOrthoView.ViewNone Then
                        c2D.SetProjectedCoor(ipw, DraftingHandles.Points(i).Xreal, _
                        DraftingHandles.Points(i).Yreal, DraftingHandles.Points(i).Zreal, x11, _
                        y11, z1, zJack, ws)
                        child.dx.TransformRealToScreen(x11, y11, z1, x11, y11, z1)
                    Else

                        child.dx.TransformRealToScreen(DraftingHandles.Points(i).Xreal, DraftingHandles.Points(i).Yreal, DraftingHandles.Points(i).Zreal, x11, y11, z1)


                    End If
                End If
                Distance = Math.Sqrt((x11 - X) ^ 2 + (y11 - Y) ^ 2)
                If Distance < StandardPixelSnapSize Then
                    OwnerId = .OwnerId
                    Exit For
                End If
            End With
        Next i

        Dim result As Boolean
        If OwnerId > 0 Then
            result = True
            DraftingHandles.MouseDownForHandle = True
            DraftingHandles.MouseDownHandleOwnerNo = OwnerId
            DraftingHandles.MouseDownX = X
            DraftingHandles.MouseDownY = Y
            ' The owner's flag is copied so the mouse-up side can read it from the shared record
            ' without knowing which owner was grabbed.
            DraftingHandles.PerformSpecialMouseUpAction = DraftingHandles.Owners(OwnerId).PerformSpecialMouseUpAction
            Return True
        End If

        For i = 1 To DraftingHandles.NumberLines
            With DraftingHandles.lines(i)
                x11 = .x1
                y11 = .y1
                z1 = .z1
                X1 = .x2
                y1 = .y2
                z4 = .z2

                ' The hover test treats Pers differently, but here both line ends are always
                ' projected before FillLineSnapClick-style testing by cSnap.FindLineSnapClick.
                c2D.SetProjectedCoor(ipw, x11, y11, z1, xQ, yfar, ZNear, zJack, ws)
                c2D.SetProjectedCoor(ipw, X1, y1, z4, x4, y4, ZNear, zJack, ws)

                If cSnap.FindLineSnapClick(X, Y, xQ, yfar, x4, y4, zfar, PerpX, StandardPixelSnapSize, True) Then
                    OwnerId = .OwnerId
                    Exit For
                End If
            End With
        Next i
        If OwnerId > 0 Then
            result = True
            DraftingHandles.MouseDownForHandle = True
            DraftingHandles.MouseDownHandleOwnerNo = OwnerId
            DraftingHandles.MouseDownX = X
            DraftingHandles.MouseDownY = Y
            DraftingHandles.PerformSpecialMouseUpAction = DraftingHandles.Owners(OwnerId).PerformSpecialMouseUpAction
            Return True
        End If

        Dim tX, tY As Double
        For i = 1 To DraftingHandles.NumberTexts
            With DraftingHandles.Texts(i)
                c2D.SetProjectedCoor(ipw, .X, .Y, .Z, XX, YY, ZNear, zJack, ws)
                Distance = Math.Sqrt((XX - X) ^ 2 + (YY - Y) ^ 2)
                If Distance < StandardPixelSnapSize Then
                    OwnerId = .OwnerId
                    tX = XX
                    tY = YY
                    Exit For
                End If
            End With
        Next i
        If OwnerId > 0 Then
            result = True
            DraftingHandles.MouseDownForHandle = True
            DraftingHandles.MouseDownHandleOwnerNo = OwnerId
            ' For a text hit the grab position is the text's projected anchor rather than the
            ' click.
            DraftingHandles.MouseDownX = tX
            DraftingHandles.MouseDownY = tY
            DraftingHandles.PerformSpecialMouseUpAction = DraftingHandles.Owners(OwnerId).PerformSpecialMouseUpAction
            Return True
        Else

            result = False
            Return False
        End If

    End Function
    ''' <summary>
    ''' While a vertex handle is dragged, draws two rubber-band lines from the cursor to the
    ''' vertices before and after the grabbed one. It then redraws the handles and the snap display
    ''' and refreshes the window. The grabbed owner number serves as the vertex index, which holds
    ''' because ShowModificationHandlesForAreaObject adds one owner per vertex in order. Vertex
    ''' coordinates are read from the point objects on each move.
    ''' </summary>
    Private Shared Function PerformHandleMouseMoveForAreaObject(ByRef ipw As Integer, ByVal HighlitedAreaObject As Integer, ByRef X As Double, ByRef Y As Double, ws As WINDOWSTATEARRAY) As Boolean
        Dim z1, X4, Y4, z4 As Double
        Dim i As Integer
        ' On GDI+ the lines use white XORed with the background color; the DirectX path replaces
        ' this with the area-edge color.
        Dim BlinkColor As Integer = Color.White.ToArgb Xor cSapDataStructures.ac.BackGround
        Dim child As ChildForm
        child = xMdi.GetChildForm(ipw)
        If child Is Nothing Then
            Exit Function
        End If
        If child.CurrentGraphics = GraphicType.DirectX AndAlso child.dx Is Nothing Then
            Exit Function
        End If

        Dim currentObjectCenter, startOFAreaInArrayPosition As Integer
        startOFAreaInArrayPosition = DraftingHandles.NumberPoints + DraftingHandles.NumberAreas
        ' Despite its name this is the vertex count. The arrays below are sized 0 to that count
        ' and filled from index 1.
        currentObjectCenter = cSapDataStructures.AreaObjects(HighlitedAreaObject).numpnts
        Dim ptjx(0 To currentObjectCenter), ptjy(0 To currentObjectCenter), ptjz(0 To currentObjectCenter) As Double
        Dim threadposition As Integer

        For i = 1 To currentObjectCenter
            threadposition = cSapDataStructures.AreaObjects(HighlitedAreaObject).point(i)
            ptjx(i) = cSapDataStructures.PointObjects(threadposition).gx
            ptjy(i) = cSapDataStructures.PointObjects(threadposition).gy
            ptjz(i) = cSapDataStructures.PointObjects(threadposition).gz
        Next i

        Dim objectPoints As Integer = DraftingHandles.MouseDownHandleOwnerNo
        Dim previousPoint As Integer = objectPoints - 1
        Dim after As Integer = objectPoints + 1
        ' Neighbours wrap around the closed polygon. With 4 vertices, grabbing vertex 1 links to
        ' vertices 4 and 2, and grabbing vertex 4 links to 3 and 1.
        If previousPoint < 1 Then
            previousPoint = currentObjectCenter
        End If
        If after > currentObjectCenter Then
            after = 1
        End If

        Dim Lx1, Lx2, zStart, Ly1, Ly2, zend, zone, z2 As Double
        If child.CurrentGraphics = GraphicType.DirectX Then
            BlinkColor = cSapDataStructures.ac.AreaEdges
            Dim ws1 As WINDOWSTATEARRAY
            ws1 = cSapDataStructures.OneWs(ipw)
            ' On DirectX the neighbours and the grabbed vertex are transformed, after projecting
            ' in ViewNone. The two temp lines start at the cursor at depth 0.9.
            If ws1.Display.Orthoview = eOrthoView.ViewNone Then
                c2D.SetProjectedCoor(ipw, ptjx(previousPoint), ptjy(previousPoint), ptjz(previousPoint), Lx1, Ly1, zStart, zone, ws)
                c2D.SetProjectedCoor(ipw, ptjx(objectPoints), ptjy(objectPoints), ptjz(objectPoints), Lx2, Ly2, zend, z2, ws)
                c2D.SetProjectedCoor(ipw, ptjx(after), ptjy(after), ptjz(after), X4, Y4, z4, z1, ws)

                child.dx.TransformRealToScreen(Lx1, Ly1, zStart, Lx1, Ly1, zStart)
                child.dx.TransformRealToScreen(Lx2, Ly2, zend, Lx2, Ly2, zend)
                child.dx.TransformRealToScreen(X4, Y4, z4, X4, Y4, z4)


            Else

                child.dx.TransformRealToScreen(ptjx(previousPoint), ptjy(previousPoint), ptjz(previousPoint), Lx1, Ly1, zStart)
                child.dx.TransformRealToScreen(ptjx(objectPoints), ptjy(objectPoints), ptjz(objectPoints), Lx2, Ly2, zend)
                child.dx.TransformRealToScreen(ptjx(after), ptjy(after), ptjz(after), X4, Y4, z4)


            End If
            child.dx.DXAddOneTempLine(X, Y, 0.9, Lx1, Ly1, zStart, BlinkColor, True, False)
            child.dx.DXAddOneTempLine(X, Y, 0.9, X4, Y4, z4, BlinkColor, True, False)
        Else
            ' On GDI+ the drawing area is reset first. The neighbours are then projected and
            ' joined to the cursor with dotted lines of width 1 at full alpha.
            cGdiPlus.SetCurrentDA(ipw, 0, False, False, False)
            c2D.SetProjectedCoor(ipw, ptjx(previousPoint), ptjy(previousPoint), ptjz(previousPoint), Lx1, Ly1, zStart, zone, ws)
            c2D.SetProjectedCoor(ipw, ptjx(objectPoints), ptjy(objectPoints), ptjz(objectPoints), Lx2, Ly2, zend, z2, ws)
            c2D.SetProjectedCoor(ipw, ptjx(after), ptjy(after), ptjz(after), X4, Y4, z4, z1, ws)
            cGdiPlus.DrawLine(ipw, Lx1, Ly1, X, Y, BlinkColor, 1, True, 255, False, 0, False)
            cGdiPlus.DrawLine(ipw, X4, Y4, X, Y, BlinkColor, 1, True, 255, False, 0, False)


        End If

        ' The handles and snap display are drawn after the rubber lines, and then the model window
        ' is refreshed.
        DrawDraftingHandles(ws)
        Call cSnap.RefreshCurrentShownSnap(ipw, True, ws)
        Call cGdiPlus.RefreshModelWindowDrawArea(ipw)


    End Function
    ''' <summary>
    ''' While a line end is dragged, draws one rubber line from the fixed end to the cursor. Owner 1
    ''' means the first end moves, so the line starts at the second end; owner 2 is the reverse. Any
    ''' other owner number, including 3, draws nothing.
    ''' </summary>
    Private Shared Function PerformHandleMouseMoveForLineObject(ByRef ipw As Integer, ByVal HIghlitedLineObject As Integer, ByRef X As Double, ByRef Y As Double, ws As WINDOWSTATEARRAY) As Boolean
        Dim x11, y11, z11, z1, X4, Y4, z4 As Double
        Dim LineDraw As Boolean
        LineDraw = False
        Dim BlinkColor As Integer
        Dim child As ChildForm
        child = xMdi.GetChildForm(ipw)
        If child Is Nothing Then
            Exit Function
        End If
        If child.CurrentGraphics = GraphicType.DirectX AndAlso child.dx Is Nothing Then
            Exit Function
        End If


        Dim PointOne As Integer = cSapDataStructures.LineObjects(HIghlitedLineObject).point(1)
        Dim pointTwo As Integer = cSapDataStructures.LineObjects(HIghlitedLineObject).point(2)
        ' The line-frame color is used on both drawing paths, and the GDI+ line is dotted.
        BlinkColor = cSapDataStructures.ac.LinesFrame

        Dim LowerX1, incrementX1, LowerZ1, LowerY1, incrementY1, incrementZ2 As Double
        LowerX1 = cSapDataStructures.PointObjects(PointOne).gx
        LowerY1 = cSapDataStructures.PointObjects(PointOne).gy
        LowerZ1 = cSapDataStructures.PointObjects(PointOne).gz
        incrementX1 = cSapDataStructures.PointObjects(pointTwo).gx
        incrementY1 = cSapDataStructures.PointObjects(pointTwo).gy
        incrementZ2 = cSapDataStructures.PointObjects(pointTwo).gz


        Select Case DraftingHandles.MouseDownHandleOwnerNo
            Case 3
                Exit Function
            Case 1

                X4 = cSapDataStructures.PointObjects(pointTwo).gx
                Y4 = cSapDataStructures.PointObjects(pointTwo).gy
                z4 = cSapDataStructures.PointObjects(pointTwo).gz

                If child.CurrentGraphics = GraphicType.DirectX Then
                    Dim ws1 As WINDOWSTATEARRAY
                    ws1 = cSapDataStructures.OneWs(ipw)
                    If ws1.Display.Orthoview = eOrthoView.ViewNone Then
                        c2D.SetProjectedCoor(ipw, X4, Y4, z4, incrementX1, incrementY1, incrementZ2, z1, ws)
                        child.dx.TransformRealToScreen(incrementX1, incrementY1, incrementZ2, incrementX1, incrementY1, incrementZ2)
                    Else

                        child.dx.TransformRealToScreen(X4, Y4, z4, incrementX1, incrementY1, incrementZ2)
                    End If
                    ' The DirectX temp line runs from the cursor at depth 0.9 to the transformed
                    ' fixed second end.
                    child.dx.DXAddOneTempLine(X, Y, 0.9, incrementX1, incrementY1, incrementZ2, BlinkColor, True, False)

                Else
                    cGdiPlus.SetCurrentDA(ipw, 0, False, False, False)
                    c2D.SetProjectedCoor(ipw, X4, Y4, z4, incrementX1, incrementY1, incrementZ2, z1, ws)
                    cGdiPlus.DrawLine(ipw, incrementX1, incrementY1, X, Y, BlinkColor, 1, True, 255, False, 0, False)
                End If
                DrawDraftingHandles(ws)
                Call cSnap.RefreshCurrentShownSnap(ipw, True, ws)
                Call cGdiPlus.RefreshModelWindowDrawArea(ipw)
            Case 2
                x11 = cSapDataStructures.PointObjects(PointOne).gx
                y11 = cSapDataStructures.PointObjects(PointOne).gy
                z11 = cSapDataStructures.PointObjects(PointOne).gz

                If child.CurrentGraphics = GraphicType.DirectX Then
                    Dim ws1 As WINDOWSTATEARRAY
                    ws1 = cSapDataStructures.OneWs(ipw)
                    If ws1.Display.Orthoview = eOrthoView.ViewNone Then
                        c2D.SetProjectedCoor(ipw, x11, y11, z11, LowerX1, LowerY1, LowerZ1, z1, ws)
                        child.dx.TransformRealToScreen(LowerX1, LowerY1, LowerZ1, LowerX1, LowerY1, LowerZ1)
                    Else

                        child.dx.TransformRealToScreen(x11, y11, z11, LowerX1, LowerY1, LowerZ1)
                    End If
                    ' Here the fixed first end is the start of the temp line and the cursor its
                    ' end; the segment drawn is the same either way.
                    child.dx.DXAddOneTempLine(LowerX1, LowerY1, LowerZ1, X, Y, 0.9, BlinkColor, True, False)

                Else
                    cGdiPlus.SetCurrentDA(ipw, 0, False, False, False)
                    c2D.SetProjectedCoor(ipw, x11, y11, z11, LowerX1, LowerY1, LowerZ1, z1, ws)
                    cGdiPlus.DrawLine(ipw, LowerX1, LowerY1, X, Y, BlinkColor, 1, True, 255, False, 0, False)
                End If
                DrawDraftingHandles(ws)
                Call cSnap.RefreshCurrentShownSnap(ipw, True, ws)
                Call cGdiPlus.RefreshModelWindowDrawArea(ipw)

        End Select

    End Function
    ''' <summary>
    ''' Sends a mouse move during a handle drag to the drawing for the current type string. Moves
    ''' from windows other than the handles' window, a missing child, or a DirectX child without dx
    ''' do nothing. HighlitedObject is the line or area object number passed to the per-type
    ''' functions.
    ''' </summary>
    Public Shared Function PerformHandleMouseMove(ByRef ipw As Integer, ByRef X As Double, ByRef Y As Double, ByVal HighlitedObject As Integer) As Boolean
        Dim ws As WINDOWSTATEARRAY
        If ipw <> DraftingHandles.ipw Then
            Exit Function
        End If
        Dim DeleteMovingLine As Boolean = False

        ws = cSapDataStructures.OneWs(ipw)

        Dim child As ChildForm
        child = xMdi.GetChildForm(ipw)
        If child Is Nothing Then
            Exit Function
        End If
        If child.CurrentGraphics = GraphicType.DirectX AndAlso child.dx Is Nothing Then
            Exit Function
        End If
        ' Reinitializing the DirectX temp and blinker lists before each move leaves only the
        ' current move's rubber lines in them.
        If child.CurrentGraphics = GraphicType.DirectX Then
            child.dx.DXInitializeTempLinesAndTexts()
            child.dx.DXInitializeBlinkerLines()
        End If
        Select Case DraftingHandles.type
            Case "Line Object Modification"
                PerformHandleMouseMoveForLineObject(ipw, HighlitedObject, X, Y, ws)
            Case "Area Object Modification"
                PerformHandleMouseMoveForAreaObject(ipw, HighlitedObject, X, Y, ws)
            Case "Point Object Modification"

                ' For a point object the preview is a filled blue circle, ten pixels in radius, at
                ' the cursor, followed by the handles and the snap display.
                cGdiPlus.SetCurrentDA(ipw, 0, False, False, False)
                DrawDraftingLinesForPoint(ipw, X, Y, ws)
                DrawDraftingHandles(ws)
                Call cSnap.RefreshCurrentShownSnap(ipw, True, ws)
        End Select


    End Function
    ''' <summary>
    ''' Ends a handle drag. For a point object it draws the blue circle at the release position,
    ''' redraws the handles, reinitializes the DirectX handle, temp and blinker lists, then resets
    ''' the shared record. With h at its default False, the Else branch runs: the grab is cleared,
    ''' the handles are deactivated, type is emptied and the arrays are reallocated.
    ''' </summary>
    Public Shared Function PerformHandleMouseUp(ByRef ipw As Integer, ByRef X As Double, ByRef Y As Double) As Boolean

        Dim child As ChildForm
        Dim ws As WINDOWSTATEARRAY

        Dim h As Boolean

        ws = cSapDataStructures.OneWs(ipw)
        child = xMdi.GetChildForm(ipw)
        If child Is Nothing Then
            Exit Function
        End If
        If child.CurrentGraphics = GraphicType.DirectX AndAlso child.dx Is Nothing Then
            Exit Function
        End If


        If True Then
            Select Case DraftingHandles.type
                Case "Point Object Modification"
                    DrawDraftingLinesForPoint(ipw, X, Y, ws, True)
            End Select
        End If

        DrawDraftingHandles(ws)

        ' Runs after the redraw above, so the DirectX handle lists that the redraw just filled are
        ' reinitialized at release.
        If child.CurrentGraphics = GraphicType.DirectX Then
            child.dx.DXInitializeHandleLinesAndTexts()
            child.dx.DXInitializeTempLinesAndTexts()
            child.dx.DXInitializeBlinkerLines()
        End If
        If h Then
            DraftingHandles.MouseDownForHandle = False
        Else
            DraftingHandles.MouseDownForHandle = False

            DraftingHandles.MouseDownHandleOwnerNo = 0
            DraftingHandles.Active = False
            DraftingHandles.type = ""
            ' Initialize reallocates the arrays but keeps the counts; the counts return to 0 only
            ' at the next IntializeDraftingHandles.
            DraftingHandles.Initialize()
        End If
    End Function
    ''' <summary>
    ''' Draws a blue 24-sided circle at the cursor with radius 10/PixelsPerUnit (0.5 at 20 pixels
    ''' per unit) and one-pixel edges, then fills it at alpha 128. The coordinates are used
    ''' unprojected. It returns False only when the window has no child form.
    ''' </summary>
    Private Shared Function DrawDraftingLinesForPoint(ByVal ipw As Integer, ByRef X As Double, ByRef Y As Double, ws As WINDOWSTATEARRAY, Optional ByRef FillQArray As Boolean = False)
        Dim LineX(24), LineY(24) As Single
        Dim Zqzo, YqYo, xqxo As Double
        Dim Pixel As Double

        If cSapDataStructures.OneWs(ipw).Display.Orthoview <> 0 Then
            xqxo = X
            YqYo = Y
            Zqzo = 0.0#
        End If
        Dim child As ChildForm = xMdi.GetChildForm(ipw)
        If child Is Nothing Then
            Return False
        End If
        Dim Color1 As Integer
        Color1 = ColorTranslator.ToOle(Color.Blue)
        Pixel = 10 / child.DllDrawPw.PixelsPerUnit
        Dim ix, iy, PerpX, PerpY As Double
        Dim i As Integer

        ' As in the other circles, LineX(i) and LineY(i) keep the start of segment i, so indices 1
        ' to 24 form the polygon that DrawnSided fills.
        For i = 1 To 24
            ix = X + Pixel * Math.Cos((2 * Math.PI / 24) * (i - 1))
            iy = Y + Pixel * Math.Sin((2 * Math.PI / 24) * (i - 1))
            PerpX = X + Pixel * Math.Cos((2 * Math.PI / 24) * (i))
            PerpY = Y + Pixel * Math.Sin((2 * Math.PI / 24) * (i))
            LineX(i) = ix
            LineY(i) = iy

            cGdiPlus.DrawLine(ipw, ix, iy, PerpX, PerpY, Color1, 1 / child.DllDrawPw.PixelsPerUnit, False, 128, False, 0, False)
        Next i
        cGdiPlus.DrawnSided(ipw, LineX, LineY, 24, Color1, Color1, 128, True, ws)

        Return True
    End Function
    ''' <summary>
    ''' Returns False for every window, which sends DoSnapForHandles on to its regular hover test.
    ''' </summary>
    Public Shared Function CheckIfEditInfoControlAreVisible(ByRef ipw As Integer) As Boolean


        Return False
    End Function
    ''' <summary>
    ''' Shows handles for a highlighted object. For point, line and area objects it resets the
    ''' shared record, activates it, and builds and draws the handles, in that order, because the
    ''' builders expect owner numbering to restart at 1. Grid, tendon and dimension objects leave
    ''' the current handles and state untouched. Any other type string resets the record and
    ''' deactivates it, so no handles are hit-tested.
    ''' </summary>
    Public Shared Sub ShowObjectNodes(ByRef ipw As Integer, ByVal HighlitedObjectType As String, ByVal HighlitedObject As Integer, ws As WINDOWSTATEARRAY)

        Select Case HighlitedObjectType
            Case "PointObject"
                IntializeDraftingHandles(ipw, HighlitedObject, HighlitedObjectType)
                ActivateDraftingHandles()
                ShowModificationHandlesForPointObject(ipw, HighlitedObject, ws)
            Case "LineObject"
                IntializeDraftingHandles(ipw, HighlitedObject, HighlitedObjectType)
                ActivateDraftingHandles()
                ShowModificationHandlesForLineObject(ipw, HighlitedObject, ws)
            Case "AreaObject"
                IntializeDraftingHandles(ipw, HighlitedObject, HighlitedObjectType)
                ActivateDraftingHandles()
                ShowModificationHandlesForAreaObject(ipw, HighlitedObject, ws)
            Case "GridObject"
            Case "TendonObject"
            Case "DimensionObject"
            Case Else
                IntializeDraftingHandles(ipw, HighlitedObject, HighlitedObjectType)

                DeactivateDraftingHandles()


        End Select

    End Sub

End Class
