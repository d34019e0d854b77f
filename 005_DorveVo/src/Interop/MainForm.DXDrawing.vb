' Provides the DirectX drawing and view-control calls of the interop form. Each call takes a
' window number, resolves its child form through xMdi.GetChildForm and, for drawing, switches that
' form to DirectX graphics. The call then forwards to the form's DirectXDraw model, its GraphicsDX
' object (db.dx) or the xFonts helper. When the window's wsVB6 display state has a nonzero
' Orthoview, coordinates go through SetProjectedCoor before they are drawn. Quads and triangles
' can also get a second face offset along the cross product of two edges, with its vertices in
' reversed order. Every method catches all exceptions and shows them through PgmMsgBox only when
' xApplication.ProgramForRelease is False, so exceptions are not rethrown to the caller.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports AxMSFlexGridLib
Imports Microsoft.InteropFormTools
Imports CSSharpGraphicFiles

Namespace Interop

    Partial Public Class MainForm
        Inherits Microsoft.InteropFormTools.InteropFormProxyBase


#Region "DirectX functions"

        ''' <summary>
        ''' Draws the quad with corners 1 to 4. When N is nonzero it can also draw a copy moved N
        ''' times the cross product of (P1 − P2) and (P3 − P2). In ortho view, with nonzero N, a
        ''' single face is drawn (possibly reversed) if the cross product of the projected edges
        ''' succeeds, and the method returns. The offset copy is produced only when N is nonzero and
        ''' either the view is not ortho or that projected cross product fails.
        ''' </summary>
        Public Overridable Sub DXDrawOneQuad(ByVal ipw As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByVal z3 As Double, ByVal x4 As Double, ByVal y4 As Double, ByVal z4 As Double, ByVal FillColor As Integer, ByVal Trans As Integer, Optional ByVal N As Double = 0)
            Try
                ' The form is used without a Nothing check, so a missing window raises an
                ' exception that the Catch absorbs.
                Dim db As ChildForm = xMdi.GetChildForm(ipw)
                db.CurrentGraphics = GraphicType.DirectX
                ' CType throws if DrawObjectModel is not a DirectXDraw, and that exception also
                ' ends in the Catch below.
                Dim D3D = CType(db.DrawObjectModel, DirectXDraw)
                Dim nx, ny, nz, GlobalZ As Double
                Dim NumPnts As Integer = 4
                ' The arrays have upper bound 4, but only indices 1 to 4 hold corners and index 0
                ' stays 0, matching the 1-based point loops elsewhere in this file.
                Dim x(4) As Double
                Dim y(4) As Double
                Dim z(4) As Double
                ' A nonzero Orthoview projects each corner first. The extra last output of
                ' SetProjectedCoor lands in nx, ny, nz or GlobalZ, which only serve to receive it.
                If (db.wsVB6.Display.Orthoview <> 0) Then
                    SetProjectedCoor(ipw, x1, y1, z1, x(1), y(1), z(1), nx, db.wsVB6)
                    SetProjectedCoor(ipw, x2, y2, z2, x(2), y(2), z(2), ny, db.wsVB6)
                    SetProjectedCoor(ipw, x3, y3, z3, x(3), y(3), z(3), nz, db.wsVB6)
                    SetProjectedCoor(ipw, x4, y4, z4, x(4), y(4), z(4), GlobalZ, db.wsVB6)
                    Dim vc1(3) As Double
                    Dim vc2(3) As Double
                    Dim vc3(3) As Double
                    ' These are the edge vectors from projected corner 2 to projected corners 1
                    ' and 3; their cross product gives the orientation of the projected face.
                    vc1(1) = x(1) - x(2)
                    vc1(2) = y(1) - y(2)
                    vc1(3) = z(1) - z(2)
                    vc2(1) = x(3) - x(2)
                    vc2(2) = y(3) - y(2)
                    vc2(3) = z(3) - z(2)
                    If N <> 0 Then
                        Dim k As Double = 0.00001
                        ' CrossProduct gets a tolerance of 1e-5 and its Boolean result gates this
                        ' branch. When it returns False, control falls through to the single draw
                        ' after the If and then on to the offset path.
                        If CrossProduct(vc1, vc2, vc3, k) Then
                            ' If the third component of the result lies within 0.1 of 1 (strictly
                            ' between 0.9 and 1.1), the corners are projected again in order 4, 3,
                            ' 2, 1, which reverses the winding of the polygon; otherwise the first
                            ' order is kept.
                            If (Math.Abs(vc3(3) - 1) < 0.1) Then
                                SetProjectedCoor(ipw, x4, y4, z4, x(1), y(1), z(1), nx, db.wsVB6)
                                SetProjectedCoor(ipw, x3, y3, z3, x(2), y(2), z(2), ny, db.wsVB6)
                                SetProjectedCoor(ipw, x2, y2, z2, x(3), y(3), z(3), nz, db.wsVB6)
                                SetProjectedCoor(ipw, x1, y1, z1, x(4), y(4), z(4), GlobalZ, db.wsVB6)
                            End If
                            ' In this ortho branch with nonzero N, only this one face is drawn and
                            ' the method returns, so the offset copy further down is not produced.
                            D3D.DrawNSidedForTriangles(ipw, NumPnts, x, y, z, FillColor, Trans)
                            Return
                        End If
                    End If
                Else
                    ' Without ortho projection, the input corners are copied unchanged into slots
                    ' 1 to 4.
                    x(1) = x1
                    y(1) = y1
                    z(1) = z1
                    x(2) = x2
                    y(2) = y2
                    z(2) = z2
                    x(3) = x3
                    y(3) = y3
                    z(3) = z3
                    x(4) = x4
                    y(4) = y4
                    z(4) = z4
                End If
                ' Draws the first face. This is reached when N is zero, when the view is not
                ' ortho, or when the cross product of the projected edges failed.
                D3D.DrawNSidedForTriangles(ipw, NumPnts, x, y, z, FillColor, Trans)
                If N <> 0 Then
                    Dim ux(3) As Double
                    Dim uy(3) As Double
                    Dim uz(3) As Double
                    ' The offset direction comes from the unprojected corners with the same edge
                    ' pair. For example, corners (0,0,0), (1,0,0), (1,1,0), (0,1,0) give ux =
                    ' (−1,0,0) and uy = (0,1,0), whose cross product is (0,0,−1). With N = 2,
                    ' every corner of the copy then moves to z = −2.
                    ux(1) = x1 - x2
                    ux(2) = y1 - y2
                    ux(3) = z1 - z2
                    uy(1) = x3 - x2
                    uy(2) = y3 - y2
                    uy(3) = z3 - z2
                    Dim tol As Double = 0.00001
                    ' If this cross product fails, no second face is drawn; the first face has
                    ' already been drawn.
                    If CrossProduct(ux, uy, uz, tol) Then
                        Dim jx1 As Double = x1 + N * uz(1)
                        Dim jy1 As Double = y1 + N * uz(2)
                        Dim jz1 As Double = z1 + N * uz(3)

                        Dim jx2 As Double = x2 + N * uz(1)
                        Dim jy2 As Double = y2 + N * uz(2)
                        Dim jz2 As Double = z2 + N * uz(3)

                        Dim jx3 As Double = x3 + N * uz(1)
                        Dim jy3 As Double = y3 + N * uz(2)
                        Dim jz3 As Double = z3 + N * uz(3)

                        Dim jx4 As Double = x4 + N * uz(1)
                        Dim jy4 As Double = y4 + N * uz(2)
                        Dim jz4 As Double = z4 + N * uz(3)
                        ' The copy's corners are used in order 4, 3, 2, 1, reversing its winding
                        ' relative to the first face; in ortho view they are projected in that
                        ' order.
                        If (db.wsVB6.Display.Orthoview <> 0) Then
                            SetProjectedCoor(ipw, jx4, jy4, jz4, x(1), y(1), z(1), nx, db.wsVB6)
                            SetProjectedCoor(ipw, jx3, jy3, jz3, x(2), y(2), z(2), ny, db.wsVB6)
                            SetProjectedCoor(ipw, jx2, jy2, jz2, x(3), y(3), z(3), nz, db.wsVB6)
                            SetProjectedCoor(ipw, jx1, jy1, jz1, x(4), y(4), z(4), nz, db.wsVB6)
                        Else
                            x(1) = jx4
                            y(1) = jy4
                            z(1) = jz4
                            x(2) = jx3
                            y(2) = jy3
                            z(2) = jz3
                            x(3) = jx2
                            y(3) = jy2
                            z(3) = jz2
                            x(4) = jx1
                            y(4) = jy1
                            z(4) = jz1
                        End If
                        ' The offset copy is drawn from the same x, y, z arrays, which were
                        ' overwritten just above.
                        D3D.DrawNSidedForTriangles(ipw, NumPnts, x, y, z, FillColor, Trans)
                    End If
                End If

            Catch ex As Exception
                If (Not xApplication.ProgramForRelease) Then
                    PgmMsgBox(ex)
                End If
            End Try
        End Sub

        ''' <summary>
        ''' This is the triangle counterpart of DXDrawOneQuad with the same control flow. It uses
        ''' corners 1 to 3 and edges P1 − P2 and P3 − P2. In the ortho branch with nonzero N it
        ''' draws a single, possibly reversed face. Otherwise it draws a first face and, for nonzero
        ''' N, an offset copy whose corners run in order 3, 2, 1.
        ''' </summary>
        Public Overridable Sub DXDrawOneTri(ByVal ipw As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByVal z3 As Double, ByVal FillColor As Integer, ByVal Trans As Integer, Optional ByVal N As Double = 0)
            Try
                Dim db As ChildForm = xMdi.GetChildForm(ipw)
                db.CurrentGraphics = GraphicType.DirectX
                Dim D3D = CType(db.DrawObjectModel, DirectXDraw)
                Dim nx, ny, nz As Double
                Dim NumPnts As Integer = 3
                Dim x(3) As Double
                Dim y(3) As Double
                Dim z(3) As Double
                If (db.wsVB6.Display.Orthoview <> 0) Then
                    SetProjectedCoor(ipw, x1, y1, z1, x(1), y(1), z(1), nx, db.wsVB6)
                    SetProjectedCoor(ipw, x2, y2, z2, x(2), y(2), z(2), ny, db.wsVB6)
                    SetProjectedCoor(ipw, x3, y3, z3, x(3), y(3), z(3), nz, db.wsVB6)
                    Dim vc1(3) As Double
                    Dim vc2(3) As Double
                    Dim vc3(3) As Double
                    vc1(1) = x(1) - x(2)
                    vc1(2) = y(1) - y(2)
                    vc1(3) = z(1) - z(2)
                    vc2(1) = x(3) - x(2)
                    vc2(2) = y(3) - y(2)
                    vc2(3) = z(3) - z(2)
                    ' As in the quad, a successful projected cross product with nonzero N means
                    ' only one face is drawn and no offset copy.
                    If N <> 0 Then
                        Dim k As Double = 0.00001
                        If CrossProduct(vc1, vc2, vc3, k) Then
                            ' Within 0.1 of 1 on the third component, the corners are re-projected
                            ' in order 3, 2, 1 to reverse the winding.
                            If (Math.Abs(vc3(3) - 1) < 0.1) Then
                                SetProjectedCoor(ipw, x3, y3, z3, x(1), y(1), z(1), nx, db.wsVB6)
                                SetProjectedCoor(ipw, x2, y2, z2, x(2), y(2), z(2), ny, db.wsVB6)
                                SetProjectedCoor(ipw, x1, y1, z1, x(3), y(3), z(3), nz, db.wsVB6)
                            End If
                            D3D.DrawNSidedForTriangles(ipw, NumPnts, x, y, z, FillColor, Trans)
                            Return
                        End If
                    End If
                Else
                    x(1) = x1
                    y(1) = y1
                    z(1) = z1
                    x(2) = x2
                    y(2) = y2
                    z(2) = z2
                    x(3) = x3
                    y(3) = y3
                    z(3) = z3
                End If
                ' Draws the first triangle when N is zero, the view is not ortho, or the projected
                ' cross product failed.
                D3D.DrawNSidedForTriangles(ipw, NumPnts, x, y, z, FillColor, Trans)
                If N <> 0 Then
                    Dim ux(3) As Double
                    Dim uy(3) As Double
                    Dim uz(3) As Double
                    ' For example, corners (0,0,0), (1,0,0), (0,1,0) give ux = (−1,0,0) and uy =
                    ' (−1,1,0). Their cross product is (0,0,−1), so with N = 0.5 the copy lies at
                    ' z = −0.5.
                    ux(1) = x1 - x2
                    ux(2) = y1 - y2
                    ux(3) = z1 - z2
                    uy(1) = x3 - x2
                    uy(2) = y3 - y2
                    uy(3) = z3 - z2
                    Dim tol As Double = 0.00001
                    If CrossProduct(ux, uy, uz, tol) Then
                        Dim jx1 As Double = x1 + N * uz(1)
                        Dim jy1 As Double = y1 + N * uz(2)
                        Dim jz1 As Double = z1 + N * uz(3)

                        Dim jx2 As Double = x2 + N * uz(1)
                        Dim jy2 As Double = y2 + N * uz(2)
                        Dim jz2 As Double = z2 + N * uz(3)

                        Dim jx3 As Double = x3 + N * uz(1)
                        Dim jy3 As Double = y3 + N * uz(2)
                        Dim jz3 As Double = z3 + N * uz(3)

                        ' The copy's corners go in as 3, 2, 1, so their winding is the reverse of
                        ' the first triangle.
                        If (db.wsVB6.Display.Orthoview <> 0) Then
                            SetProjectedCoor(ipw, jx3, jy3, jz3, x(1), y(1), z(1), nx, db.wsVB6)
                            SetProjectedCoor(ipw, jx2, jy2, jz2, x(2), y(2), z(2), ny, db.wsVB6)
                            SetProjectedCoor(ipw, jx1, jy1, jz1, x(3), y(3), z(3), nz, db.wsVB6)
                        Else
                            x(1) = jx3
                            y(1) = jy3
                            z(1) = jz3
                            x(2) = jx2
                            y(2) = jy2
                            z(2) = jz2
                            x(3) = jx1
                            y(3) = jy1
                            z(3) = jz1
                        End If
                        D3D.DrawNSidedForTriangles(ipw, NumPnts, x, y, z, FillColor, Trans)
                    End If
                End If

            Catch ex As Exception
                If (Not xApplication.ProgramForRelease) Then
                    PgmMsgBox(ex)
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Hands a whole mesh to the window's DirectXDraw model in two steps on the same object.
        ''' FillTinyDraw receives the coordinate arrays, the IC, JC, LC, KC arrays, colors and edge
        ''' flags. TinyDraw3D then receives only the counts NN and NE plus drawing options, so it
        ''' has to follow FillTinyDraw.
        ''' </summary>
        Public Overridable Sub DxTinyDraw(ByVal ipw As Integer, ByVal NN As Integer, ByRef xc() As Double, ByRef yc() As Double, ByRef zc() As Double, ByVal NE As Integer, ByRef IC() As Integer, ByRef JC() As Integer, ByRef LC() As Integer, ByRef KC() As Integer, ByRef FColor() As Integer, ByRef IJEdge() As Boolean, ByRef IKEdge() As Boolean, ByRef JLEdge() As Boolean, ByRef KLEdge() As Boolean, ByVal refineorder As Integer, ByVal contours As Integer, ByVal edgeColor As Integer, ByVal TFactor As Integer, ByVal SuitableThickness As Single)
            Try
                Dim db As ChildForm = xMdi.GetChildForm(ipw)
                db.CurrentGraphics = GraphicType.DirectX
                Dim DXD = CType(db.DrawObjectModel, DirectXDraw)
                DXD.FillTinyDraw(ipw, db.wsVB6, NN, xc, yc, zc, NE, IC, JC, LC, KC, FColor, IJEdge, IKEdge, JLEdge, KLEdge)
                ' The NPatch setting comes from the window's GraphicsDX object rather than from
                ' the caller.
                DXD.TinyDraw3D(ipw, NN, NE, refineorder, contours, edgeColor, TFactor, SuitableThickness, False, 0, 0, True, db.dx.UseNPatchTesselation)
            Catch ex As Exception
                If (Not xApplication.ProgramForRelease) Then
                    PgmMsgBox(ex)
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Draws a polygon whose points are read from indices 1 to NumPnts of x, y and z, so each
        ''' array needs an upper bound of at least NumPnts.
        ''' </summary>
        Public Overridable Sub DXDrawOneNSided(ByVal ipw As Integer, ByVal NumPnts As Integer, ByRef x() As Double, ByRef y() As Double, ByRef z() As Double, ByVal FillColor As Integer, ByVal Trans As Integer, Optional ByVal SamePlane As Boolean = False)
            Try
                Dim db As ChildForm = xMdi.GetChildForm(ipw)
                db.CurrentGraphics = GraphicType.DirectX
                Dim D3D = CType(db.DrawObjectModel, DirectXDraw)
                Dim i As Integer
                ' In ortho view, each point is projected and written back into the caller's
                ' arrays. After this call the caller holds projected coordinates instead of the
                ' originals.
                If (db.wsVB6.Display.Orthoview <> 0) Then
                    Dim Px(NumPnts) As Double
                    Dim Py(NumPnts) As Double
                    Dim Pz(NumPnts) As Double
                    Dim GlobalZ As Double
                    For i = 1 To NumPnts
                        SetProjectedCoor(ipw, x(i), y(i), z(i), Px(i), Py(i), Pz(i), GlobalZ, db.wsVB6)
                        x(i) = Px(i)
                        y(i) = Py(i)
                        z(i) = Pz(i)
                    Next i
                End If
                ' SamePlane selects DrawNSided, which also receives the flag; otherwise the
                ' polygon goes to DrawNSidedForTriangles, as in the quad and triangle methods.
                If SamePlane Then
                    D3D.DrawNSided(ipw, NumPnts, x, y, z, FillColor, Trans, SamePlane)
                Else
                    D3D.DrawNSidedForTriangles(ipw, NumPnts, x, y, z, FillColor, Trans)
                End If
            Catch ex As Exception
                If (Not xApplication.ProgramForRelease) Then
                    PgmMsgBox(ex)
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Draws one point, doing nothing when the window has no child form or no GraphicsDX
        ''' object.
        ''' </summary>
        Public Overridable Sub DXDrawOnePoint(ByVal ipw As Integer, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal clr As Integer)
            Try
                Dim db As ChildForm = xMdi.GetChildForm(ipw)
                If db IsNot Nothing Then

                    db.CurrentGraphics = GraphicType.DirectX
                    Dim D3D = CType(db.DrawObjectModel, DirectXDraw)
                    Dim dimf As Single
                    Dim dx As GraphicsDX = db.dx
                    If Not dx Is Nothing Then
                        dimf = dx.SuitableDimForSymbols
                        Dim newcolor As Color = Color.FromArgb(clr)
                        newcolor = Color.FromArgb(255, newcolor.B, newcolor.G, newcolor.R)
                        If (db.wsVB6.Display.Orthoview <> 0) Then
                            Dim nz As Double
                            ' x, y and z are ByVal parameters, so projecting them in place changes
                            ' only this call's copies, never the caller's values.
                            SetProjectedCoor(ipw, x, y, z, x, y, z, nz, db.wsVB6)
                            ' For Orthoview 3, the projected depth is forced to 0.
                            If (db.wsVB6.Display.Orthoview = 3) Then
                                z = 0
                            End If
                        End If
                        ' The point is drawn with clr exactly as received.
                        D3D.DrawPoint(x, y, z, clr)
                    End If
                End If
            Catch ex As Exception
                If (Not xApplication.ProgramForRelease) Then
                    PgmMsgBox(ex)
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Draws up to two restraint symbols at one point, one for each nonzero pattern. Before
        ''' each symbol, FontDCFromEl_2 refills the window's FontDC from the nine t values, with
        ''' arguments 3, 1 for pattern13 and 3, 2 for pattern23.
        ''' </summary>
        Public Overridable Sub DXDrawRestraints(ByVal ipw As Integer, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal pattern13 As Integer, ByVal pattern23 As Integer, ByVal color As Integer, ByVal t11 As Double, ByVal t12 As Double, ByVal t13 As Double, ByVal t21 As Double, ByVal t22 As Double, ByVal t23 As Double, ByVal t31 As Double, ByVal t32 As Double, ByVal t33 As Double)
            Try
                Dim db As ChildForm = xMdi.GetChildForm(ipw)
                If db IsNot Nothing Then
                    db.CurrentGraphics = GraphicType.DirectX
                    Dim D3D = CType(db.DrawObjectModel, DirectXDraw)
                    ' tzviewcorrectt is True only for the span of the two symbol draws and is set
                    ' back to False at the end of the normal path.
                    tzviewcorrectt = True
                    If pattern13 <> 0 Then
                        FontDCFromEl_2(db.FontDC, 3, 1, db.wsVB6, t11, t12, t13, t21, t22, t23, t31, t32, t33)
                        ' The size value is 5 × PerFontDim; for example, a PerFontDim of 0.2 gives
                        ' 1.0. It is passed in the first angle position of DXDrawPersStickSymbol.
                        Dim anglex As Double = 5 * db.PerFontDim
                        Dim angley As Double = 0
                        Dim P1 As Boolean
                        xFonts.DXDrawPersStickSymbol(ipw, pattern13, x, y, z, db.FontDC, anglex, angley, color, False, P1, db.wsVB6, False)
                    End If
                    If pattern23 <> 0 Then
                        FontDCFromEl_2(db.FontDC, 3, 2, db.wsVB6, t11, t12, t13, t21, t22, t23, t31, t32, t33)
                        Dim angley As Double = 5 * db.PerFontDim
                        Dim anglex As Double = 0
                        Dim P1 As Boolean
                        ' Here angley holds 5 × PerFontDim and is again passed first, with anglex
                        ' (0) second. Both symbols therefore receive the same pair of values and
                        ' differ only in FontDC and pattern.
                        xFonts.DXDrawPersStickSymbol(ipw, pattern23, x, y, z, db.FontDC, angley, anglex, color, False, P1, db.wsVB6, False)
                    End If
                    tzviewcorrectt = False
                End If

            Catch ex As Exception
                If (Not xApplication.ProgramForRelease) Then
                    PgmMsgBox(ex)
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Forwards one stick symbol to xFonts, rebuilding the orientation table from the six flat
        ''' scalars the caller passes.
        ''' </summary>
        Public Overridable Sub DXDrawPersStickSymbol(ByVal ipw As Integer, ByVal SymbolNumber As Integer, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal CHeight As Double, ByVal Angle As Double, ByVal clr As Integer, ByVal FontDC11 As Double, ByVal FontDC12 As Double, ByVal FontDC21 As Double, ByVal FontDC22 As Double, ByVal FontDC31 As Double, ByVal FontDC32 As Double, Optional ByVal IsProjected As Boolean = False)
            Try
                Dim db As ChildForm = xMdi.GetChildForm(ipw)
                If db IsNot Nothing Then
                    db.CurrentGraphics = GraphicType.DirectX
                    Dim D3D = CType(db.DrawObjectModel, DirectXDraw)
                    ' FontDC is 1-based: rows 1 to 3 and columns 1 to 2 are filled, while row 0
                    ' and column 0 stay 0. It is a new local array on each call, unlike the arrow
                    ' methods below, which write xFonts.FontDC.
                    Dim FontDC(3, 2) As Double
                    FontDC(1, 1) = FontDC11
                    FontDC(1, 2) = FontDC12
                    FontDC(2, 1) = FontDC21
                    FontDC(2, 2) = FontDC22
                    FontDC(3, 1) = FontDC31
                    FontDC(3, 2) = FontDC32
                    xFonts.DXDrawPersStickSymbol(ipw, SymbolNumber, x, y, z, FontDC, CHeight, Angle, clr, False, False, db.wsVB6, IsProjected)
                End If
            Catch ex As Exception
                If (Not xApplication.ProgramForRelease) Then
                    PgmMsgBox(ex)
                End If
            End Try
        End Sub

        ''' <summary>
        ''' This is the text counterpart of DXDrawPersStickSymbol. The same six values become a
        ''' local 1-based FontDC before msg is drawn through xFonts with a final argument of True.
        ''' </summary>
        Public Overridable Sub DXDrawPersStickFontOrtho(ByVal ipw As Integer, ByRef msg As String, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByRef CHeight As Double, ByRef Angle As Double, ByVal Align As String, ByRef clr As Integer, ByVal FontDC11 As Double, ByVal FontDC12 As Double, ByVal FontDC21 As Double, ByVal FontDC22 As Double, ByVal FontDC31 As Double, ByVal FontDC32 As Double)
            Try
                Dim db As ChildForm = xMdi.GetChildForm(ipw)
                If db IsNot Nothing Then
                    db.CurrentGraphics = GraphicType.DirectX
                    Dim D3D = CType(db.DrawObjectModel, DirectXDraw)
                    Dim FontDC(3, 2) As Double
                    FontDC(1, 1) = FontDC11
                    FontDC(1, 2) = FontDC12
                    FontDC(2, 1) = FontDC21
                    FontDC(2, 2) = FontDC22
                    FontDC(3, 1) = FontDC31
                    FontDC(3, 2) = FontDC32
                    xFonts.DXDrawPersStickFontOrtho(ipw, msg, x, y, z, FontDC, CHeight, Angle, Align, clr, db.wsVB6, True)
                End If
            Catch ex As Exception
                If (Not xApplication.ProgramForRelease) Then
                    PgmMsgBox(ex)
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Stores the six orientation values in xFonts.FontDC and then draws the arrow through
        ''' xFonts.DrawFromArrow. Those writes are not undone, so the values remain in xFonts for
        ''' whatever reads FontDC next.
        ''' </summary>
        Public Overridable Sub DXDrawFromArrow(ByVal ipw As Integer, ByVal force As Double, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal color As Integer, ByVal info As String, ByVal symbol As Integer, ByVal printvalue As Boolean, ByVal TextColor As Integer, ByVal FontDC11 As Double, ByVal FontDC12 As Double, ByVal FontDC21 As Double, ByVal FontDC22 As Double, ByVal FontDC31 As Double, ByVal FontDC32 As Double)
            Try
                Dim db As ChildForm = xMdi.GetChildForm(ipw)
                If db IsNot Nothing Then
                    db.CurrentGraphics = GraphicType.DirectX
                    Dim D3D = CType(db.DrawObjectModel, DirectXDraw)
                    xFonts.FontDC(1, 1) = FontDC11
                    xFonts.FontDC(1, 2) = FontDC12
                    xFonts.FontDC(2, 1) = FontDC21
                    xFonts.FontDC(2, 2) = FontDC22
                    xFonts.FontDC(3, 1) = FontDC31
                    xFonts.FontDC(3, 2) = FontDC32
                    xFonts.DrawFromArrow(ipw, force, x, y, z, color, info, symbol, printvalue, TextColor, db.wsVB6)
                End If
            Catch ex As Exception
                If (Not xApplication.ProgramForRelease) Then
                    PgmMsgBox(ex)
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Same as DXDrawFromArrow except that it calls DrawToArrow; it also leaves the six values
        ''' in xFonts.FontDC.
        ''' </summary>
        Public Overridable Sub DXDrawToArrow(ByVal ipw As Integer, ByVal force As Double, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal color As Integer, ByVal info As String, ByVal symbol As Integer, ByVal printvalue As Boolean, ByVal TextColor As Integer, ByVal FontDC11 As Double, ByVal FontDC12 As Double, ByVal FontDC21 As Double, ByVal FontDC22 As Double, ByVal FontDC31 As Double, ByVal FontDC32 As Double)
            Try
                Dim db As ChildForm = xMdi.GetChildForm(ipw)
                If db IsNot Nothing Then
                    db.CurrentGraphics = GraphicType.DirectX
                    Dim D3D = CType(db.DrawObjectModel, DirectXDraw)
                    xFonts.FontDC(1, 1) = FontDC11
                    xFonts.FontDC(1, 2) = FontDC12
                    xFonts.FontDC(2, 1) = FontDC21
                    xFonts.FontDC(2, 2) = FontDC22
                    xFonts.FontDC(3, 1) = FontDC31
                    xFonts.FontDC(3, 2) = FontDC32
                    xFonts.DrawToArrow(ipw, force, x, y, z, color, info, symbol, printvalue, TextColor, db.wsVB6)
                End If
            Catch ex As Exception
                If (Not xApplication.ProgramForRelease) Then
                    PgmMsgBox(ex)
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Draws three axis-parallel lines crossing at (x, y, z), each reaching
        ''' SuitableDimForSymbols on both sides. For example, with that value 0.5 at (1, 2, 3), the
        ''' x line runs from 0.5 to 1.5. Nothing is drawn without a GraphicsDX object.
        ''' </summary>
        Public Overridable Sub DXDrawCross(ByVal ipw As Integer, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal color As Integer)
            Try
                Dim db As ChildForm = xMdi.GetChildForm(ipw)
                If db IsNot Nothing Then
                    db.CurrentGraphics = GraphicType.DirectX
                    Dim D3D = CType(db.DrawObjectModel, DirectXDraw)
                    If db.dx IsNot Nothing Then
                        Dim dimfx As Double = db.dx.SuitableDimForSymbols
                        Dim dimfy As Double = db.dx.SuitableDimForSymbols
                        Dim dimfz As Double = db.dx.SuitableDimForSymbols
                        D3D.DrawLine(ipw, x - dimfx, y, z, x + dimfx, y, z, color, 0, 1.0F, 0)
                        D3D.DrawLine(ipw, x, y - dimfy, z, x, y + dimfy, z, color, 0, 1.0F, 0)
                        D3D.DrawLine(ipw, x, y, z - dimfz, x, y, z + dimfz, color, 0, 1.0F, 0)
                    End If

                End If
            Catch ex As Exception
                If (Not xApplication.ProgramForRelease) Then
                    PgmMsgBox(ex)
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Rebuilds the window's DirectX scene on a fresh DirectXDraw in three steps on the same
        ''' object: InitializeObjectModel, then UpdateObjects, then FinalizeObjectModel. Font,
        ''' transparency, antialiasing and NPatch settings are read from db.dx, so a missing
        ''' GraphicsDX object ends in the Catch.
        ''' </summary>
        Public Overridable Sub DXUpdateWindowFromVB6(ByRef ipw As Integer, ByVal KeepExistingLimits As Boolean, ByVal BubbleSize As Double, ByVal MarginFact As Double, ByVal FocusPointx As Double, ByVal FocusPointY As Double)
            Try
                Dim db As ChildForm = xMdi.GetChildForm(ipw)
                db.CurrentGraphics = GraphicType.DirectX
                ' A new object is created here instead of casting db.DrawObjectModel, as the
                ' drawing methods do.
                Dim D3D As New DirectXDraw
                D3D.InitializeObjectModel(ipw, KeepExistingLimits, BubbleSize, MarginFact, db.dx.FontName, db.dx.UseTransparency, db.dx.UseAntiAliasing, db.dx.UseNPatchTesselation, FocusPointx, FocusPointY)
                UpdateObjects(D3D, ipw, False)
                D3D.FinalizeObjectModel(ipw)
            Catch ex As Exception
                If (Not xApplication.ProgramForRelease) Then
                    PgmMsgBox(ex)
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Draws one segment of a line object using the window state returned by OneWs(ipw).
        ''' </summary>
        Public Overridable Sub DXDrawOneLineObject(ByVal ipw As Integer, ByVal obj As Integer, ByVal seg As Integer, ByVal lcolor As Integer, ByVal itag As Integer, ByVal Transparency As Double)
            Try
                Dim db As ChildForm = xMdi.GetChildForm(ipw)
                db.CurrentGraphics = GraphicType.DirectX
                Dim D3D = CType(db.DrawObjectModel, DirectXDraw)
                Dim W As SAP2000Form.WINDOWSTATEARRAY = OneWs(ipw)
                D3D.DrawOneLineObject(ipw, obj, seg, lcolor, itag, Transparency, W)
                ' Unlike the single-shape methods above, this one calls FinalizeObjectModel right
                ' after drawing.
                D3D.FinalizeObjectModel(ipw)

            Catch ex As Exception
                If (Not xApplication.ProgramForRelease) Then
                    PgmMsgBox(ex)
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Converts Coordinates from real to screen in orthoview.
        ''' </summary>
        ''' <param name="ipw">Desired window. Input.</param>
        ''' <param name="inX">X coodinate Input</param>
        ''' <param name="inY">Y coodinate Input</param>
        ''' <param name="inZ">Z Coodinate Input</param>
        ''' <param name="outX">X coodinate Output</param>
        ''' <param name="outY">Y coodinate Output</param>
        ''' <param name="outZ">Z coodinate Output</param>
        ''' <returns>True for successful operation</returns>
        ''' <remarks>This function can be used in both orthoview and perspective view. For perspective view the outputis irrelevant for thhe screen, it can not be used for any drawing or measuring procedure</remarks>
        Public Overridable Function DXProjectedCoodinates(ByVal ipw As Integer, ByVal inX As Double, ByVal inY As Double, ByVal inZ As Double, ByRef outX As Double, ByRef outY As Double, ByRef outZ As Double) As Boolean
            ' Returns the result of TransformRealToScreen. When the window has no child form or
            ' GraphicsDX object, the function falls through, returns the Boolean default False and
            ' leaves the outputs untouched. It also returns False after a caught exception.
            Try
                Dim db As ChildForm = xMdi.GetChildForm(ipw)
                If db IsNot Nothing Then
                    If db.dx IsNot Nothing Then
                        DXProjectedCoodinates = db.dx.TransformRealToScreen(inX, inY, inZ, outX, outY, outZ)
                        Return DXProjectedCoodinates
                    End If
                End If
            Catch ex As Exception
                If (Not xApplication.ProgramForRelease) Then
                    PgmMsgBox(ex)
                End If
            End Try

        End Function

        ''' <summary>
        ''' Convert from projection's coordinates to real approximate estimattion but correct for one or more axis are lost on the projection. Returns the coordinate of the point in orthoview mode and by implying a look at direction along or perpendic to coordinates
        ''' </summary>
        Public Overridable Function DXRealCoodinates(ByVal ipw As Integer, ByVal inX As Double, ByVal inY As Double, ByVal inZ As Double, ByRef outX As Double, ByRef outY As Double, ByRef outZ As Double) As Boolean

            ' inZ is not used: 0 is passed as the screen depth, so only inX and inY affect the
            ' result.
            Try
                Dim db As ChildForm = xMdi.GetChildForm(ipw)
                If db IsNot Nothing Then
                    If db.dx IsNot Nothing Then
                        DXRealCoodinates = db.dx.TransferFromScreenToReal(inX, inY, 0, outX, outY, outZ)
                        Return DXRealCoodinates
                    End If
                End If
            Catch ex As Exception
                If (Not xApplication.ProgramForRelease) Then
                    PgmMsgBox(ex)
                End If
                ' False is returned explicitly after an exception, and by default when the form or
                ' GraphicsDX object is missing.
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Zooms by ZoomFactor relative to the picDX size. It acts only when the window is already
        ''' in DirectX mode and never switches the mode itself, so in any other mode the call does
        ''' nothing.
        ''' </summary>
        Public Overridable Sub DXZoomInOut(ByVal ipw As Integer, ByVal ZoomFactor As Integer)
            Try
                Dim db As ChildForm = xMdi.GetChildForm(ipw)
                If db Is Nothing Then Exit Sub
                If db.CurrentGraphics = GraphicType.DirectX AndAlso db.dx IsNot Nothing Then
                    db.dx.DXZoomInOrOut(db.picDX.Width, db.picDX.Height, ZoomFactor)
                    ' The sorted list is rebuilt before the new display limits are stored.
                    db.dx.PrepareSortedList(False, True)
                    db.dx.DXStoreDisplayLimits()
                End If
            Catch ex As Exception
                If (Not xApplication.ProgramForRelease) Then
                    PgmMsgBox(ex)
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Perform a zoom window to DX window. For work in updatewindow at SAP MDIFORM, DX will be redrawn after this function
        ''' </summary>
        ''' <param name="ipw">Input</param>
        ''' <param name="x1">Input</param>
        ''' <param name="y1">Input</param>
        ''' <param name="x2">Input</param>
        ''' <param name="y2">Input</param>
        Public Overridable Sub DXZoomWindow(ByVal ipw As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
            ' The zoom rectangle is handed to PerformZoomWindow through the WindowX1 to WindowY2
            ' fields of the GraphicsDX object, not as arguments. Those fields are set first and
            ' zeroed right after the zoom. The window box is switched off and temporary lines and
            ' texts are reset beforehand.
            Try
                Dim db As ChildForm = xMdi.GetChildForm(ipw)
                If db Is Nothing Then Exit Sub
                If db.CurrentGraphics = GraphicType.DirectX Then
                    If Not db.dx Is Nothing Then
                        db.dx.WindowX1 = x1
                        db.dx.WindowY1 = y1
                        db.dx.WindowX2 = x2
                        db.dx.WindowY2 = y2
                        db.dx.DrawWindowBox = False
                        db.dx.DXInitializeTempLinesAndTexts()
                        ' Only x2 and y2 are passed, converted with CInt, which rounds halves to
                        ' the even neighbour: 10.5 becomes 10 and 11.5 becomes 12.
                        db.dx.PerformZoomWindow(db.picDX, CInt(x2), CInt(y2))
                        db.dx.WindowX1 = 0
                        db.dx.WindowY1 = 0
                        db.dx.WindowX2 = 0
                        db.dx.WindowY2 = 0
                        ' Here the limits are stored before the sorted list is rebuilt, the
                        ' reverse of the order in DXZoomInOut.
                        db.dx.DXStoreDisplayLimits()
                        db.dx.PrepareSortedList(False, True)
                    End If
                End If
            Catch ex As Exception
                If (Not xApplication.ProgramForRelease) Then
                    PgmMsgBox(ex)
                End If
            End Try
        End Sub

#End Region

    End Class

End Namespace
