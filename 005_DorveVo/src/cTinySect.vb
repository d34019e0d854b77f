''' <summary>
''' Builds small, short-lived 3D meshes for frame members and for eight-node solids, and hands each
''' one to the window's child form for drawing. ExtrudeLineObject finds a line's two ends and its
''' direction-cosine matrix, which it rebuilds when an alive end offset moves the ends. It then
''' works out the span to draw after shrinking and after cutting the ai/aj end lengths, applies the
''' cardinal-point shift, and calls one shape builder per span. Each builder calls TinyMemory to
''' reallocate the shared TinyNo, TinyEl and TinyLocal arrays, writes the i-end ring of section
''' points and then the j-end ring, wires the quads, and calls TinyMake3DView and then TinyDraw3D.
''' Every builder overwrites the same shared arrays, so one mesh must be drawn before the next
''' builder starts. FillTinySolid reuses these arrays for a hexahedral solid, loads per-face contour
''' values, and can shrink the projected mesh with ShrinkTinyObject.
''' </summary>
Public Class cTinySect
    ''' <summary>
    ''' Node buffer shared by every builder. TinyMemory sizes it 0..nn and gives each node a Value
    ''' array of 0..6, while builders and FillTinySolid use slots 1..nn. xc/yc/zc hold global
    ''' coordinates. X3D/Y3D/z/H hold projected values, written by SetProjectedCoor or copied from
    ''' the model's projection arrays.
    ''' </summary>
    Public Shared TinyNo() As SAP2000Form.TYBBno
    ''' <summary>
    ''' Quad elements over TinyNo, sized 0..Ne by TinyMemory. In the line builders IC and JC are one
    ''' section corner at the i and j ends, and KC/lc are the neighbouring corner at the same two
    ''' ends, so each quad runs along the member. IorWFFull's side faces and FillTinySolid order
    ''' their corners differently, and Circl repeats one node in KC and lc to form triangles.
    ''' </summary>
    Public Shared TinyEl() As SAP2000Form.TYBBel
    ''' <summary>
    ''' Resized to 0..Ne together with TinyEl in TinyMemory, so its length always matches the
    ''' element count of the current mesh.
    ''' </summary>
    Public Shared TinyOrder() As Integer
    ''' <summary>
    ''' Face colour copied from ExtrudeLineObject's color argument before any builder runs. Every
    ''' builder writes it into Fcolor, and BUICoverPlate derives the contrasting cover-plate colour
    ''' from it.
    ''' </summary>
    Public Shared TinyColor As Integer
    ''' <summary>
    ''' Local coordinates of the current mesh, dimensioned (0..3, 0..nn). Row 1 is the distance
    ''' along the member axis, and rows 2 and 3 are the position in the section's local 2 and 3
    ''' directions. TinyMake3DView weights the columns of a direction-cosine matrix by these three
    ''' rows.
    ''' </summary>
    Public Shared TinyLocal(,) As Double
    ''' <summary>
    ''' When True, TinyMake3DView places the first half of the nodes with firstenddc about the
    ''' passed end point and the second half with SecondEndDC about SecondXJ/SecondYJ/SecondZj. When
    ''' False, every node uses xGlobal.ElementDC.
    ''' </summary>
    Private Shared UseDifferentDC As Boolean
    ''' <summary>
    ''' 1-based direction cosines for the i-end ring in the UseDifferentDC branch. ExtrudeLineObject
    ''' copies xGlobal.ElementDC into this array and into SecondEndDC once the offset pass is done.
    ''' </summary>
    Private Shared firstenddc(3, 3) As Double
    Private Shared SecondEndDC(3, 3) As Double
    ''' <summary>
    ''' Origin of the j-end ring in the UseDifferentDC branch of TinyMake3DView; the first ring uses
    ''' the end point passed to that method instead.
    ''' </summary>
    Private Shared SecondXJ As Double
    Private Shared SecondYJ As Double
    Private Shared SecondZj As Double

    Private Shared CommonToForLineExtrusion() As Integer
    Private Shared NumberCommonTos As Integer
    ''' <summary>
    ''' Re-expresses the two end offsets of record a in coordinate system csyso and returns them in
    ''' B. p is a 3x2 array: column 1 holds the x, y, z offset of the first end and column 2 those
    ''' of the second. The offsets are first rotated from a's own system into global with T (global
    ''' = T·local), then from global into csyso with the transpose of that system's T. Example with
    ''' T(1,2) = -1, T(2,1) = 1, T(3,3) = 1 and all else 0: local (1,0,0) becomes global (0,1,0),
    ''' and the transpose turns it back into (1,0,0).
    ''' </summary>
    Public Shared Sub ConvertOffsettoCsys(ByRef a As SAP2000Form.TYFOffset, ByRef B As SAP2000Form.TYFOffset, ByRef csyso As Integer)
        Dim aOffset(,) As Double
        Dim aObj As Object = a.p
        aOffset = aObj
        Dim BOffset(,) As Double
        Dim BObj As Object = B.p
        ' BOffset starts as a copy of a's offsets. When neither rotation applies, B returns
        ' exactly the input values, and no step below writes into a's own array.
        BOffset = CType(aOffset.Clone(), Double(,))
        Dim TEM As Double
        Dim TE2 As Double
        Dim TE3 As Double
        Dim exu As Object
        Dim Tbar(,) As Double
        Dim TL1(,) As Double
        Dim csysi As Integer
        csysi = a.csys
        ' B takes every field of a before its offsets are replaced, so the line index n and the
        ' alive flag carry over unchanged.
        B = a
        ' Records the system the returned offsets are expressed in. ExtrudeLineObject adds them
        ' straight onto point coordinates, so it asks for the present coordinate system.
        B.csys = csyso

        ' Systems 0 and 1 are taken as already global, so no rotation into global is made for
        ' them. A value of -1 means the offset was given in the local system of line a.n.
        If csysi <> 0 And csysi <> 1 Then
            ' A value of -1 takes the matrix of the owning line a.n; any other value above 1
            ' indexes the CoordSystem table.
            If csysi = -1 Then
                TL1 = cSapDataStructures.LineObjects(a.n).T
            Else
                TL1 = cSapDataStructures.CoordSystem(csysi).T
            End If
            ' Each end column is rotated on its own. Row r of the result is the dot product of row
            ' r of Tbar with the offset, so Tbar's columns act as the system's axes written in
            ' global terms.
            TEM = aOffset(1, 1)
            TE2 = aOffset(2, 1)
            TE3 = aOffset(3, 1)
            exu = TL1
            Tbar = exu
            BOffset(1, 1) = TEM * Tbar(1, 1) + TE2 * Tbar(1, 2) + TE3 * Tbar(1, 3)
            BOffset(2, 1) = TEM * Tbar(2, 1) + TE2 * Tbar(2, 2) + TE3 * Tbar(2, 3)
            BOffset(3, 1) = TEM * Tbar(3, 1) + TE2 * Tbar(3, 2) + TE3 * Tbar(3, 3)
            TEM = aOffset(1, 2)
            TE2 = aOffset(2, 2)
            TE3 = aOffset(3, 2)
            BOffset(1, 2) = TEM * Tbar(1, 1) + TE2 * Tbar(1, 2) + TE3 * Tbar(1, 3)
            BOffset(2, 2) = TEM * Tbar(2, 1) + TE2 * Tbar(2, 2) + TE3 * Tbar(2, 3)
            BOffset(3, 2) = TEM * Tbar(3, 1) + TE2 * Tbar(3, 2) + TE3 * Tbar(3, 3)
        End If
        ' Outputs in systems 0 and 1 stay in global terms. Higher numbers are rotated into that
        ' system's axes.
        If csyso > 1 Then
            TL1 = cSapDataStructures.CoordSystem(csyso).T
            exu = TL1
            Tbar = exu
            ' The three components are copied into TEM/TE2/TE3 first because here the source and
            ' target are the same array. Without the copies, rows 2 and 3 would be computed from
            ' an already rotated first component. Row r now uses column r of Tbar, the transpose,
            ' which undoes the forward rotation for the same system.
            TEM = BOffset(1, 1)
            TE2 = BOffset(2, 1)
            TE3 = BOffset(3, 1)
            BOffset(1, 1) = TEM * Tbar(1, 1) + TE2 * Tbar(2, 1) + TE3 * Tbar(3, 1)
            BOffset(2, 1) = TEM * Tbar(1, 2) + TE2 * Tbar(2, 2) + TE3 * Tbar(3, 2)
            BOffset(3, 1) = TEM * Tbar(1, 3) + TE2 * Tbar(2, 3) + TE3 * Tbar(3, 3)
            TEM = BOffset(1, 2)
            TE2 = BOffset(2, 2)
            TE3 = BOffset(3, 2)
            BOffset(1, 2) = TEM * Tbar(1, 1) + TE2 * Tbar(2, 1) + TE3 * Tbar(3, 1)
            BOffset(2, 2) = TEM * Tbar(1, 2) + TE2 * Tbar(2, 2) + TE3 * Tbar(3, 2)
            BOffset(3, 2) = TEM * Tbar(1, 3) + TE2 * Tbar(2, 3) + TE3 * Tbar(3, 3)
        End If
        ' The rotated array is boxed back into B.p, replacing the reference that was copied from a
        ' along with its other fields.
        BObj = BOffset
        B.p = BObj
    End Sub
    ''' <summary>
    ''' Draws one frame line r in window i; with bFill3DDataOnly it instead builds the closed
    ''' outline meshes of the Full builders. The steps must run in order: end points and direction
    ''' cosines first, then any offsets that move both, then the span positions in vs, and only then
    ''' the shape builders. The builders read xGlobal.ElementDC and TinyColor through shared state.
    ''' color becomes TinyColor for every builder, and Tfactor is passed on to TinyDraw3D.
    ''' </summary>
    Public Shared Sub ExtrudeLineObject(ws As SAP2000Form.WINDOWSTATEARRAY, ByRef i As Integer, ByRef r As Integer, ByRef seg As Integer, ByRef color As Integer, ByRef Tfactor As Integer, Optional ByRef bFill3DDataOnly As Boolean = False)
        Dim efb As SAP2000Form.TYFOffset
        Dim kk As Integer
        Dim vs() As SAP2000Form.VSARRAY
        Dim VecL As Double
        Dim ri As Double
        Dim rj As Double
        Dim ShrinkFactor As Double
        Dim ddis As Double
        Dim Startloop As Integer
        Dim Endloop As Integer
        Dim k As Integer
        Dim incloop As Integer
        Dim m As Integer
        Dim XL As Double
        Dim jnt1 As Integer
        Dim jnt2 As Integer
        Dim ConstantSection As Boolean
        Dim SegCount As Integer
        Dim off2i As Double
        Dim off2j As Double
        Dim off3i As Double
        Dim off3j As Double
        Dim bElemPlanar As Boolean
        Dim vsi As Double
        Dim vsj As Double
        Dim sectioni As Integer
        Dim sectionj As Integer
        Dim t2bi As Double
        Dim t2bj As Double
        Dim t2i As Double
        Dim t2j As Double
        Dim t2k As Double
        Dim t2l As Double
        Dim t3i As Double
        Dim t3j As Double
        Dim t3k As Double
        Dim t3l As Double
        Dim kkksect As Integer
        Dim nnnsect As Integer
        Dim cnt2 As Integer
        Dim cnt3 As Integer
        Dim cnt4 As Integer
        Dim sectionk As Integer
        Dim sectionl As Integer
        Dim aSection() As SAP2000Form.SECTIONARRAY
        ' The section table and its two counters are saved here and written back at L0. L0 runs
        ' both after the normal loop and after any runtime error caught by the On Error below, so
        ' the table is restored either way.
        aSection = cSapDataStructures.Sections
        nnnsect = cSapDataStructures.NumberSections
        kkksect = cSapDataStructures.MaxSections
        On Error GoTo L0
        ShrinkFactor = 1
        ' Shrink is read from the window state held in the shared table, not from the ws argument.
        ' ShrinkFactor 1 keeps the full length; 0.8, for example, keeps 80% of it centred on the
        ' member when no end lengths are cut.
        If cSapDataStructures.ws(i).ItemShow.shrink Then ShrinkFactor = cSapDataStructures.ShrinkFact
        TinyColor = color

        Dim obZn As Object
        Dim mytrans(,) As Double
        Dim tw1 As Double
        Dim tw2 As Double
        Dim FalseVector() As Double
        Dim FalseNormal() As Double
        Dim FalseCoord() As Double
        Dim Xj As Double
        Dim AXjk As Double
        Dim Yj As Double
        Dim Ayjk As Double
        Dim Zj As Double
        Dim AzjK As Double
        Dim offObj As Object
        Dim offs(,) As Double

        ' Point 1 of the line is the origin of every mesh built below, passed to the builders as
        ' XI, YI, zi. Point 2 is used only to measure the member once an offset has moved it.
        jnt1 = cSapDataStructures.LineObjects(r).point(1)
        Xj = cSapDataStructures.PointObjects(jnt1).X
        Yj = cSapDataStructures.PointObjects(jnt1).Y
        Zj = cSapDataStructures.PointObjects(jnt1).Z

        jnt2 = cSapDataStructures.LineObjects(r).point(2)
        AXjk = cSapDataStructures.PointObjects(jnt2).X
        Ayjk = cSapDataStructures.PointObjects(jnt2).Y
        AzjK = cSapDataStructures.PointObjects(jnt2).Z

        ' xGlobal.ElementDC is 1-based. Its columns are the member's local axes 1, 2 and 3 in
        ' global terms, copied from the line's T matrix. TinyMake3DView reads it, so it must be
        ' filled before any builder runs.
        ReDim xGlobal.ElementDC(3, 3)

        obZn = cSapDataStructures.LineObjects(r).T
        mytrans = obZn

        For k = 1 To 3
            For m = 1 To 3
                xGlobal.ElementDC(k, m) = mytrans(k, m)
            Next
        Next

        ' XL starts as the stored member length. An applied offset replaces it with the distance
        ' between the moved ends, and the cover-plate builders receive this value.
        XL = cSapDataStructures.LineObjects(r).XL
        ' Every alive offset record belonging to line r is applied. Each pass restarts from the
        ' raw point coordinates, so a later matching record replaces an earlier one rather than
        ' adding to it. If xMath.Vector or xMath.CrossProduct returns False the scan stops: the
        ' ends and XL are already moved, but the matrix from the previous pass stays.
        For k = 1 To cSapDataStructures.NumberFOffsets
            If cSapDataStructures.FOffset(k).n = r Then
                If cSapDataStructures.FOffset(k).alive Then
                    ReDim FalseVector(3)
                    ReDim FalseNormal(3)
                    ReDim FalseCoord(3)
                    ' The offsets come back in the present coordinate system. Column 1 shifts
                    ' point 1 and column 2 shifts point 2.
                    ConvertOffsettoCsys(cSapDataStructures.FOffset(k), efb, cSapDataStructures.PresentCoordSystem)

                    offObj = efb.p
                    offs = offObj
                    jnt1 = cSapDataStructures.LineObjects(r).point(1)
                    Xj = cSapDataStructures.PointObjects(jnt1).X + offs(1, 1)
                    Yj = cSapDataStructures.PointObjects(jnt1).Y + offs(2, 1)
                    Zj = cSapDataStructures.PointObjects(jnt1).Z + offs(3, 1)

                    jnt2 = cSapDataStructures.LineObjects(r).point(2)
                    AXjk = cSapDataStructures.PointObjects(jnt2).X + offs(1, 2)
                    Ayjk = cSapDataStructures.PointObjects(jnt2).Y + offs(2, 2)
                    AzjK = cSapDataStructures.PointObjects(jnt2).Z + offs(3, 2)

                    ' XL becomes the length of the offset member. Example: ends (0,0,0)+(0,0,0.2)
                    ' and (4,0,0)+(0,0,-0.1) give sqrt(16 + 0.09) ≈ 4.011.
                    XL = System.Math.Sqrt((Xj - AXjk) ^ 2 + (Yj - Ayjk) ^ 2 + (Zj - AzjK) ^ 2)
                    If Not xMath.Vector(FalseVector, XL, Xj, Yj, Zj, AXjk, Ayjk, AzjK) Then Exit For
                    For m = 1 To 3
                        ' The old local-2 column is the reference direction. Its cross product
                        ' with the new axis becomes the new local 3, and column 2 is written back
                        ' from FalseNormal.
                        FalseNormal(m) = xGlobal.ElementDC(m, 2)
                    Next
                    If Not xMath.CrossProduct(FalseVector, FalseNormal, FalseCoord, 0.000001) Then Exit For
                    For m = 1 To 3
                        xGlobal.ElementDC(m, 1) = FalseVector(m)
                        xGlobal.ElementDC(m, 2) = FalseNormal(m)
                        xGlobal.ElementDC(m, 3) = FalseCoord(m)
                    Next
                End If
            End If
        Next

        ' Both end matrices start equal to the element matrix. Only TinyMake3DView reads them, and
        ' only when UseDifferentDC is set.
        For k = 1 To 3
            For m = 1 To 3
                firstenddc(k, m) = xGlobal.ElementDC(k, m)
                SecondEndDC(k, m) = xGlobal.ElementDC(k, m)
            Next
        Next
        ' sanalysis selects the section drawn for this line. For any shape code other than 14, vs
        ' gets entries 0..3 with kk = 3, so the only drawn span is vs(2), which starts and ends on
        ' the same section. vs(2).length is first stored as a fraction of the member and becomes a
        ' distance once vs(1) is known.
        sectioni = cSapDataStructures.LineObjects(r).sanalysis
        ConstantSection = False
        If cSapDataStructures.Section(sectioni).sh = 14 Then ConstantSection = True
        If cSapDataStructures.Section(sectioni).sh <> 14 Then
            ReDim vs(3)
            kk = 3
            vs(2).Start = sectioni
            vs(2).[end] = sectioni
            ' When DesignOrientation is 1 and the display mode is not 205, the span covers the
            ' whole member. Otherwise the ai and aj fractions are cut from its two ends.
            If cSapDataStructures.LineObjects(r).DesignOrientation = 1 And cSapDataStructures.ws(i).DisplayMode <> 205 Then
                vs(2).length = 1
            Else
                vs(2).length = 1 - cSapDataStructures.LineObjects(r).ai - cSapDataStructures.LineObjects(r).aj
            End If
        End If
        ' vs(1).length is where the drawn span starts: half the length removed by shrinking, plus
        ' the shrunk ai end length when ends are cut. Example with XL 10, ShrinkFactor 0.8, ai
        ' 0.1, aj 0.05: vs(1) = 0.5·0.2·10 + 0.1·10·0.8 = 1.8.
        If cSapDataStructures.LineObjects(r).DesignOrientation = 1 And cSapDataStructures.ws(i).DisplayMode <> 205 Then
            vs(1).length = 0.5 * (1 - ShrinkFactor) * XL
        Else
            ' this is are protruding end.
            vs(1).length = 0.5 * (1 - ShrinkFactor) * XL + cSapDataStructures.LineObjects(r).ai * XL * ShrinkFactor
        End If
        ' Turns each span fraction into an end distance measured from point 1. In the example
        ' above, vs(2) = 0.85·0.8·10 + 1.8 = 8.6. That leaves 1.4 at the far end: 1.0 from
        ' shrinking plus the shrunk aj length of 0.4, the mirror of the start.
        For k = 2 To kk - 1
            vs(k).length = vs(k).length * ShrinkFactor * XL
            vs(k).length = vs(k).length + vs(k - 1).length
        Next
        ' VecL is the dot product of local axis 1 with the window's ht vector. Its sign decides
        ' whether spans are walked from the i end or from the j end. With kk = 3 both orders visit
        ' only span 2.
        VecL = xGlobal.ElementDC(1, 1) * cSapDataStructures.ws(i).Display.ht(1) + xGlobal.ElementDC(2, 1) * cSapDataStructures.ws(i).Display.ht(2) + xGlobal.ElementDC(3, 1) * cSapDataStructures.ws(i).Display.ht(3)
        If VecL > 0 Then
            Startloop = 2
            Endloop = kk - 1
            incloop = 1
        Else
            Startloop = kk - 1
            Endloop = 2
            incloop = -1
        End If
        ' With a single span there is nothing to treat as a constant run, so the flag is cleared.
        If ConstantSection AndAlso Startloop = Endloop Then ConstantSection = False
        SegCount = 0
        cnt2 = 0
        cnt3 = 0
        cnt4 = 0
        ' For each span, vs(k).Start and vs(k).end give the sections at its two ends.
        For k = Startloop To Endloop Step incloop
            SegCount = SegCount + 1
            sectioni = vs(k).Start
            sectionj = vs(k).[end]
            ' A span is drawn with its real shape only when both end sections share a shape code,
            ' and for code 13 only when they are also the same section. Otherwise it falls back to
            ' a plain RECT below. For the spans built above, Start and end are the same section,
            ' so the test passes.
            bElemPlanar = True
            If cSapDataStructures.Section(sectioni).sh <> cSapDataStructures.Section(sectionj).sh Then
                bElemPlanar = False
            ElseIf cSapDataStructures.Section(sectioni).sh = 13 Then
                If sectioni <> sectionj Then bElemPlanar = False
            End If
            If bElemPlanar Then
                ' Sections are 2D - these are toll sections with depth only changing along length
                vsi = vs(k - 1).length
                ' vs(k-1).length and vs(k).length are the span's start and end distances from
                ' point 1, and they become each builder's ri and RJ.
                vsj = vs(k).length
                t3i = cSapDataStructures.Section(sectioni).t3
                t2i = cSapDataStructures.Section(sectioni).T2
                t2bi = cSapDataStructures.Section(sectioni).T2B
                t3k = cSapDataStructures.Section(sectioni).t3off
                t2k = cSapDataStructures.Section(sectioni).t2off
                ri = cSapDataStructures.Section(sectioni).e0
                sectionk = cSapDataStructures.Section(sectioni).sh
                ' The widened width is used only for the cardinal-point offsets. Code 1 takes the
                ' larger of the two flange widths, and code 19 uses 2·T2 − TF. Both widths are
                ' reloaded from T2 after the offsets are set.
                If sectionk = 1 Then
                    ' Double T - Non prismatic
                    If t2bi > t2i Then t2i = t2bi
                ElseIf sectionk = 19 Then
                    ' Double Channel - Non prismatic
                    t2i = 2 * t2i - cSapDataStructures.Section(sectioni).TF
                End If
                t3j = cSapDataStructures.Section(sectionj).t3
                t2j = cSapDataStructures.Section(sectionj).T2
                t2bj = cSapDataStructures.Section(sectionj).T2B
                t3l = cSapDataStructures.Section(sectionj).t3off
                t2l = cSapDataStructures.Section(sectionj).t2off

                rj = cSapDataStructures.Section(sectionj).e0
                sectionl = cSapDataStructures.Section(sectionj).sh
                If sectionl = 1 Then
                    ' Double T - Non prismatic
                    If t2bj > t2j Then t2j = t2bj
                ElseIf sectionl = 19 Then
                    ' Double Channel - Non prismatic
                    t2j = 2 * t2j - cSapDataStructures.Section(sectionj).TF
                End If
                ' Cardinal points 1–9 form a 3x3 grid. Points 1–3 put the axis on the −2 face
                ' (off2 = +t3/2), 4–6 at mid-depth, and 7–9 on the +2 face. Within each row the
                ' axis sits on the −3 side, the centre, or the +3 side. Example: point 3 with t3
                ' 0.5 and t2 0.3 gives off2 0.25 and off3 −0.15, so the section spans 0..0.5 in
                ' local 2 and −0.3..0 in local 3.
                Select Case cSapDataStructures.LineObjects(r).CardinalPoint
                    Case 1
                        off2i = t3i / 2
                        off3i = t2i / 2
                        off2j = t3j / 2
                        off3j = t2j / 2
                    Case 2
                        off2i = t3i / 2
                        off3i = 0
                        off2j = t3j / 2
                        off3j = 0
                    Case 3
                        off2i = t3i / 2
                        off3i = -t2i / 2
                        off2j = t3j / 2
                        off3j = -t2j / 2
                    Case 4
                        off2i = 0
                        off3i = t2i / 2
                        off2j = 0
                        off3j = t2j / 2
                    Case 5
                        off2i = 0
                        off3i = 0
                        off2j = 0
                        off3j = 0
                    Case 6
                        off2i = 0
                        off3i = -t2i / 2
                        off2j = 0
                        off3j = -t2j / 2
                    Case 7
                        off2i = -t3i / 2
                        off3i = t2i / 2
                        off2j = -t3j / 2
                        off3j = t2j / 2
                    Case 8
                        off2i = -t3i / 2
                        off3i = 0
                        off2j = -t3j / 2
                        off3j = 0
                    Case 9
                        off2i = -t3i / 2
                        off3i = -t2i / 2
                        off2j = -t3j / 2
                        off3j = -t2j / 2
                    ' Point 10 shifts by the section's stored t3off/t2off, negated. Point 11 uses
                    ' −t3off in local 2 and, in local 3, half the width plus e0, negated. Any
                    ' other value leaves the section centred.
                    Case 10
                        off2i = -t3k
                        off3i = -t2k
                        off2j = -t3l
                        off3j = -t2l
                    Case 11
                        off2i = -t3k
                        off3i = -(t2i / 2) - ri
                        off2j = -t3l
                        off3j = -(t2j / 2) - rj
                    Case Else
                        off2i = 0
                        off3i = 0
                        off2j = 0
                        off3j = 0
                End Select
                ' Reloads the plain T2 widths, so the widening above changes only the offsets and
                ' not the drawn flanges.
                t2i = cSapDataStructures.Section(sectioni).T2
                t2j = cSapDataStructures.Section(sectionj).T2
                ' Mirror2 reflects the section across local 2 by negating the local-3 shifts.
                ' Shapes 2 and 4 also change the sign of their widths below.
                If cSapDataStructures.LineObjects(r).Mirror2 Then
                    off3i = -off3i
                    off3j = -off3j
                End If
                ' Dispatches on the shape code of the start section. Most codes choose between a
                ' strip builder and a Full outline builder by bFill3DDataOnly, while RECT and
                ' Circl take the flag themselves. Codes with empty branches, and unlisted codes,
                ' produce no mesh.
                Select Case cSapDataStructures.Section(sectioni).sh

                    Case 10
                        ' Codes 10 and 8 both go to RECT, which builds the same six-quad block
                        ' whatever the flag.
                        RECT(ws, i, Xj, Yj, Zj, vsi, vsj, t3i, t3j, t2i, t2j, off2i, off2j, off3i, off3j, Tfactor, 0, 0, bFill3DDataOnly, r)

                    Case 8
                        RECT(ws, i, Xj, Yj, Zj, vsi, vsj, t3i, t3j, t2i, t2j, off2i, off2j, off3i, off3j, Tfactor, 0, 0, bFill3DDataOnly, r)

                    Case 1
                        ' The Full builder also gets the web thickness TW, top flange TF and
                        ' bottom flange tfb of both end sections. IorWF needs only depths and
                        ' widths.
                        If bFill3DDataOnly Then
                            IorWFFull(ws, i, Xj, Yj, Zj, vsi, vsj, t3i, t3j, t2i, t2j, cSapDataStructures.Section(sectioni).TW, cSapDataStructures.Section(sectionj).TW, cSapDataStructures.Section(sectioni).TF, cSapDataStructures.Section(sectionj).TF, cSapDataStructures.Section(sectioni).tfb, cSapDataStructures.Section(sectionj).tfb, off2i, off2j, off3i, off3j, t2bi, t2bj, Tfactor, 0, 0, r)
                        Else
                            IorWF(ws, i, Xj, Yj, Zj, vsi, vsj, t3i, t3j, t2i, t2j, off2i, off2j, off3i, off3j, t2bi, t2bj, Tfactor, 0, 0, r)
                        End If

                    Case 23
                        If bFill3DDataOnly Then
                            BUICoverPlateFull(ws, i, Xj, Yj, Zj, vsi, vsj, off2i, off2j, off3i, off3j, cSapDataStructures.Section(sectioni), XL, Tfactor, 0, 0, r)
                        Else
                            BUICoverPlate(ws, i, Xj, Yj, Zj, vsi, vsj, off2i, off2j, off3i, off3j, cSapDataStructures.Section(sectioni), XL, Tfactor, 0, 0, r)
                        End If

                    Case 6
                        If bFill3DDataOnly Then
                            BoxFull(ws, i, Xj, Yj, Zj, vsi, vsj, t3i, t3j, t2i, t2j, cSapDataStructures.Section(sectioni).TW, cSapDataStructures.Section(sectionj).TW, cSapDataStructures.Section(sectioni).TF, cSapDataStructures.Section(sectionj).TF, off2i, off2j, off3i, off3j, Tfactor, 0, 0, r)
                        Else
                            Box(ws, i, Xj, Yj, Zj, vsi, vsj, t3i, t3j, t2i, t2j, off2i, off2j, off3i, off3j, Tfactor, 0, 0, r)
                        End If

                    ' Without Mirror2 the widths and web thicknesses are negated, which moves the
                    ' web to the +3 side in CSect and CSectFull (for example −t2/2 + tw becomes
                    ' t2/2 − tw). With Mirror2 the values are kept and the web stays on the −3
                    ' side.
                    Case 2
                        tw1 = cSapDataStructures.Section(sectioni).TW
                        tw2 = cSapDataStructures.Section(sectionj).TW
                        If cSapDataStructures.LineObjects(r).Mirror2 Then
                            t2i = t2i
                            t2j = t2j
                        Else
                            t2i = -t2i
                            t2j = -t2j
                            tw1 = -tw1
                            tw2 = -tw2
                        End If
                        If bFill3DDataOnly Then
                            CSectFull(ws, i, Xj, Yj, Zj, vsi, vsj, t3i, t3j, t2i, t2j, tw1, tw2, cSapDataStructures.Section(sectioni).TF, cSapDataStructures.Section(sectionj).TF, off2i, off2j, off3i, off3j, Tfactor, 0, 0, r)
                        Else
                            CSect(ws, i, Xj, Yj, Zj, vsi, vsj, t3i, t3j, t2i, t2j, off2i, off2j, off3i, off3j, Tfactor, 0, 0, r)
                        End If

                    Case 11
                        ' dis is the clear gap between the two channels and is passed to the
                        ' builder as gap.
                        ddis = cSapDataStructures.Section(sectioni).dis
                        If bFill3DDataOnly Then
                            DblCSectFull(ws, i, Xj, Yj, Zj, vsi, vsj, t3i, t3j, t2i, t2j, cSapDataStructures.Section(sectioni).TW, cSapDataStructures.Section(sectionj).TW, cSapDataStructures.Section(sectioni).TF, cSapDataStructures.Section(sectionj).TF, off2i, off2j, off3i, off3j, ddis, Tfactor, 0, 0, r)
                        Else
                            DblCSect(ws, i, Xj, Yj, Zj, vsi, vsj, t3i, t3j, t2i, t2j, off2i, off2j, off3i, off3j, ddis, Tfactor, 0, 0, r)
                        End If

                    Case 3
                        If bFill3DDataOnly Then
                            TSectFull(ws, i, Xj, Yj, Zj, vsi, vsj, t3i, t3j, t2i, t2j, cSapDataStructures.Section(sectioni).TW, cSapDataStructures.Section(sectionj).TW, cSapDataStructures.Section(sectioni).TF, cSapDataStructures.Section(sectionj).TF, off2i, off2j, off3i, off3j, Tfactor, 0, 0, r)
                        Else
                            TSect(ws, i, Xj, Yj, Zj, vsi, vsj, t3i, t3j, t2i, t2j, off2i, off2j, off3i, off3j, Tfactor, 0, 0, r)
                        End If

                    ' Same sign change as shape 2: negated values put the vertical leg of Lsect
                    ' and LSectFull on the +3 side, and Mirror2 keeps it on the −3 side.
                    Case 4
                        tw1 = cSapDataStructures.Section(sectioni).TW
                        tw2 = cSapDataStructures.Section(sectionj).TW
                        If cSapDataStructures.LineObjects(r).Mirror2 Then
                            t2i = t2i
                            t2j = t2j
                        Else
                            t2i = -t2i
                            t2j = -t2j
                            tw1 = -tw1
                            tw2 = -tw2
                        End If
                        If bFill3DDataOnly Then
                            LSectFull(ws, i, Xj, Yj, Zj, vsi, vsj, t3i, t3j, t2i, t2j, tw1, tw2, cSapDataStructures.Section(sectioni).TF, cSapDataStructures.Section(sectionj).TF, off2i, off2j, off3i, off3j, Tfactor, 0, 0, r)
                        Else
                            Lsect(ws, i, Xj, Yj, Zj, vsi, vsj, t3i, t3j, t2i, t2j, off2i, off2j, off3i, off3j, Tfactor, 0, 0, r)
                        End If
                    Case 9
                        ' Circl receives only the start and end diameters t3i and t3j; section
                        ' widths play no part.
                        Circl(ws, i, Xj, Yj, Zj, vsi, vsj, t3i, t3j, off2i, off2j, off3i, off3j, Tfactor, 0, 0, bFill3DDataOnly, r)
                    Case 7
                        If bFill3DDataOnly Then
                            PipeFull(ws, i, Xj, Yj, Zj, vsi, vsj, t3i, t3j, cSapDataStructures.Section(sectioni).TW, cSapDataStructures.Section(sectionj).TW, off2i, off2j, off3i, off3j, Tfactor, 0, 0, r)
                        Else
                            Pipe(ws, i, Xj, Yj, Zj, vsi, vsj, t3i, t3j, off2i, off2j, off3i, off3j, Tfactor, 0, 0, r)
                        End If

                    Case 5
                        ' Back-to-back angles also take dis as the gap between their two vertical
                        ' legs.
                        ddis = cSapDataStructures.Section(sectioni).dis
                        If bFill3DDataOnly Then
                            DblAnglFull(ws, i, Xj, Yj, Zj, vsi, vsj, t3i, t3j, t2i, t2j, cSapDataStructures.Section(sectioni).TW, cSapDataStructures.Section(sectionj).TW, cSapDataStructures.Section(sectioni).TF, cSapDataStructures.Section(sectionj).TF, off2i, off2j, off3i, off3j, ddis, Tfactor, 0, 0, r)
                        Else
                            DblAngl(ws, i, Xj, Yj, Zj, vsi, vsj, t3i, t3j, t2i, t2j, off2i, off2j, off3i, off3j, ddis, Tfactor, 0, 0, r)
                        End If
                    Case 16  ' brace
                    Case 24  ' Cross Ties
                    Case 25  ' auto select list
                    Case 17
                        If Not bFill3DDataOnly Then
                        End If
                    Case 22
                        If Not bFill3DDataOnly Then
                        End If
                    Case 19
                        If Not bFill3DDataOnly Then
                        End If
                    Case 13 'general section
                        If cSapDataStructures.Section(sectioni).sdnumber <= 0 Then
                        End If
                    Case Else
                        If Not bFill3DDataOnly Then
                        End If
                End Select
            Else
                ' NOT Bi-Planar Sections - these sections have length dependent upon position
                vsi = vs(k - 1).length
                ' This fallback repeats the width and cardinal-offset steps above but always draws
                ' a RECT. The RECT tapers from sectioni's t3/T2 at the span start to sectionj's at
                ' the span end.
                vsj = vs(k).length
                t3i = cSapDataStructures.Section(sectioni).t3
                t2i = cSapDataStructures.Section(sectioni).T2
                t2bi = cSapDataStructures.Section(sectioni).T2B
                t3k = cSapDataStructures.Section(sectioni).t3off
                t2k = cSapDataStructures.Section(sectioni).t2off
                ri = cSapDataStructures.Section(sectioni).e0
                sectionk = cSapDataStructures.Section(sectioni).sh
                If sectionk = 1 Then
                    ' Double T - Non prismatic
                    If t2bi > t2i Then t2i = t2bi
                ElseIf sectionk = 19 Then
                    ' Double Channel - Non prismatic
                    t2i = 2 * t2i - cSapDataStructures.Section(sectioni).TF
                End If
                t3j = cSapDataStructures.Section(sectionj).t3
                t2j = cSapDataStructures.Section(sectionj).T2
                t2bj = cSapDataStructures.Section(sectionj).T2B
                t3l = cSapDataStructures.Section(sectionj).t3off
                t2l = cSapDataStructures.Section(sectionj).t2off

                rj = cSapDataStructures.Section(sectionj).e0
                sectionl = cSapDataStructures.Section(sectionj).sh
                If sectionl = 1 Then
                    ' Double T - Non prismatic
                    If t2bj > t2j Then t2j = t2bj
                ElseIf sectionl = 19 Then
                    ' Double Channel - Non prismatic
                    t2j = 2 * t2j - cSapDataStructures.Section(sectionj).TF
                End If
                Select Case cSapDataStructures.LineObjects(r).CardinalPoint
                    Case 1
                        off2i = t3i / 2
                        off3i = t2i / 2
                        off2j = t3j / 2
                        off3j = t2j / 2
                    Case 2
                        off2i = t3i / 2
                        off3i = 0
                        off2j = t3j / 2
                        off3j = 0
                    Case 3
                        off2i = t3i / 2
                        off3i = -t2i / 2
                        off2j = t3j / 2
                        off3j = -t2j / 2
                    Case 4
                        off2i = 0
                        off3i = t2i / 2
                        off2j = 0
                        off3j = t2j / 2
                    Case 5
                        off2i = 0
                        off3i = 0
                        off2j = 0
                        off3j = 0
                    Case 6
                        off2i = 0
                        off3i = -t2i / 2
                        off2j = 0
                        off3j = -t2j / 2
                    Case 7
                        off2i = -t3i / 2
                        off3i = t2i / 2
                        off2j = -t3j / 2
                        off3j = t2j / 2
                    Case 8
                        off2i = -t3i / 2
                        off3i = 0
                        off2j = -t3j / 2
                        off3j = 0
                    Case 9
                        off2i = -t3i / 2
                        off3i = -t2i / 2
                        off2j = -t3j / 2
                        off3j = -t2j / 2
                    Case 10
                        off2i = -t3k
                        off3i = -t2k
                        off2j = -t3l
                        off3j = -t2l
                    Case 11
                        off2i = -t3k
                        off3i = -(t2i / 2) - ri
                        off2j = -t3l
                        off3j = -(t2j / 2) - rj
                    Case Else
                        off2i = 0
                        off3i = 0
                        off2j = 0
                        off3j = 0
                End Select
                t2i = cSapDataStructures.Section(sectioni).T2
                t2j = cSapDataStructures.Section(sectionj).T2
                If cSapDataStructures.LineObjects(r).Mirror2 Then
                    off3i = -off3i
                    off3j = -off3j
                End If
                RECT(ws, i, Xj, Yj, Zj, vsi, vsj, t3i, t3j, t2i, t2j, off2i, off2j, off3i, off3j, Tfactor, 0, 0, bFill3DDataOnly, r)
            End If
        Next
        If bFill3DDataOnly And ConstantSection Then
        Else
        End If
L0:
        ' Reached on normal exit and through On Error. vs is released, and the section table and
        ' counters go back to the values saved on entry.
        ReDim vs(0)
        cSapDataStructures.Sections = aSection
        cSapDataStructures.NumberSections = nnnsect
        cSapDataStructures.MaxSections = kkksect
        ReDim aSection(0)
    End Sub
    ''' <summary>
    ''' Draws two back-to-back channels as six flat strips. Each end ring has eight points: 1–4 on
    ''' the +2 face and 5–8 on the −2 face, at local 3 = −t2/2, −gap/2, +gap/2, +t2/2. Strips 1 and
    ''' 2 are the flange halves on the +2 face, 3 and 4 the webs at −gap/2 and +gap/2, and 5 and 6
    ''' the flange halves on the −2 face. Example with t3 0.4, t2 0.2, gap 0.02: points 1–4 sit at
    ''' local 2 = 0.2 and local 3 = −0.1, −0.01, 0.01, 0.1.
    ''' </summary>
    Private Shared Sub DblCSect(ws As SAP2000Form.WINDOWSTATEARRAY, ByRef i As Integer, ByRef XI As Double, ByRef YI As Double, ByRef zi As Double, ByRef ri As Double, ByRef RJ As Double, ByRef t3i As Double, ByRef t3j As Double, ByRef t2i As Double, ByRef t2j As Double, ByRef off2i As Double, ByRef off2j As Double, ByRef off3i As Double, ByRef off3j As Double, ByRef gap As Double, ByRef Tfactor As Integer, ByRef elementI As Integer, ByRef elementJ As Integer, Optional ByRef ObjNo As Integer = 0)
        Dim PointsPerSection As Integer = 8, Nn As Integer, Ne As Integer, j As Integer

        Nn = 2 * PointsPerSection
        Ne = 6
        ' TinyMemory clears and resizes the shared buffers. Every builder calls it first, before
        ' writing any TinyEl or TinyLocal entry, because the arrays it replaces still hold the
        ' previous mesh.
        TinyMemory(Nn, Ne)
        For j = 1 To Ne
            TinyEl(j).IJEdge = -1
            TinyEl(j).KLEdge = -1
            TinyEl(j).IKEdge = -1
            TinyEl(j).JLEdge = -1
        Next j

        '   This section no.162 c sect  shown from top
        'pts 11,12,15,16&3,4,7,8 web elm=4   flg elm =3 rect1
        'pts 9,10,13,14&1,2,5,6  web elm=1   flg elm =2 rect2
        'pts 11,12,15,16&3,4,7,8 web elm=5   flg elm =6
        'pts 9,10,13,14&1,2,5,6  web elm=5   flg elm =6
        TinyLocal(2, 1) = t3i / 2 + off2i
        TinyLocal(2, 2) = t3i / 2 + off2i
        TinyLocal(2, 3) = t3i / 2 + off2i
        TinyLocal(2, 4) = t3i / 2 + off2i
        TinyLocal(2, 5) = -t3i / 2 + off2i
        TinyLocal(2, 6) = -t3i / 2 + off2i
        TinyLocal(2, 7) = -t3i / 2 + off2i
        TinyLocal(2, 8) = -t3i / 2 + off2i

        TinyLocal(2, 9) = t3j / 2 + off2j
        TinyLocal(2, 10) = t3j / 2 + off2j
        TinyLocal(2, 11) = t3j / 2 + off2j
        TinyLocal(2, 12) = t3j / 2 + off2j
        TinyLocal(2, 13) = -t3j / 2 + off2j
        TinyLocal(2, 14) = -t3j / 2 + off2j
        TinyLocal(2, 15) = -t3j / 2 + off2j
        TinyLocal(2, 16) = -t3j / 2 + off2j

        'Y
        TinyLocal(3, 1) = -t2i / 2 + off3i
        TinyLocal(3, 2) = -gap / 2 + off3i
        TinyLocal(3, 3) = gap / 2 + off3i
        TinyLocal(3, 4) = t2i / 2 + off3i
        TinyLocal(3, 5) = -t2i / 2 + off3i
        TinyLocal(3, 6) = -gap / 2 + off3i
        TinyLocal(3, 7) = gap / 2 + off3i
        TinyLocal(3, 8) = t2i / 2 + off3i
        TinyLocal(3, 9) = -t2j / 2 + off3j
        TinyLocal(3, 10) = -gap / 2 + off3j
        TinyLocal(3, 11) = gap / 2 + off3j
        TinyLocal(3, 12) = t2j / 2 + off3j
        TinyLocal(3, 13) = -t2j / 2 + off3j
        TinyLocal(3, 14) = -gap / 2 + off3j
        TinyLocal(3, 15) = gap / 2 + off3j
        TinyLocal(3, 16) = t2j / 2 + off3j

        ' Row 1 places the first ring at the span start ri and the second at the span end RJ. Ring
        ' points j and j + 8 are therefore the same corner at the two ends.
        For j = 1 To PointsPerSection
            TinyLocal(1, j) = ri
            TinyLocal(1, j + PointsPerSection) = RJ
        Next j
        ' Each strip joins corner IC at the i end to JC at the j end, and KC and lc are the
        ' neighbouring corner at the same two ends. Strip 1 thus runs along the member between
        ' corners 1 and 2.
        TinyEl(1).IC = 1
        TinyEl(1).JC = 9
        TinyEl(1).KC = 2
        TinyEl(1).lc = 10
        TinyEl(1).Fcolor = TinyColor
        TinyEl(2).IC = 3
        TinyEl(2).JC = 11
        TinyEl(2).KC = 4
        TinyEl(2).lc = 12
        TinyEl(2).Fcolor = TinyColor
        TinyEl(3).IC = 2
        TinyEl(3).JC = 10
        TinyEl(3).KC = 6
        TinyEl(3).lc = 14
        TinyEl(3).Fcolor = TinyColor
        TinyEl(4).IC = 3
        TinyEl(4).JC = 11
        TinyEl(4).KC = 7
        TinyEl(4).lc = 15
        TinyEl(4).Fcolor = TinyColor
        TinyEl(5).IC = 5
        TinyEl(5).JC = 13
        TinyEl(5).KC = 6
        TinyEl(5).lc = 14
        TinyEl(5).Fcolor = TinyColor
        TinyEl(6).IC = 7
        TinyEl(6).JC = 15
        TinyEl(6).KC = 8
        TinyEl(6).lc = 16
        TinyEl(6).Fcolor = TinyColor

        ' elementI and elementJ are copied into every element; ExtrudeLineObject passes 0 for both
        ' in every call.
        For j = 1 To Ne
            TinyEl(j).elementI = elementI
            TinyEl(j).elementJ = elementJ
        Next
        ' Places and projects the nodes with the current xGlobal.ElementDC, then hands the mesh to
        ' the child form with DoSorting True, as every strip builder does.
        TinyMake3DView(i, XI, YI, zi, Nn, ws)
        TinyDraw3D(i, Nn, Ne, 0, 0, cSapDataStructures.ac.Guidelines, Tfactor, 1, False, ObjNo, 2, True)
    End Sub
    ''' <summary>
    ''' Outline variant used with bFill3DDataOnly; each end ring holds two closed eight-point
    ''' channel outlines. Points 1–8 trace the channel on the −3 side: its back face at −gap/2, its
    ''' web tw thick reaching to −gap/2 − tw, and flanges tf deep running out to −t2/2. Points 9–16
    ''' trace the mirror channel on the +3 side. Only node positions are set here, and TinyDraw3D is
    ''' called with DoSorting False.
    ''' </summary>
    Private Shared Sub DblCSectFull(ws As SAP2000Form.WINDOWSTATEARRAY, ByRef i As Integer, ByRef XI As Double, ByRef YI As Double, ByRef zi As Double, ByRef ri As Double, ByRef RJ As Double, ByRef t3i As Double, ByRef t3j As Double, ByRef t2i As Double, ByRef t2j As Double, ByRef twi As Double, ByRef twj As Double, ByRef tfi As Double, ByRef tfj As Double, ByRef off2i As Double, ByRef off2j As Double, ByRef off3i As Double, ByRef off3j As Double, ByRef gap As Double, ByRef Tfactor As Integer, ByRef elementI As Integer, ByRef elementJ As Integer, Optional ByRef ObjNo As Integer = 0)
        Dim PointsPerSection As Integer = 16, Nn As Integer, Ne As Integer, j As Integer

        Nn = 2 * PointsPerSection
        Ne = 16
        TinyMemory(Nn, Ne)

        ' Example with t3 0.4, tf 0.02 and no offset: the first outline visits local 2 = 0.2, 0.2,
        ' −0.2, −0.2, −0.18, −0.18, 0.18, 0.18.
        TinyLocal(2, 1) = t3i / 2 + off2i
        TinyLocal(2, 2) = t3i / 2 + off2i
        TinyLocal(2, 3) = -t3i / 2 + off2i
        TinyLocal(2, 4) = -t3i / 2 + off2i
        TinyLocal(2, 5) = -t3i / 2 + tfi + off2i
        TinyLocal(2, 6) = -t3i / 2 + tfi + off2i
        TinyLocal(2, 7) = t3i / 2 - tfi + off2i
        TinyLocal(2, 8) = t3i / 2 - tfi + off2i
        TinyLocal(2, 9) = t3i / 2 + off2i
        TinyLocal(2, 10) = t3i / 2 + off2i
        TinyLocal(2, 11) = t3i / 2 - tfi + off2i
        TinyLocal(2, 12) = t3i / 2 - tfi + off2i
        TinyLocal(2, 13) = -t3i / 2 + tfi + off2i
        TinyLocal(2, 14) = -t3i / 2 + tfi + off2i
        TinyLocal(2, 15) = -t3i / 2 + off2i
        TinyLocal(2, 16) = -t3i / 2 + off2i

        TinyLocal(2, 17) = t3j / 2 + off2j
        TinyLocal(2, 18) = t3j / 2 + off2j
        TinyLocal(2, 19) = -t3j / 2 + off2j
        TinyLocal(2, 20) = -t3j / 2 + off2j
        TinyLocal(2, 21) = -t3j / 2 + tfj + off2j
        TinyLocal(2, 22) = -t3j / 2 + tfj + off2j
        TinyLocal(2, 23) = t3j / 2 - tfj + off2j
        TinyLocal(2, 24) = t3j / 2 - tfj + off2j
        TinyLocal(2, 25) = t3j / 2 + off2j
        TinyLocal(2, 26) = t3j / 2 + off2j
        TinyLocal(2, 27) = t3j / 2 - tfj + off2j
        TinyLocal(2, 28) = t3j / 2 - tfj + off2j
        TinyLocal(2, 29) = -t3j / 2 + tfj + off2j
        TinyLocal(2, 30) = -t3j / 2 + tfj + off2j
        TinyLocal(2, 31) = -t3j / 2 + off2j
        TinyLocal(2, 32) = -t3j / 2 + off2j

        'Y
        TinyLocal(3, 1) = -t2i / 2 + off3i
        TinyLocal(3, 2) = -gap / 2 + off3i
        TinyLocal(3, 3) = -gap / 2 + off3i
        TinyLocal(3, 4) = -t2i / 2 + off3i
        TinyLocal(3, 5) = -t2i / 2 + off3i
        TinyLocal(3, 6) = -gap / 2 - twi + off3i
        TinyLocal(3, 7) = -gap / 2 - twi + off3i
        TinyLocal(3, 8) = -t2i / 2 + off3i

        TinyLocal(3, 9) = gap / 2 + off3i
        TinyLocal(3, 10) = t2i / 2 + off3i
        TinyLocal(3, 11) = t2i / 2 + off3i
        TinyLocal(3, 12) = gap / 2 + twi + off3i
        TinyLocal(3, 13) = gap / 2 + twi + off3i
        TinyLocal(3, 14) = t2i / 2 + off3i
        TinyLocal(3, 15) = t2i / 2 + off3i
        TinyLocal(3, 16) = gap / 2 + off3i

        ' bottom flange

        TinyLocal(3, 17) = -t2j / 2 + off3j
        TinyLocal(3, 18) = -gap / 2 + off3j
        TinyLocal(3, 19) = -gap / 2 + off3j
        TinyLocal(3, 20) = -t2j / 2 + off3j
        TinyLocal(3, 21) = -t2j / 2 + off3j
        TinyLocal(3, 22) = -gap / 2 - twj + off3j
        TinyLocal(3, 23) = -gap / 2 - twj + off3j
        TinyLocal(3, 24) = -t2j / 2 + off3j

        TinyLocal(3, 25) = gap / 2 + off3j
        TinyLocal(3, 26) = t2j / 2 + off3j
        TinyLocal(3, 27) = t2j / 2 + off3j
        TinyLocal(3, 28) = gap / 2 + twj + off3j
        TinyLocal(3, 29) = gap / 2 + twj + off3j
        TinyLocal(3, 30) = t2j / 2 + off3j
        TinyLocal(3, 31) = t2j / 2 + off3j
        TinyLocal(3, 32) = gap / 2 + off3j

        ' Points 17–32 repeat the two outlines at the span end, using the j dimensions, offsets
        ' and RJ.
        For j = 1 To PointsPerSection
            TinyLocal(1, j) = ri
            TinyLocal(1, j + PointsPerSection) = RJ
        Next j

        TinyMake3DView(i, XI, YI, zi, Nn, ws)
        TinyDraw3D(i, Nn, Ne, 0, 0, cSapDataStructures.ac.Guidelines, Tfactor, 1, False, ObjNo, 2, False)
    End Sub
    ''' <summary>
    ''' Draws two angles back to back as four strips. Points 1–4 lie on the +2 face at local 3 =
    ''' −t2/2, −gap/2, +gap/2, +t2/2, and points 5 and 6 lie on the −2 face at −gap/2 and +gap/2.
    ''' Strips 1 and 2 are the horizontal legs on the +2 face. Strips 3 and 4 are the vertical legs
    ''' running along the gap faces from points 2 and 3 down to 5 and 6.
    ''' </summary>
    Public Shared Sub DblAngl(ws As SAP2000Form.WINDOWSTATEARRAY, ByRef i As Integer, ByRef XI As Double, ByRef YI As Double, ByRef zi As Double, ByRef ri As Double, ByRef RJ As Double, ByRef t3i As Double, ByRef t3j As Double, ByRef t2i As Double, ByRef t2j As Double, ByRef off2i As Double, ByRef off2j As Double, ByRef off3i As Double, ByRef off3j As Double, ByRef gap As Double, ByRef Tfactor As Integer, ByRef elementI As Integer, ByRef elementJ As Integer, Optional ByRef ObjNo As Integer = 0)
        Dim PointsPerSection As Integer = 6, Nn As Integer, Ne As Integer, j As Integer

        Nn = 2 * PointsPerSection
        Ne = 4
        TinyMemory(Nn, Ne)
        For j = 1 To Ne
            TinyEl(j).IJEdge = -1
            TinyEl(j).KLEdge = -1
            TinyEl(j).IKEdge = -1
            TinyEl(j).JLEdge = -1
        Next j

        TinyLocal(2, 1) = t3i / 2 + off2i
        TinyLocal(2, 2) = t3i / 2 + off2i
        TinyLocal(2, 3) = t3i / 2 + off2i
        TinyLocal(2, 4) = t3i / 2 + off2i
        TinyLocal(2, 5) = -t3i / 2 + off2i
        TinyLocal(2, 6) = -t3i / 2 + off2i

        TinyLocal(2, 7) = t3j / 2 + off2j
        TinyLocal(2, 8) = t3j / 2 + off2j
        TinyLocal(2, 9) = t3j / 2 + off2j
        TinyLocal(2, 10) = t3j / 2 + off2j
        TinyLocal(2, 11) = -t3j / 2 + off2j
        TinyLocal(2, 12) = -t3j / 2 + off2j

        'Y
        TinyLocal(3, 1) = -t2i / 2 + off3i
        TinyLocal(3, 2) = -gap / 2 + off3i
        TinyLocal(3, 3) = gap / 2 + off3i
        TinyLocal(3, 4) = t2i / 2 + off3i
        TinyLocal(3, 5) = -gap / 2 + off3i
        TinyLocal(3, 6) = gap / 2 + off3i

        TinyLocal(3, 7) = -t2j / 2 + off3j
        TinyLocal(3, 8) = -gap / 2 + off3j
        TinyLocal(3, 9) = gap / 2 + off3j
        TinyLocal(3, 10) = t2j / 2 + off3j
        TinyLocal(3, 11) = -gap / 2 + off3j
        TinyLocal(3, 12) = gap / 2 + off3j

        For j = 1 To PointsPerSection
            TinyLocal(1, j) = ri
            TinyLocal(1, j + PointsPerSection) = RJ
        Next j

        ' The j-ring partner of point p is p + 6, so strip 3 joins points 2 and 5 at the i end to
        ' 8 and 11 at the j end.
        TinyEl(1).IC = 1
        TinyEl(1).JC = 7
        TinyEl(1).KC = 2
        TinyEl(1).lc = 8
        TinyEl(1).Fcolor = TinyColor
        TinyEl(2).IC = 3
        TinyEl(2).JC = 9
        TinyEl(2).KC = 4
        TinyEl(2).lc = 10
        TinyEl(2).Fcolor = TinyColor
        TinyEl(3).IC = 2
        TinyEl(3).JC = 8
        TinyEl(3).KC = 5
        TinyEl(3).lc = 11
        TinyEl(3).Fcolor = TinyColor
        TinyEl(4).IC = 3
        TinyEl(4).JC = 9
        TinyEl(4).KC = 6
        TinyEl(4).lc = 12
        TinyEl(4).Fcolor = TinyColor

        For j = 1 To Ne
            TinyEl(j).elementI = elementI
            TinyEl(j).elementJ = elementJ
        Next
        TinyMake3DView(i, XI, YI, zi, Nn, ws)
        TinyDraw3D(i, Nn, Ne, 0, 0, cSapDataStructures.ac.Guidelines, Tfactor, 1, False, ObjNo, 2, True)
    End Sub
    ''' <summary>
    ''' Draws a tee as three strips that meet along the axis line through point 2. Points 1–3 span
    ''' the flange on the +2 face at −t2/2, 0 and +t2/2, and point 4 is the stem tip on the −2 face.
    ''' Each strip uses point 2 as KC and point 6 as lc, so the flange halves and the stem all share
    ''' the edge from 2 to 6.
    ''' </summary>
    Public Shared Sub TSect(ws As SAP2000Form.WINDOWSTATEARRAY, ByRef i As Integer, ByRef XI As Double, ByRef YI As Double, ByRef zi As Double, ByRef ri As Double, ByRef RJ As Double, ByRef t3i As Double, ByRef t3j As Double, ByRef t2i As Double, ByRef t2j As Double, ByRef off2i As Double, ByRef off2j As Double, ByRef off3i As Double, ByRef off3j As Double, ByRef Tfactor As Integer, ByRef elementI As Integer, ByRef elementJ As Integer, Optional ByRef ObjNo As Integer = 0)
        Dim PointsPerSection As Integer = 4, Nn As Integer, Ne As Integer, j As Integer

        Nn = 2 * PointsPerSection
        Ne = 3

        TinyMemory(Nn, Ne)

        ' KLEdge is 0 for all three strips; that K–L edge is the shared 2–6 line.
        For j = 1 To Ne
            TinyEl(j).IJEdge = -1
            TinyEl(j).KLEdge = 0
            TinyEl(j).IKEdge = -1
            TinyEl(j).JLEdge = -1
        Next j

        'element 3 is channel element

        'X
        TinyLocal(2, 1) = t3i / 2 + off2i
        TinyLocal(2, 2) = t3i / 2 + off2i
        TinyLocal(2, 3) = t3i / 2 + off2i
        TinyLocal(2, 4) = -t3i / 2 + off2i
        TinyLocal(2, 5) = t3j / 2 + off2j
        TinyLocal(2, 6) = t3j / 2 + off2j
        TinyLocal(2, 7) = t3j / 2 + off2j
        TinyLocal(2, 8) = -t3j / 2 + off2j

        'Y
        TinyLocal(3, 1) = -t2i / 2 + off3i
        TinyLocal(3, 2) = off3i
        TinyLocal(3, 3) = t2i / 2 + off3i
        TinyLocal(3, 4) = off3i
        TinyLocal(3, 5) = -t2j / 2 + off3j
        TinyLocal(3, 6) = off3j
        TinyLocal(3, 7) = t2j / 2 + off3j
        TinyLocal(3, 8) = off3j

        For j = 1 To PointsPerSection
            TinyLocal(1, j) = ri
            TinyLocal(1, j + PointsPerSection) = RJ
        Next j

        TinyEl(1).IC = 1
        TinyEl(1).JC = 5
        TinyEl(1).KC = 2
        TinyEl(1).lc = 6
        TinyEl(1).Fcolor = TinyColor
        TinyEl(2).IC = 3
        TinyEl(2).JC = 7
        TinyEl(2).KC = 2
        TinyEl(2).lc = 6
        TinyEl(2).Fcolor = TinyColor
        TinyEl(3).IC = 4
        TinyEl(3).JC = 8
        TinyEl(3).KC = 2
        TinyEl(3).lc = 6
        TinyEl(3).Fcolor = TinyColor

        For j = 1 To Ne
            TinyEl(j).elementI = elementI
            TinyEl(j).elementJ = elementJ
        Next

        TinyMake3DView(i, XI, YI, zi, Nn, ws)
        TinyDraw3D(i, Nn, Ne, 0, 0, cSapDataStructures.ac.Guidelines, Tfactor, 1, False, ObjNo, 2, True)
    End Sub
    ''' <summary>
    ''' Outline tee: each ring traces a closed eight-point outline with a flange tf deep across the
    ''' full width on the +2 face and a stem tw thick down to the −2 face. Example with t3 0.3, t2
    ''' 0.2, tf 0.02, tw 0.01 and no offsets: (0.15,−0.1), (0.15,0.1), (0.13,0.1), (0.13,0.005),
    ''' (−0.15,0.005), (−0.15,−0.005), (0.13,−0.005), (0.13,−0.1).
    ''' </summary>
    Public Shared Sub TSectFull(ws As SAP2000Form.WINDOWSTATEARRAY, ByRef i As Integer, ByRef XI As Double, ByRef YI As Double, ByRef zi As Double, ByRef ri As Double, ByRef RJ As Double, ByRef t3i As Double, ByRef t3j As Double, ByRef t2i As Double, ByRef t2j As Double, ByRef twi As Double, ByRef twj As Double, ByRef tfi As Double, ByRef tfj As Double, ByRef off2i As Double, ByRef off2j As Double, ByRef off3i As Double, ByRef off3j As Double, ByRef Tfactor As Integer, ByRef elementI As Integer, ByRef elementJ As Integer, Optional ByRef ObjNo As Integer = 0)
        Dim PointsPerSection As Integer = 8, Nn As Integer, Ne As Integer, j As Integer

        Nn = 2 * PointsPerSection
        Ne = 8
        TinyMemory(Nn, Ne)

        'X
        TinyLocal(2, 1) = t3i / 2 + off2i
        TinyLocal(2, 2) = t3i / 2 + off2i
        TinyLocal(2, 3) = t3i / 2 - tfi + off2i
        TinyLocal(2, 4) = t3i / 2 - tfi + off2i
        TinyLocal(2, 5) = -t3i / 2 + off2i
        TinyLocal(2, 6) = -t3i / 2 + off2i
        TinyLocal(2, 7) = t3i / 2 - tfi + off2i
        TinyLocal(2, 8) = t3i / 2 - tfi + off2i

        TinyLocal(2, 9) = t3j / 2 + off2j
        TinyLocal(2, 10) = t3j / 2 + off2j
        TinyLocal(2, 11) = t3j / 2 - tfj + off2j
        TinyLocal(2, 12) = t3j / 2 - tfj + off2j
        TinyLocal(2, 13) = -t3j / 2 + off2j
        TinyLocal(2, 14) = -t3j / 2 + off2j
        TinyLocal(2, 15) = t3j / 2 - tfj + off2j
        TinyLocal(2, 16) = t3j / 2 - tfj + off2j

        'Y
        TinyLocal(3, 1) = -t2i / 2 + off3i
        TinyLocal(3, 2) = t2i / 2 + off3i
        TinyLocal(3, 3) = t2i / 2 + off3i
        TinyLocal(3, 4) = twi / 2 + off3i
        TinyLocal(3, 5) = twi / 2 + off3i
        TinyLocal(3, 6) = -twi / 2 + off3i
        TinyLocal(3, 7) = -twi / 2 + off3i
        TinyLocal(3, 8) = -t2i / 2 + off3i
        TinyLocal(3, 9) = -t2j / 2 + off3j
        TinyLocal(3, 10) = t2j / 2 + off3j
        TinyLocal(3, 11) = t2j / 2 + off3j
        TinyLocal(3, 12) = twj / 2 + off3j
        TinyLocal(3, 13) = twj / 2 + off3j
        TinyLocal(3, 14) = -twj / 2 + off3j
        TinyLocal(3, 15) = -twj / 2 + off3j
        TinyLocal(3, 16) = -t2j / 2 + off3j

        For j = 1 To PointsPerSection
            TinyLocal(1, j) = ri
            TinyLocal(1, j + PointsPerSection) = RJ
        Next j

        TinyMake3DView(i, XI, YI, zi, Nn, ws)
        TinyDraw3D(i, Nn, Ne, 0, 0, cSapDataStructures.ac.Guidelines, Tfactor, 1, False, ObjNo, 2, False)
    End Sub
    ''' <summary>
    ''' Outline double angle: each ring carries two closed six-point L outlines. Points 1–6 trace
    ''' the angle on the −3 side, with its horizontal leg tf deep along the +2 face and its vertical
    ''' leg tw thick against the −gap/2 plane. Points 7–12 trace the mirror angle on the +3 side,
    ''' and 13–24 repeat both at the span end.
    ''' </summary>
    Public Shared Sub DblAnglFull(ws As SAP2000Form.WINDOWSTATEARRAY, ByVal i As Integer, ByRef XI As Double, ByRef YI As Double, ByRef zi As Double, ByRef ri As Double, ByRef RJ As Double, ByRef t3i As Double, ByRef t3j As Double, ByRef t2i As Double, ByRef t2j As Double, ByRef twi As Double, ByRef twj As Double, ByRef tfi As Double, ByRef tfj As Double, ByRef off2i As Double, ByRef off2j As Double, ByRef off3i As Double, ByRef off3j As Double, ByRef gap As Double, ByRef Tfactor As Integer, ByRef elementI As Integer, ByRef elementJ As Integer, Optional ByRef ObjNo As Integer = 0)
        Dim PointsPerSection As Integer = 12, Nn As Integer, Ne As Integer, j As Integer

        Nn = 2 * PointsPerSection
        Ne = 12
        TinyMemory(Nn, Ne)

        'X
        TinyLocal(2, 1) = t3i / 2 + off2i
        TinyLocal(2, 2) = t3i / 2 + off2i
        TinyLocal(2, 3) = -t3i / 2 + off2i
        TinyLocal(2, 4) = -t3i / 2 + off2i
        TinyLocal(2, 5) = t3i / 2 - tfi + off2i
        TinyLocal(2, 6) = t3i / 2 - tfi + off2i
        TinyLocal(2, 7) = t3i / 2 + off2i
        TinyLocal(2, 8) = t3i / 2 + off2i
        TinyLocal(2, 9) = t3i / 2 - tfi + off2i
        TinyLocal(2, 10) = t3i / 2 - tfi + off2i
        TinyLocal(2, 11) = -t3i / 2 + off2i
        TinyLocal(2, 12) = -t3i / 2 + off2i

        TinyLocal(2, 13) = t3j / 2 + off2j
        TinyLocal(2, 14) = t3j / 2 + off2j
        TinyLocal(2, 15) = -t3j / 2 + off2j
        TinyLocal(2, 16) = -t3j / 2 + off2j
        TinyLocal(2, 17) = t3j / 2 - tfj + off2j
        TinyLocal(2, 18) = t3j / 2 - tfj + off2j
        TinyLocal(2, 19) = t3j / 2 + off2j
        TinyLocal(2, 20) = t3j / 2 + off2j
        TinyLocal(2, 21) = t3j / 2 - tfj + off2j
        TinyLocal(2, 22) = t3j / 2 - tfj + off2j
        TinyLocal(2, 23) = -t3j / 2 + off2j
        TinyLocal(2, 24) = -t3j / 2 + off2j

        'Y
        TinyLocal(3, 1) = -t2i / 2 + off3i
        TinyLocal(3, 2) = -gap / 2 + off3i
        TinyLocal(3, 3) = -gap / 2 + off3i
        TinyLocal(3, 4) = -gap / 2 - twi + off3i
        TinyLocal(3, 5) = -gap / 2 - twi + off3i
        TinyLocal(3, 6) = -t2i / 2 + off3i
        TinyLocal(3, 7) = gap / 2 + off3i
        TinyLocal(3, 8) = t2i / 2 + off3i
        TinyLocal(3, 9) = t2i / 2 + off3i
        TinyLocal(3, 10) = gap / 2 + twi + off3i
        TinyLocal(3, 11) = gap / 2 + twi + off3i
        TinyLocal(3, 12) = gap / 2 + off3i

        TinyLocal(3, 13) = -t2j / 2 + off3j
        TinyLocal(3, 14) = -gap / 2 + off3j
        TinyLocal(3, 15) = -gap / 2 + off3j
        TinyLocal(3, 16) = -gap / 2 - twj + off3j
        TinyLocal(3, 17) = -gap / 2 - twj + off3j
        TinyLocal(3, 18) = -t2j / 2 + off3j
        TinyLocal(3, 19) = gap / 2 + off3j
        TinyLocal(3, 20) = t2j / 2 + off3j
        TinyLocal(3, 21) = t2j / 2 + off3j
        TinyLocal(3, 22) = gap / 2 + twj + off3j
        TinyLocal(3, 23) = gap / 2 + twj + off3j
        TinyLocal(3, 24) = gap / 2 + off3j

        For j = 1 To PointsPerSection
            TinyLocal(1, j) = ri
            TinyLocal(1, j + PointsPerSection) = RJ
        Next j

        TinyMake3DView(i, XI, YI, zi, Nn, ws)
        TinyDraw3D(i, Nn, Ne, 0, 0, cSapDataStructures.ac.Guidelines, Tfactor, 1, False, ObjNo, 2, False)
    End Sub
    Public Shared Sub BUICoverPlate(ws As SAP2000Form.WINDOWSTATEARRAY, ByRef i As Integer, ByRef XI As Double, ByRef YI As Double, ByRef zi As Double, ByRef ri As Double, ByRef RJ As Double, ByRef off2i As Double, ByRef off2j As Double, ByRef off3i As Double, ByRef off3j As Double, ByRef MySection As SAP2000Form.SECTIONARRAY, ByRef XL As Double, ByRef Tfactor As Integer, ByRef elementI As Integer, ByRef elementJ As Integer, Optional ByRef ObjNo As Integer = 0)
        Dim SectionHasCoverPlateFlag As Boolean
        Dim bdm3 As Double
        Dim bdm2 As Double
        Dim cp2 As Double
        Dim la As Integer
        Dim l2 As Integer
        Dim j As Integer
        Dim SectionBottomBasedUpon As Integer
        Dim PointsPerSection As Integer
        Dim nn As Integer
        Dim NE As Integer
        Dim f As Integer
        Dim t As Integer
        Dim k As Integer
        Dim cp1 As Double
        Dim DoAddBottomFlanges As Boolean
        Dim FlipSign As Integer
        Dim TopCPThick As Double
        Dim TopCPWidth As Double
        Dim BotCPThick As Double
        Dim BotCPWidth As Double

        ' The first type 1 item names the base section whose T2 and T2B give the two flange
        ' widths.
        For k = 1 To MySection.NumberBuiltUpItems
            If MySection.BuiltUpItem(k).type = 1 Then
                SectionBottomBasedUpon = MySection.BuiltUpItem(k).s
                Exit For
            End If
        Next

        ' Subtracting an OLE colour from OLE white inverts each byte, which gives the plates a
        ' contrasting colour. For example, TinyColor 255 gives 16777215 − 255 = 16776960.
        FlipSign = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.White) - TinyColor
        TopCPThick = 0
        TopCPWidth = 0
        BotCPThick = 0
        BotCPWidth = 0
        la = 0
        l2 = 0
        SectionHasCoverPlateFlag = False
        DoAddBottomFlanges = False
        For k = 1 To MySection.NumberBuiltUpItems
            If MySection.BuiltUpItem(k).type = 2 Then
                TopCPThick = MySection.BuiltUpItem(k).CoverPlateThickness
                TopCPWidth = MySection.BuiltUpItem(k).CoverPlateWidth
                ' A plate counts only when the span lies on the member, 0 ≤ ri and RJ ≤ XL within
                ' 1e-6, and only the first type 2 item is examined. A counted plate adds 3 points
                ' per ring to la and 2 strips to l2.
                If ri + 0.000001 >= 0 Then
                    If RJ - 0.000001 <= XL Then
                        la += 3
                        l2 += 2
                        SectionHasCoverPlateFlag = True
                    End If
                End If
                Exit For
            End If
        Next

        For k = 1 To MySection.NumberBuiltUpItems
            If MySection.BuiltUpItem(k).type = 3 Then
                BotCPThick = MySection.BuiltUpItem(k).CoverPlateThickness
                BotCPWidth = MySection.BuiltUpItem(k).CoverPlateWidth
                If ri + 0.000001 >= 0 Then
                    If RJ - 0.000001 <= XL Then
                        la += 3
                        l2 += 2
                        DoAddBottomFlanges = True
                    End If
                End If
                Exit For
            End If
        Next
        ' With both plates: 12 points per ring, 24 nodes and 9 strips. With none: 6, 12 and 5, the
        ' same as IorWF.
        PointsPerSection = 6 + la
        nn = 2 * PointsPerSection
        NE = 5 + l2
        TinyMemory(nn, NE)

        For j = 1 To NE
            TinyEl(j).IJEdge = -1
            TinyEl(j).KLEdge = -1
            TinyEl(j).IKEdge = -1
            TinyEl(j).JLEdge = -1
        Next j

        bdm2 = MySection.t3 / 2 - TopCPThick
        bdm3 = -(MySection.t3 / 2) + BotCPThick

        TinyLocal(2, 1) = bdm2 + off2i
        TinyLocal(2, 2) = bdm2 + off2i
        TinyLocal(2, 3) = bdm2 + off2i
        TinyLocal(2, 4) = bdm3 + off2i
        TinyLocal(2, 5) = bdm3 + off2i
        TinyLocal(2, 6) = bdm3 + off2i

        '                   C.P                C.P
        '        3               4 |        | 13                14
        '            -----------            -----------
        ' 18   12 |2                | 7 - 8  9                 | 19 20
        '             -----------            -----------
        '        1              6 |        | 23                24

        cp2 = cSapDataStructures.Section(SectionBottomBasedUpon).T2
        ' Here cp2 and cp1 are the base section's top and bottom flange widths, T2 and T2B.
        cp1 = cSapDataStructures.Section(SectionBottomBasedUpon).T2B
        TinyLocal(3, 1) = -cp2 / 2 + off3i
        TinyLocal(3, 2) = off3i
        TinyLocal(3, 3) = cp2 / 2 + off3i
        TinyLocal(3, 4) = -cp1 / 2 + off3i
        TinyLocal(3, 5) = off3i
        TinyLocal(3, 6) = cp1 / 2 + off3i

        ' k counts the points already placed in the i ring. Plate points follow the six base
        ' points, top plate first, then bottom.
        k = 6
        If SectionHasCoverPlateFlag Then
            bdm2 = (MySection.t3 / 2)
            cp2 = TopCPWidth
            TinyLocal(2, k + 1) = bdm2 + off2i
            TinyLocal(2, k + 2) = bdm2 + off2i
            TinyLocal(2, k + 3) = bdm2 + off2i

            TinyLocal(3, k + 1) = -cp2 / 2 + off3i
            TinyLocal(3, k + 2) = off3i
            TinyLocal(3, k + 3) = (cp2 / 2) + off3i
            k += 3
        End If

        If DoAddBottomFlanges Then
            bdm3 = -(MySection.t3 / 2)
            cp1 = BotCPWidth
            TinyLocal(2, k + 1) = bdm3 + off2i
            TinyLocal(2, k + 2) = bdm3 + off2i
            TinyLocal(2, k + 3) = bdm3 + off2i

            TinyLocal(3, k + 1) = -cp1 / 2 + off3i
            TinyLocal(3, k + 2) = off3i
            TinyLocal(3, k + 3) = (cp1 / 2) + off3i
            k += 3
        End If

        ' The j ring starts at index k + 1. After both plate blocks, k equals the i-ring size, so
        ' k + 1 = PointsPerSection + 1.
        bdm2 = (MySection.t3 / 2) - TopCPThick
        bdm3 = -(MySection.t3 / 2) + BotCPThick
        TinyLocal(2, k + 1) = bdm2 + off2j
        TinyLocal(2, k + 2) = bdm2 + off2j
        TinyLocal(2, k + 3) = bdm2 + off2j
        TinyLocal(2, k + 4) = bdm3 + off2j
        TinyLocal(2, k + 5) = bdm3 + off2j
        TinyLocal(2, k + 6) = bdm3 + off2j

        TinyLocal(2, 1) = bdm2 + off2i
        TinyLocal(2, 2) = bdm2 + off2i
        TinyLocal(2, 3) = bdm2 + off2i
        TinyLocal(2, 4) = bdm3 + off2i
        TinyLocal(2, 5) = bdm3 + off2i
        TinyLocal(2, 6) = bdm3 + off2i

        cp2 = cSapDataStructures.Section(SectionBottomBasedUpon).T2
        cp1 = cSapDataStructures.Section(SectionBottomBasedUpon).T2B
        TinyLocal(3, k + 1) = -cp2 / 2 + off3j
        TinyLocal(3, k + 2) = off3j
        TinyLocal(3, k + 3) = cp2 / 2 + off3j
        TinyLocal(3, k + 4) = -cp1 / 2 + off3j
        TinyLocal(3, k + 5) = off3j
        TinyLocal(3, k + 6) = cp1 / 2 + off3j

        k += 6
        If SectionHasCoverPlateFlag Then
            bdm2 = (MySection.t3 / 2)
            cp2 = TopCPWidth
            TinyLocal(2, k + 1) = bdm2 + off2j
            TinyLocal(2, k + 2) = bdm2 + off2j
            TinyLocal(2, k + 3) = bdm2 + off2j
            TinyLocal(3, k + 1) = -cp2 / 2 + off3j
            TinyLocal(3, k + 2) = off3j
            TinyLocal(3, k + 3) = (cp2 / 2) + off3j
            k += 3
        End If
        If DoAddBottomFlanges Then
            bdm3 = -(MySection.t3 / 2)
            cp1 = BotCPWidth
            TinyLocal(2, k + 1) = bdm3 + off2j
            TinyLocal(2, k + 2) = bdm3 + off2j
            TinyLocal(2, k + 3) = bdm3 + off2j
            TinyLocal(3, k + 1) = -cp1 / 2 + off3j
            TinyLocal(3, k + 2) = off3j
            TinyLocal(3, k + 3) = (cp1 / 2) + off3j
        End If

        For j = 1 To PointsPerSection
            TinyLocal(1, j) = ri
            TinyLocal(1, j + PointsPerSection) = RJ
        Next j

        ' k is the number of plate points per ring, so 7 + k is point 1's partner in the j ring.
        ' With both plates k = 6, and strip 1 joins point 1 to point 13.
        k = 0
        If SectionHasCoverPlateFlag Then k += 3
        If DoAddBottomFlanges Then k += 3

        ' Strips 1–5 follow IorWF's layout: two top flange halves, the web from point 2 to point
        ' 5, and two bottom halves. The flags are cleared on the edges that lie along the web
        ' line.
        TinyEl(1).IC = 1
        TinyEl(1).JC = 7 + k
        TinyEl(1).KC = 2
        TinyEl(1).lc = 8 + k
        TinyEl(1).KLEdge = 0
        TinyEl(1).Fcolor = TinyColor
        TinyEl(2).IC = 2
        TinyEl(2).JC = 8 + k
        TinyEl(2).KC = 3
        TinyEl(2).lc = 9 + k
        TinyEl(2).IJEdge = 0
        TinyEl(2).Fcolor = TinyColor
        TinyEl(3).IC = 2
        TinyEl(3).JC = 8 + k
        TinyEl(3).KC = 5
        TinyEl(3).lc = 11 + k
        TinyEl(3).Fcolor = TinyColor
        TinyEl(4).IC = 4
        TinyEl(4).JC = 10 + k
        TinyEl(4).KC = 5
        TinyEl(4).lc = 11 + k
        TinyEl(4).KLEdge = 0
        TinyEl(4).Fcolor = TinyColor
        TinyEl(5).IC = 5
        TinyEl(5).JC = 11 + k
        TinyEl(5).KC = 6
        TinyEl(5).lc = 12 + k
        TinyEl(5).IJEdge = 0
        TinyEl(5).Fcolor = TinyColor

        ' Top-plate strips use points 7–9. Their j partners lie 9 places ahead, or 12 when a
        ' bottom plate also exists, which matches the ring size.
        t = 5
        If SectionHasCoverPlateFlag Then
            k = 9
            If DoAddBottomFlanges Then k += 3
            TinyEl(t + 1).IC = 7
            TinyEl(t + 1).JC = 7 + k
            TinyEl(t + 1).KC = 8
            TinyEl(t + 1).lc = 8 + k
            TinyEl(t + 1).IJEdge = 0
            TinyEl(t + 1).Fcolor = FlipSign
            TinyEl(t + 2).IC = 8
            TinyEl(t + 2).JC = 8 + k
            TinyEl(t + 2).KC = 9
            TinyEl(t + 2).lc = 9 + k
            TinyEl(t + 2).IJEdge = 0
            TinyEl(t + 2).Fcolor = FlipSign
            t += 2
        End If
        ' Bottom-plate points follow the top plate when both exist (points 10–12, f = 6) and are
        ' points 7–9 otherwise. k is chosen so that JC lands on the same point in the j ring; for
        ' example point 10 with 12 points per ring pairs with 10 + 12 = 22.
        If DoAddBottomFlanges Then
            k = 6
            f = 3
            If SectionHasCoverPlateFlag Then
                k += 6
                f += 3
            End If
            TinyEl(t + 1).IC = 4 + f
            TinyEl(t + 1).JC = 10 + k
            TinyEl(t + 1).KC = 5 + f
            TinyEl(t + 1).lc = 11 + k
            TinyEl(t + 1).IJEdge = 0
            TinyEl(t + 1).Fcolor = FlipSign

            TinyEl(t + 2).IC = 5 + f
            TinyEl(t + 2).JC = 11 + k
            TinyEl(t + 2).KC = 6 + f
            TinyEl(t + 2).lc = 12 + k
            TinyEl(t + 2).IJEdge = 0
            TinyEl(t + 2).Fcolor = FlipSign
        End If

        ' Every strip, plates included, gets the same elementI/elementJ pair.
        For j = 1 To NE
            TinyEl(j).elementI = elementI
            TinyEl(j).elementJ = elementJ
        Next

        TinyMake3DView(i, XI, YI, zi, nn, ws)
        TinyDraw3D(i, nn, NE, 0, 0, cSapDataStructures.ac.Guidelines, Tfactor, 1, False, ObjNo, 2, True)
    End Sub
    Public Shared Sub BUICoverPlateFull(ws As SAP2000Form.WINDOWSTATEARRAY, ByRef i As Integer, ByRef XI As Double, ByRef YI As Double, ByRef zi As Double, ByRef ri As Double, ByRef RJ As Double, ByRef off2i As Double, ByRef off2j As Double, ByRef off3i As Double, ByRef off3j As Double, ByRef MySection As SAP2000Form.SECTIONARRAY, ByRef XL As Double, ByRef Tfactor As Integer, ByRef elementI As Integer, ByRef elementJ As Integer, Optional ByRef ObjNo As Integer = 0)
        Dim SectionBottomBasedUpon As Integer
        Dim Nn As Integer
        Dim NE As Integer
        Dim PointsPerSection As Integer
        Dim k As Integer
        Dim cp2 As Double
        Dim cp1 As Double
        Dim SectionHasCoverPlateFlag As Boolean
        Dim DoAddBottomFlanges As Boolean
        Dim TopCPThick As Double
        Dim TopCPWidth As Double
        Dim BotCPThick As Double
        Dim BotCPWidth As Double
        Dim la As Integer
        Dim l2 As Integer
        Dim TF As Double
        Dim tfb As Double
        Dim TW As Double
        Dim FlipSign As Integer
        Dim j As Integer

        For k = 1 To MySection.NumberBuiltUpItems
            If MySection.BuiltUpItem(k).type = 1 Then
                SectionBottomBasedUpon = MySection.BuiltUpItem(k).s
                Exit For
            End If
        Next

        FlipSign = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.White) - TinyColor
        TopCPThick = 0
        TopCPWidth = 0
        BotCPThick = 0
        BotCPWidth = 0
        la = 0
        l2 = 0
        SectionHasCoverPlateFlag = False
        DoAddBottomFlanges = False
        For k = 1 To MySection.NumberBuiltUpItems
            If MySection.BuiltUpItem(k).type = 2 Then
                TopCPThick = MySection.BuiltUpItem(k).CoverPlateThickness
                TopCPWidth = MySection.BuiltUpItem(k).CoverPlateWidth
                ' Same on-member test as BUICoverPlate. Here it only sets the flags that decide
                ' whether the plate outlines are written.
                If ri + 0.000001 >= 0 Then
                    If RJ - 0.000001 <= XL Then
                        la += 4
                        l2 += 4
                        SectionHasCoverPlateFlag = True
                    End If
                End If
                Exit For
            End If
        Next

        For k = 1 To MySection.NumberBuiltUpItems
            If MySection.BuiltUpItem(k).type = 3 Then
                BotCPThick = MySection.BuiltUpItem(k).CoverPlateThickness
                BotCPWidth = MySection.BuiltUpItem(k).CoverPlateWidth
                If ri + 0.000001 >= 0 Then
                    If RJ - 0.000001 <= XL Then
                        la += 4
                        l2 += 4
                        DoAddBottomFlanges = True
                    End If
                End If
                Exit For
            End If
        Next

        ' The ring size is fixed at 20, so j-ring indices are always the i-ring index plus 20,
        ' whichever plates exist.
        PointsPerSection = 20

        Nn = 2 * PointsPerSection
        NE = 20
        TinyMemory(Nn, NE)

        cp2 = cSapDataStructures.Section(SectionBottomBasedUpon).t3 / 2
        cp1 = -(cSapDataStructures.Section(SectionBottomBasedUpon).t3 / 2)
        TF = cSapDataStructures.Section(SectionBottomBasedUpon).TF
        tfb = cSapDataStructures.Section(SectionBottomBasedUpon).tfb

        ' Example with base depth 0.4, TF 0.02, tfb 0.03 and no offset: points 1–12 run at local 2
        ' = 0.2, 0.2, 0.18, 0.18, −0.17, −0.17, −0.2, −0.2, −0.17, −0.17, 0.18, 0.18.
        TinyLocal(2, 1) = cp2 + off2i
        TinyLocal(2, 2) = cp2 + off2i
        TinyLocal(2, 3) = cp2 - TF + off2i
        TinyLocal(2, 4) = cp2 - TF + off2i

        TinyLocal(2, 5) = cp1 + tfb + off2i
        TinyLocal(2, 6) = cp1 + tfb + off2i

        TinyLocal(2, 7) = cp1 + off2i
        TinyLocal(2, 8) = cp1 + off2i

        TinyLocal(2, 9) = cp1 + tfb + off2i
        TinyLocal(2, 10) = cp1 + tfb + off2i

        TinyLocal(2, 11) = cp2 - TF + off2i
        TinyLocal(2, 12) = cp2 - TF + off2i

        cp1 = cSapDataStructures.Section(SectionBottomBasedUpon).T2
        cp2 = cSapDataStructures.Section(SectionBottomBasedUpon).T2B
        TW = cSapDataStructures.Section(SectionBottomBasedUpon).TW

        ' Local 3 pairs with the list above and walks the outline once: top flange T2 wide, web TW
        ' thick, bottom flange T2B wide.
        TinyLocal(3, 1) = -cp1 / 2 + off3i
        TinyLocal(3, 2) = (cp1 / 2) + off3i
        TinyLocal(3, 3) = (cp1 / 2) + off3i

        TinyLocal(3, 4) = (TW / 2) + off3i
        TinyLocal(3, 5) = (TW / 2) + off3i

        TinyLocal(3, 6) = (cp2 / 2) + off3i
        TinyLocal(3, 7) = (cp2 / 2) + off3i

        TinyLocal(3, 8) = -cp2 / 2 + off3i
        TinyLocal(3, 9) = -cp2 / 2 + off3i

        TinyLocal(3, 10) = -TW / 2 + off3i
        TinyLocal(3, 11) = -TW / 2 + off3i

        TinyLocal(3, 12) = -cp1 / 2 + off3i

        ' The top plate lies outside the base section, from t3/2 to t3/2 + TopCPThick, and is
        ' TopCPWidth wide.
        If SectionHasCoverPlateFlag Then
            cp2 = cSapDataStructures.Section(SectionBottomBasedUpon).t3 / 2
            cp1 = TopCPWidth

            TinyLocal(2, 13) = cp2 + TopCPThick + off2i
            TinyLocal(2, 14) = cp2 + TopCPThick + off2i
            TinyLocal(2, 15) = cp2 + off2i
            TinyLocal(2, 16) = cp2 + off2i

            TinyLocal(3, 13) = -TopCPWidth / 2 + off3i
            TinyLocal(3, 14) = (TopCPWidth / 2) + off3i
            TinyLocal(3, 15) = (TopCPWidth / 2) + off3i
            TinyLocal(3, 16) = -TopCPWidth / 2 + off3i
        End If

        ' The bottom plate mirrors it, from −t3/2 down to −t3/2 − BotCPThick, and is BotCPWidth
        ' wide.
        If DoAddBottomFlanges Then
            cp1 = -(cSapDataStructures.Section(SectionBottomBasedUpon).t3 / 2)
            cp2 = BotCPWidth

            TinyLocal(2, 17) = cp1 + off2i
            TinyLocal(2, 18) = cp1 + off2i
            TinyLocal(2, 19) = cp1 - BotCPThick + off2i
            TinyLocal(2, 20) = cp1 - BotCPThick + off2i

            TinyLocal(3, 17) = -BotCPWidth / 2 + off3i
            TinyLocal(3, 18) = (BotCPWidth / 2) + off3i
            TinyLocal(3, 19) = (BotCPWidth / 2) + off3i
            TinyLocal(3, 20) = -BotCPWidth / 2 + off3i
        End If

        ' The j ring repeats the outline with off2j/off3j. The dimensions are read from the same
        ' base section, so both ends have one shape.
        cp2 = cSapDataStructures.Section(SectionBottomBasedUpon).t3 / 2
        cp1 = -(cSapDataStructures.Section(SectionBottomBasedUpon).t3 / 2)

        TF = cSapDataStructures.Section(SectionBottomBasedUpon).TF
        tfb = cSapDataStructures.Section(SectionBottomBasedUpon).tfb

        TinyLocal(2, 21) = cp2 + off2j
        TinyLocal(2, 22) = cp2 + off2j
        TinyLocal(2, 23) = cp2 - TF + off2j
        TinyLocal(2, 24) = cp2 - TF + off2j

        TinyLocal(2, 25) = cp1 + tfb + off2j
        TinyLocal(2, 26) = cp1 + tfb + off2j

        TinyLocal(2, 27) = cp1 + off2j
        TinyLocal(2, 28) = cp1 + off2j

        TinyLocal(2, 29) = cp1 + tfb + off2j
        TinyLocal(2, 30) = cp1 + tfb + off2j

        TinyLocal(2, 31) = cp2 - TF + off2j
        TinyLocal(2, 32) = cp2 - TF + off2j

        cp1 = cSapDataStructures.Section(SectionBottomBasedUpon).T2
        cp2 = cSapDataStructures.Section(SectionBottomBasedUpon).T2B
        TW = cSapDataStructures.Section(SectionBottomBasedUpon).TW

        TinyLocal(3, 21) = -cp1 / 2 + off3j
        TinyLocal(3, 22) = (cp1 / 2) + off3j
        TinyLocal(3, 23) = (cp1 / 2) + off3j

        TinyLocal(3, 24) = (TW / 2) + off3j
        TinyLocal(3, 25) = (TW / 2) + off3j

        TinyLocal(3, 26) = (cp2 / 2) + off3j
        TinyLocal(3, 27) = (cp2 / 2) + off3j

        TinyLocal(3, 28) = -cp2 / 2 + off3j
        TinyLocal(3, 29) = -cp2 / 2 + off3j

        TinyLocal(3, 30) = -TW / 2 + off3j
        TinyLocal(3, 31) = -TW / 2 + off3j

        TinyLocal(3, 32) = -cp1 / 2 + off3j

        If SectionHasCoverPlateFlag Then
            cp2 = cSapDataStructures.Section(SectionBottomBasedUpon).t3 / 2
            cp1 = TopCPWidth

            TinyLocal(2, 33) = cp2 + TopCPThick + off2j
            TinyLocal(2, 34) = cp2 + TopCPThick + off2j
            TinyLocal(2, 35) = cp2 + off2j
            TinyLocal(2, 36) = cp2 + off2j

            TinyLocal(3, 33) = -TopCPWidth / 2 + off3j
            TinyLocal(3, 34) = (TopCPWidth / 2) + off3j
            TinyLocal(3, 35) = (TopCPWidth / 2) + off3j
            TinyLocal(3, 36) = -TopCPWidth / 2 + off3j
        End If

        If DoAddBottomFlanges Then
            cp1 = -(cSapDataStructures.Section(SectionBottomBasedUpon).t3 / 2)
            cp2 = BotCPWidth

            TinyLocal(2, 37) = cp1 + off2j
            TinyLocal(2, 38) = cp1 + off2j
            TinyLocal(2, 39) = cp1 - BotCPThick + off2j
            TinyLocal(2, 40) = cp1 - BotCPThick + off2j

            TinyLocal(3, 37) = -BotCPWidth / 2 + off3j
            TinyLocal(3, 38) = (BotCPWidth / 2) + off3j
            TinyLocal(3, 39) = (BotCPWidth / 2) + off3j
            TinyLocal(3, 40) = -BotCPWidth / 2 + off3j
        End If

        For j = 1 To PointsPerSection
            TinyLocal(1, j) = ri
            TinyLocal(1, j + PointsPerSection) = RJ
        Next j

        TinyMake3DView(i, XI, YI, zi, Nn, ws)
        TinyDraw3D(i, Nn, NE, 0, 0, cSapDataStructures.ac.Guidelines, Tfactor, 1, False, ObjNo, 2, False)
    End Sub
    Public Shared Sub IorWF(ws As SAP2000Form.WINDOWSTATEARRAY, ByRef i As Integer, ByRef XI As Double, ByRef YI As Double, ByRef zi As Double, ByRef ri As Double, ByRef RJ As Double, ByRef t3i As Double, ByRef t3j As Double, ByRef t2i As Double, ByRef t2j As Double, ByRef off2i As Double, ByRef off2j As Double, ByRef off3i As Double, ByRef off3j As Double, ByRef t2bi As Double, ByRef t2bj As Double, ByRef Tfactor As Integer, ByRef elementI As Integer, ByRef elementJ As Integer, Optional ByRef ObjNo As Integer = 0)
        Dim PointsPerSection As Integer = 6, Nn As Integer, Ne As Integer, j As Integer

        Nn = 2 * PointsPerSection
        Ne = 5
        TinyMemory(Nn, Ne)
        For j = 1 To Ne
            TinyEl(j).IJEdge = -1
            TinyEl(j).KLEdge = -1
            TinyEl(j).IKEdge = -1
            TinyEl(j).JLEdge = -1
        Next j

        'X
        TinyLocal(2, 1) = t3i / 2 + off2i
        TinyLocal(2, 2) = t3i / 2 + off2i
        TinyLocal(2, 3) = t3i / 2 + off2i
        TinyLocal(2, 4) = -t3i / 2 + off2i
        TinyLocal(2, 5) = -t3i / 2 + off2i
        TinyLocal(2, 6) = -t3i / 2 + off2i

        TinyLocal(2, 7) = t3j / 2 + off2j
        TinyLocal(2, 8) = t3j / 2 + off2j
        TinyLocal(2, 9) = t3j / 2 + off2j
        TinyLocal(2, 10) = -t3j / 2 + off2j
        TinyLocal(2, 11) = -t3j / 2 + off2j
        TinyLocal(2, 12) = -t3j / 2 + off2j

        'Y
        TinyLocal(3, 1) = -t2i / 2 + off3i
        TinyLocal(3, 2) = off3i
        TinyLocal(3, 3) = t2i / 2 + off3i
        TinyLocal(3, 4) = -t2bi / 2 + off3i
        TinyLocal(3, 5) = off3i
        TinyLocal(3, 6) = t2bi / 2 + off3i

        TinyLocal(3, 7) = -t2j / 2 + off3j
        TinyLocal(3, 8) = off3j
        TinyLocal(3, 9) = t2j / 2 + off3j
        TinyLocal(3, 10) = -t2bj / 2 + off3j
        TinyLocal(3, 11) = off3j
        TinyLocal(3, 12) = t2bj / 2 + off3j

        For j = 1 To PointsPerSection
            TinyLocal(1, j) = ri
            TinyLocal(1, j + PointsPerSection) = RJ
        Next j

        TinyEl(1).IC = 1
        TinyEl(1).JC = 7
        TinyEl(1).KC = 2
        TinyEl(1).lc = 8
        TinyEl(1).KLEdge = 0
        TinyEl(1).Fcolor = TinyColor
        TinyEl(2).IC = 2
        TinyEl(2).JC = 8
        TinyEl(2).KC = 3
        TinyEl(2).lc = 9
        TinyEl(2).IJEdge = 0
        TinyEl(2).Fcolor = TinyColor
        TinyEl(3).IC = 2
        TinyEl(3).JC = 8
        TinyEl(3).KC = 5
        TinyEl(3).lc = 11
        TinyEl(3).Fcolor = TinyColor
        TinyEl(4).IC = 4
        TinyEl(4).JC = 10
        TinyEl(4).KC = 5
        TinyEl(4).lc = 11
        TinyEl(4).KLEdge = 0
        TinyEl(4).Fcolor = TinyColor
        TinyEl(5).IC = 5
        TinyEl(5).JC = 11
        TinyEl(5).KC = 6
        TinyEl(5).lc = 12
        TinyEl(5).IJEdge = 0
        TinyEl(5).Fcolor = TinyColor

        For j = 1 To Ne
            TinyEl(j).elementI = elementI
            TinyEl(j).elementJ = elementJ
        Next
        TinyMake3DView(i, XI, YI, zi, Nn, ws)
        TinyDraw3D(i, Nn, Ne, 0, 0, cSapDataStructures.ac.Guidelines, Tfactor, 1, False, ObjNo, 2, True)
    End Sub
    ''' <summary>
    ''' Outline angle: a closed six-point L per ring, with the vertical leg tw thick along the −t2/2
    ''' side and the horizontal leg tf deep along the −2 face. ExtrudeLineObject negates t2 and tw
    ''' unless Mirror2 is set, which moves the vertical leg to the +3 side. ObjNo is a required
    ''' argument here.
    ''' </summary>
    Public Shared Sub LSectFull(ws As SAP2000Form.WINDOWSTATEARRAY, ByRef i As Integer, ByRef XI As Double, ByRef YI As Double, ByRef zi As Double, ByRef ri As Double, ByRef RJ As Double, ByRef t3i As Double, ByRef t3j As Double, ByRef t2i As Double, ByRef t2j As Double, ByRef twi As Double, ByRef twj As Double, ByRef tfi As Double, ByRef tfj As Double, ByRef off2i As Double, ByRef off2j As Double, ByRef off3i As Double, ByRef off3j As Double, ByRef Tfactor As Integer, ByRef elementI As Integer, ByRef elementJ As Integer, ByRef ObjNo As Integer)
        Dim PointsPerSection As Integer = 6, Nn As Integer, Ne As Integer, j As Integer

        Nn = 2 * PointsPerSection
        Ne = 6
        TinyMemory(Nn, Ne)

        'X
        TinyLocal(2, 1) = t3i / 2 + off2i
        TinyLocal(2, 2) = t3i / 2 + off2i
        TinyLocal(2, 3) = -t3i / 2 + tfi + off2i
        TinyLocal(2, 4) = -t3i / 2 + tfi + off2i
        TinyLocal(2, 5) = -t3i / 2 + off2i
        TinyLocal(2, 6) = -t3i / 2 + off2i

        TinyLocal(2, 7) = t3j / 2 + off2j
        TinyLocal(2, 8) = t3j / 2 + off2j
        TinyLocal(2, 9) = -t3j / 2 + tfj + off2j
        TinyLocal(2, 10) = -t3j / 2 + tfj + off2j
        TinyLocal(2, 11) = -t3j / 2 + off2j
        TinyLocal(2, 12) = -t3j / 2 + off2j

        'Y
        TinyLocal(3, 1) = -t2i / 2 + off3i
        TinyLocal(3, 2) = -t2i / 2 + twi + off3i
        TinyLocal(3, 3) = -t2i / 2 + twi + off3i
        TinyLocal(3, 4) = t2i / 2 + off3i
        TinyLocal(3, 5) = t2i / 2 + off3i
        TinyLocal(3, 6) = -t2i / 2 + off3i

        TinyLocal(3, 7) = -t2j / 2 + off3j
        TinyLocal(3, 8) = -t2j / 2 + twj + off3j
        TinyLocal(3, 9) = -t2j / 2 + twj + off3j
        TinyLocal(3, 10) = t2j / 2 + off3j
        TinyLocal(3, 11) = t2j / 2 + off3j
        TinyLocal(3, 12) = -t2j / 2 + off3j

        For j = 1 To PointsPerSection
            TinyLocal(1, j) = ri
            TinyLocal(1, j + PointsPerSection) = RJ
        Next j

        TinyMake3DView(i, XI, YI, zi, Nn, ws)
        TinyDraw3D(i, Nn, Ne, 0, 0, cSapDataStructures.ac.Guidelines, Tfactor, 1, False, ObjNo, 2, False)
    End Sub

    ''' <summary>
    ''' Draws a round tube as 12 side facets. Ring points are 30 degrees apart on a circle of
    ''' diameter t3i at the i end and t3j at the j end. Facet j joins points j and j + 1 at both
    ''' ends, and facet 12 wraps back to point 1. Example: point 4 is at 90°, so it sits at local 2
    ''' = off2 and local 3 = t3/2 + off3.
    ''' </summary>
    Public Shared Sub Pipe(ws As SAP2000Form.WINDOWSTATEARRAY, ByRef i As Integer, ByRef XI As Double, ByRef YI As Double, ByRef zi As Double, ByRef ri As Double, ByRef RJ As Double, ByRef t3i As Double, ByRef t3j As Double, ByRef off2i As Double, ByRef off2j As Double, ByRef off3i As Double, ByRef off3j As Double, ByRef Tfactor As Integer, ByRef elementI As Integer, ByRef elementJ As Integer, Optional ByRef ObjNo As Integer = 0)
        Dim j As Integer
        Dim phi As Double
        Dim PointsPerSection As Integer = 12, Nn As Integer, Ne As Integer, _
            k As Integer, t As Double

        Nn = 2 * PointsPerSection
        Ne = PointsPerSection
        phi = 2 * System.Math.PI / PointsPerSection

        TinyMemory(Nn, Ne)

        ' IJEdge and KLEdge are the two lengthwise edges of each facet and are set to 0; the ring
        ' edges IK and JL keep -1.
        For k = 1 To Ne
            TinyEl(k).IJEdge = 0
            TinyEl(k).KLEdge = 0
            TinyEl(k).IKEdge = -1
            TinyEl(k).JLEdge = -1
        Next

        '
        ' X coordinate
        '
        For j = 1 To PointsPerSection
            t = (j - 1) * phi
            TinyLocal(2, j) = (0.5 * t3i) * System.Math.Cos(t) + off2i
            TinyLocal(3, j) = (0.5 * t3i) * System.Math.Sin(t) + off3i
            TinyLocal(2, j + PointsPerSection) = (0.5 * t3j) * System.Math.Cos(t) + off2j
            TinyLocal(3, j + PointsPerSection) = (0.5 * t3j) * System.Math.Sin(t) + off3j
        Next

        For j = 1 To PointsPerSection
            TinyLocal(1, j) = ri
            TinyLocal(1, j + PointsPerSection) = RJ
        Next

        For j = 1 To PointsPerSection
            TinyEl(j).IC = j
            TinyEl(j).JC = j + PointsPerSection
            TinyEl(j).KC = j + 1
            TinyEl(j).lc = j + PointsPerSection + 1
            If j = PointsPerSection Then
                TinyEl(j).KC = 1
                TinyEl(j).lc = 1 + PointsPerSection
            End If
            TinyEl(j).Fcolor = TinyColor
        Next

        For j = 1 To Ne
            TinyEl(j).elementI = elementI
            TinyEl(j).elementJ = elementJ
        Next

        TinyMake3DView(i, XI, YI, zi, Nn, ws)
        TinyDraw3D(i, Nn, Ne, 0, 0, cSapDataStructures.ac.Guidelines, Tfactor, 1, False, ObjNo, 2, True)
    End Sub
    ''' <summary>
    ''' Outline tube with 24 points per ring. Points 1–12 lie on a circle of radius t3/2 and points
    ''' 13–24 on one of radius (t3 − tw)/2, both at fixed 30° steps. Example: t3 0.3 and tw 0.02
    ''' give radii 0.15 and 0.14. The elements chain all 24 points, so element 12 joins the last
    ''' outer point to the first inner point and element 24 closes back to point 1.
    ''' </summary>
    Public Shared Sub PipeFull(ws As SAP2000Form.WINDOWSTATEARRAY, ByRef i As Integer, ByRef XI As Double, ByRef YI As Double, ByRef zi As Double, ByRef ri As Double, ByRef RJ As Double, ByRef t3i As Double, ByRef t3j As Double, ByRef twi As Double, ByRef twj As Double, ByRef off2i As Double, ByRef off2j As Double, ByRef off3i As Double, ByRef off3j As Double, ByRef Tfactor As Integer, ByRef elementI As Integer, ByRef elementJ As Integer, Optional ByRef ObjNo As Integer = 0)
        Dim j As Integer
        Dim phi As Double
        Dim PointsPerSection As Integer = 24, Nn As Integer, Ne As Integer, _
            k As Integer, t As Double

        Nn = 2 * PointsPerSection
        Ne = PointsPerSection
        phi = 30 * System.Math.PI / 180

        TinyMemory(Nn, Ne)

        For k = 1 To Ne
            TinyEl(k).IJEdge = 0
            TinyEl(k).KLEdge = 0
            TinyEl(k).IKEdge = -1
            TinyEl(k).JLEdge = -1
        Next

        '
        ' X coordinate
        '
        For j = 1 To PointsPerSection / 2
            t = (j - 1) * phi
            TinyLocal(2, j) = (0.5 * t3i) * System.Math.Cos(t) + off2i
            TinyLocal(3, j) = (0.5 * t3i) * System.Math.Sin(t) + off3i
            TinyLocal(2, j + PointsPerSection) = (0.5 * t3j) * System.Math.Cos(t) + off2j
            TinyLocal(3, j + PointsPerSection) = (0.5 * t3j) * System.Math.Sin(t) + off3j
        Next

        ' j runs 13..24, so t runs from 360° to 690°: the same twelve directions as the outer
        ' ring, in the same order.
        For j = PointsPerSection / 2 + 1 To PointsPerSection
            t = (j - 1) * phi
            TinyLocal(2, j) = (0.5 * (t3i - twi)) * System.Math.Cos(t) + off2i
            TinyLocal(3, j) = (0.5 * (t3i - twi)) * System.Math.Sin(t) + off3i
            TinyLocal(2, j + PointsPerSection) = (0.5 * (t3j - twj)) * System.Math.Cos(t) + off2j
            TinyLocal(3, j + PointsPerSection) = (0.5 * (t3j - twj)) * System.Math.Sin(t) + off3j
        Next

        For j = 1 To PointsPerSection
            TinyLocal(1, j) = ri
            TinyLocal(1, j + PointsPerSection) = RJ
        Next


        For j = 1 To PointsPerSection


            TinyEl(j).IC = j
            TinyEl(j).JC = j + PointsPerSection
            TinyEl(j).KC = j + 1
            TinyEl(j).lc = j + PointsPerSection + 1
            If j = PointsPerSection Then
                TinyEl(j).KC = 1
                TinyEl(j).lc = 1 + PointsPerSection
            End If
            TinyEl(j).Fcolor = TinyColor
        Next

        For j = 1 To Ne
            TinyEl(j).elementI = elementI
            TinyEl(j).elementJ = elementJ
        Next

        TinyMake3DView(i, XI, YI, zi, Nn, ws)
        TinyDraw3D(i, Nn, Ne, 0, 0, cSapDataStructures.ac.Guidelines, Tfactor, 1, False, ObjNo, 2, False)
    End Sub
    ''' <summary>
    ''' Draws a closed rectangular tube as four wall strips. Each ring has corner 1 at (+t3/2,
    ''' −t2/2), 2 at (+t3/2, +t2/2), 3 at (−t3/2, −t2/2) and 4 at (−t3/2, +t2/2). Strip 1 is the −3
    ''' wall (1 to 3), 2 the −2 wall (3 to 4), 3 the +2 wall (1 to 2) and 4 the +3 wall (2 to 4). No
    ''' end caps are made.
    ''' </summary>
    Public Shared Sub Box(ws As SAP2000Form.WINDOWSTATEARRAY, ByRef i As Integer, ByRef XI As Double, ByRef YI As Double, ByRef zi As Double, ByRef ri As Double, ByRef RJ As Double, ByRef t3i As Double, ByRef t3j As Double, ByRef t2i As Double, ByRef t2j As Double, ByRef off2i As Double, ByRef off2j As Double, ByRef off3i As Double, ByRef off3j As Double, ByRef Tfactor As Integer, ByRef elementI As Integer, ByRef elementJ As Integer, Optional ByRef ObjNo As Integer = 0)
        Dim PointsPerSection As Integer = 4, Nn As Integer, Ne As Integer, j As Integer

        Nn = 2 * PointsPerSection

        'Element 1 & 2 = webs
        'Element 3 & 4 = flanges
        Ne = 4
        TinyMemory(Nn, Ne)

        For j = 1 To Ne
            TinyEl(j).IJEdge = -1
            TinyEl(j).KLEdge = -1
            TinyEl(j).IKEdge = -1
            TinyEl(j).JLEdge = -1
        Next j

        '  top j section of cell
        '
        TinyLocal(2, 1) = t3i / 2 + off2i
        TinyLocal(2, 2) = t3i / 2 + off2i
        TinyLocal(2, 3) = -t3i / 2 + off2i
        TinyLocal(2, 4) = -t3i / 2 + off2i

        ' q y section of cell
        '
        TinyLocal(2, 5) = t3j / 2 + off2j
        TinyLocal(2, 6) = t3j / 2 + off2j
        TinyLocal(2, 7) = -t3j / 2 + off2j
        TinyLocal(2, 8) = -t3j / 2 + off2j
        '
        ' Y coordinate
        '
        TinyLocal(3, 1) = -t2i / 2 + off3i
        TinyLocal(3, 2) = t2i / 2 + off3i
        TinyLocal(3, 3) = -t2i / 2 + off3i
        TinyLocal(3, 4) = t2i / 2 + off3i
        TinyLocal(3, 5) = -t2j / 2 + off3j
        TinyLocal(3, 6) = t2j / 2 + off3j
        TinyLocal(3, 7) = -t2j / 2 + off3j
        TinyLocal(3, 8) = t2j / 2 + off3j

        For j = 1 To PointsPerSection
            TinyLocal(1, j) = ri
            TinyLocal(1, j + PointsPerSection) = RJ
        Next j

        '  element 1 =  web of top j section in   wy plane
        TinyEl(1).IC = 1
        TinyEl(1).JC = 5
        TinyEl(1).KC = 3
        TinyEl(1).lc = 7
        TinyEl(1).Fcolor = TinyColor
        '  element 2 =  web of top q sectio in   wz plane
        TinyEl(2).IC = 3
        TinyEl(2).JC = 7
        TinyEl(2).KC = 4
        TinyEl(2).lc = 8
        TinyEl(2).Fcolor = TinyColor
        '  elemnet 3 =  flange of top j section in wz plane
        TinyEl(3).IC = 1
        TinyEl(3).JC = 5
        TinyEl(3).KC = 2
        TinyEl(3).lc = 6
        TinyEl(3).Fcolor = TinyColor
        '  element 4 = flange of top q section in  wz plane
        TinyEl(4).IC = 2
        TinyEl(4).JC = 6
        TinyEl(4).KC = 4
        TinyEl(4).lc = 8
        TinyEl(4).Fcolor = TinyColor

        For j = 1 To Ne
            TinyEl(j).elementI = elementI
            TinyEl(j).elementJ = elementJ
        Next
        TinyMake3DView(i, XI, YI, zi, Nn, ws)
        TinyDraw3D(i, Nn, Ne, 0, 0, cSapDataStructures.ac.Guidelines, Tfactor, 1, False, ObjNo, 2, True)
    End Sub
    ''' <summary>
    ''' Outline tube: each ring has the four outer corners 1–4, in Box's order, and four inner
    ''' corners 5–8 moved inward by tf in local 2 and tw in local 3. Elements 1–4 are the outer
    ''' walls and 5–8 the inner walls, in the same pattern. Example with t3 0.4, t2 0.2, tf 0.02, tw
    ''' 0.01: corner 1 is (0.2, −0.1) and corner 5 is (0.18, −0.09).
    ''' </summary>
    Public Shared Sub BoxFull(ws As SAP2000Form.WINDOWSTATEARRAY, ByRef i As Integer, ByRef XI As Double, ByRef YI As Double, ByRef zi As Double, ByRef ri As Double, ByRef RJ As Double, ByRef t3i As Double, ByRef t3j As Double, ByRef t2i As Double, ByRef t2j As Double, ByRef twi As Double, ByRef twj As Double, ByRef tfi As Double, ByRef tfj As Double, ByRef off2i As Double, ByRef off2j As Double, ByRef off3i As Double, ByRef off3j As Double, ByRef Tfactor As Integer, ByRef elementI As Integer, ByRef elementJ As Integer, Optional ByRef ObjNo As Integer = 0)
        Dim PointsPerSection As Integer = 8, Nn As Integer, Ne As Integer, j As Integer

        Nn = 2 * PointsPerSection
        Ne = 8
        TinyMemory(Nn, Ne)

        For j = 1 To Ne
            TinyEl(j).IJEdge = -1
            TinyEl(j).KLEdge = -1
            TinyEl(j).IKEdge = -1
            TinyEl(j).JLEdge = -1
        Next j

        '
        '  X COORDINATE
        '
        '  top j section of cell

        TinyLocal(2, 1) = t3i / 2 + off2i
        TinyLocal(2, 2) = t3i / 2 + off2i
        TinyLocal(2, 3) = -t3i / 2 + off2i
        TinyLocal(2, 4) = -t3i / 2 + off2i
        ' Each inner corner is built from its outer corner, so the walls keep a constant thickness
        ' even when off2/off3 shift the whole section.
        TinyLocal(2, 5) = TinyLocal(2, 1) - tfi
        TinyLocal(2, 6) = TinyLocal(2, 2) - tfi
        TinyLocal(2, 7) = TinyLocal(2, 3) + tfi
        TinyLocal(2, 8) = TinyLocal(2, 4) + tfi

        'top q section of cell
        TinyLocal(2, 9) = t3j / 2 + off2j
        TinyLocal(2, 10) = t3j / 2 + off2j
        TinyLocal(2, 11) = -t3j / 2 + off2j
        TinyLocal(2, 12) = -t3j / 2 + off2j
        TinyLocal(2, 13) = TinyLocal(2, 9) - tfj
        TinyLocal(2, 14) = TinyLocal(2, 10) - tfj
        TinyLocal(2, 15) = TinyLocal(2, 11) + tfj
        TinyLocal(2, 16) = TinyLocal(2, 12) + tfj

        '
        '  Y COORDINATE
        '
        '
        '  top j section of cell
        TinyLocal(3, 1) = -t2i / 2 + off3i
        TinyLocal(3, 2) = t2i / 2 + off3i
        TinyLocal(3, 3) = -t2i / 2 + off3i
        TinyLocal(3, 4) = t2i / 2 + off3i
        TinyLocal(3, 5) = TinyLocal(3, 1) + twi
        TinyLocal(3, 6) = TinyLocal(3, 2) - twi
        TinyLocal(3, 7) = TinyLocal(3, 3) + twi
        TinyLocal(3, 8) = TinyLocal(3, 4) - twi

        '  top q section of cell
        TinyLocal(3, 9) = -t2j / 2 + off3j
        TinyLocal(3, 10) = t2j / 2 + off3j
        TinyLocal(3, 11) = -t2j / 2 + off3j
        TinyLocal(3, 12) = t2j / 2 + off3j
        TinyLocal(3, 13) = TinyLocal(3, 9) + twj
        TinyLocal(3, 14) = TinyLocal(3, 10) - twj
        TinyLocal(3, 15) = TinyLocal(3, 11) + twj
        TinyLocal(3, 16) = TinyLocal(3, 12) - twj

        For j = 1 To PointsPerSection
            TinyLocal(1, j) = ri
            TinyLocal(1, j + PointsPerSection) = RJ
        Next j
        '
        '  element 1 =  web of top j section in the X-Y plane
        TinyEl(1).IC = 1
        TinyEl(1).JC = 9
        TinyEl(1).KC = 3
        TinyEl(1).lc = 11
        TinyEl(1).Fcolor = TinyColor

        '  element 2 =  web of top q section in the X-Y plane
        TinyEl(2).IC = 3
        TinyEl(2).JC = 11
        TinyEl(2).KC = 4
        TinyEl(2).lc = 12
        TinyEl(2).Fcolor = TinyColor

        '  elemnet 3 =  flange of top j section in X-Y plane
        TinyEl(3).IC = 1
        TinyEl(3).JC = 9
        TinyEl(3).KC = 2
        TinyEl(3).lc = 10
        TinyEl(3).Fcolor = TinyColor

        '  element 4 = flange of top q section in X-Y plane
        TinyEl(4).IC = 2
        TinyEl(4).JC = 10
        TinyEl(4).KC = 4
        TinyEl(4).lc = 12
        TinyEl(4).Fcolor = TinyColor

        '  element 5  = web of bottom j section in X-Y plane
        TinyEl(5).IC = 5
        TinyEl(5).JC = 13
        TinyEl(5).KC = 7
        TinyEl(5).lc = 15
        TinyEl(5).Fcolor = TinyColor

        '  element 6  = web of bottom j section in X-Y plane
        TinyEl(6).IC = 7
        TinyEl(6).JC = 15
        TinyEl(6).KC = 8
        TinyEl(6).lc = 16
        TinyEl(6).Fcolor = TinyColor

        '  elemnet 7 =  flange of bottom j section in X-Y plane
        TinyEl(7).IC = 5
        TinyEl(7).JC = 13
        TinyEl(7).KC = 6
        TinyEl(7).lc = 14
        TinyEl(7).Fcolor = TinyColor

        '  element 8 = flange of bottom q section in X-Y plane
        TinyEl(8).IC = 6
        TinyEl(8).JC = 14
        TinyEl(8).KC = 8
        TinyEl(8).lc = 16
        TinyEl(8).Fcolor = TinyColor


        For j = 1 To Ne
            TinyEl(j).elementI = elementI
            TinyEl(j).elementJ = elementJ
        Next

        TinyMake3DView(i, XI, YI, zi, Nn, ws)
        TinyDraw3D(i, Nn, Ne, 0, 0, cSapDataStructures.ac.Guidelines, Tfactor, 1, False, ObjNo, 2, False)
    End Sub
    ''' <summary>
    ''' Draws a solid round bar as a closed cylinder. Node 1 is the centre of the i end and node 2
    ''' the centre of the j end; nodes 3–14 and 15–26 are the two rims at 30° steps. Elements 1–12
    ''' are the side facets, 13–24 a fan of triangles from node 1 over the i-end rim, and 25–36 the
    ''' same fan from node 2 at the j end.
    ''' </summary>
    Public Shared Sub Circl(ws As SAP2000Form.WINDOWSTATEARRAY, ByRef i As Integer, ByRef XI As Double, ByRef YI As Double, ByRef zi As Double, ByRef ri As Double, ByRef RJ As Double, ByRef t3i As Double, ByRef t3j As Double, ByRef off2i As Double, ByRef off2j As Double, ByRef off3i As Double, ByRef off3j As Double, ByRef Tfactor As Integer, ByRef elementI As Integer, ByRef elementJ As Integer, ByRef bFill3DDataOnly As Boolean, Optional ByRef ObjNo As Integer = 0)
        Dim j As Integer
        Dim phi As Double
        Dim PointsPerSection As Integer = 12, Nn As Integer, Ne As Integer, k As Integer, t As Double
        ' Two extra nodes for the cap centres are added to the 24 rim nodes, giving 26.
        Nn = 2 * PointsPerSection + 2
        Ne = PointsPerSection * 3
        phi = 2 * System.Math.PI / PointsPerSection

        TinyMemory(Nn, Ne)


        For k = 1 To Ne
            TinyEl(k).IJEdge = 0
            TinyEl(k).KLEdge = 0
            TinyEl(k).IKEdge = -1
            TinyEl(k).JLEdge = -1
        Next


        '
        ' X coordinate
        '
        TinyLocal(1, 1) = ri
        ' The two centres carry only the cardinal shift, so they lie on the shifted axis line at
        ' ri and RJ.
        TinyLocal(1, 2) = RJ
        TinyLocal(2, 1) = off2i
        TinyLocal(2, 2) = off2j
        TinyLocal(3, 1) = off3i
        TinyLocal(3, 2) = off3j
        k = 2
        For j = 3 To PointsPerSection + 2
            t = (j - 3) * phi
            TinyLocal(2, j) = (0.5 * t3i) * System.Math.Cos(t) + off2i
            TinyLocal(3, j) = (0.5 * t3i) * System.Math.Sin(t) + off3i
            TinyLocal(2, j + PointsPerSection) = (0.5 * t3j) * System.Math.Cos(t) + off2j
            TinyLocal(3, j + PointsPerSection) = (0.5 * t3j) * System.Math.Sin(t) + off3j
        Next

        For j = 3 To PointsPerSection + 2
            TinyLocal(1, j) = ri
            TinyLocal(1, j + PointsPerSection) = RJ
        Next

        ' Side facets index the rims from node 3 because nodes 1 and 2 are the centres. Facet 12
        ' wraps KC to node 3 and lc to node 15.
        For j = 1 To PointsPerSection
            TinyEl(j).IC = j + 2
            TinyEl(j).JC = j + PointsPerSection + 2
            TinyEl(j).KC = j + 1 + 2
            TinyEl(j).lc = j + PointsPerSection + 1 + 2
            If j = PointsPerSection Then
                TinyEl(j).KC = 3
                TinyEl(j).lc = 1 + PointsPerSection + 2
            End If
            TinyEl(j).Fcolor = TinyColor
        Next

        ' Cap triangles repeat the centre node in KC and lc. IJ is the rim chord, and IK and JL
        ' run to the centre; with the flags set here and the 0 set above, all four flags are 0.
        k = PointsPerSection
        For j = 1 To PointsPerSection
            k = k + 1
            TinyEl(k).IC = j + 2
            TinyEl(k).JC = j + 1 + 2
            If j = PointsPerSection Then TinyEl(k).JC = 3
            TinyEl(k).KC = 1
            TinyEl(k).lc = 1
            TinyEl(k).IKEdge = 0
            TinyEl(k).JLEdge = 0
            TinyEl(k).Fcolor = TinyColor
        Next
        ' The j-end fan starts at element 25 and uses rim nodes 15–26 around centre node 2; its
        ' last triangle closes back to node 15.
        k = PointsPerSection + PointsPerSection
        For j = 1 To PointsPerSection
            k = k + 1
            TinyEl(k).IC = j + PointsPerSection + 2
            TinyEl(k).JC = j + 1 + PointsPerSection + 2
            If j = PointsPerSection Then TinyEl(k).JC = 1 + PointsPerSection + 2
            TinyEl(k).KC = 2
            TinyEl(k).lc = 2
            TinyEl(k).IKEdge = 0
            TinyEl(k).JLEdge = 0
            TinyEl(k).Fcolor = TinyColor
        Next

        For j = 1 To Ne
            TinyEl(j).elementI = elementI
            TinyEl(j).elementJ = elementJ
        Next j
        TinyMake3DView(i, XI, YI, zi, Nn, ws)
        TinyDraw3D(i, Nn, Ne, -1, 0, cSapDataStructures.ac.Guidelines, Tfactor, 1, False, ObjNo, 2, True)
    End Sub
    ''' <summary>
    ''' Reallocates the shared mesh buffers for nn nodes and Ne elements. ReDim without Preserve
    ''' replaces the previous mesh, so a builder must call this before writing, and any entry it
    ''' does not set keeps the default value. The arrays are 0-based but every caller uses indices
    ''' from 1.
    ''' </summary>
    Public Shared Sub TinyMemory(ByRef nn As Integer, ByRef Ne As Integer)
        Dim i As Integer

        On Error GoTo L0

        ' Each node's Value array holds slots 0..6, so FillTinySolid can keep one contour value
        ' per face in slots 1..6.
        ReDim TinyNo(nn)
        For i = 0 To nn
            ReDim TinyNo(i).Value(6)
        Next i

        ReDim TinyEl(Ne)
        ReDim TinyOrder(Ne)
        ' TinyLocal is (0..3, 0..nn); the builders write rows 1–3 and columns 1..nn.
        ReDim TinyLocal(3, nn)
        Exit Sub
L0:
        Resume
    End Sub
    Private Shared Sub IorWFFull(ws As SAP2000Form.WINDOWSTATEARRAY, ByRef i As Integer, ByRef XI As Double, ByRef YI As Double, ByRef zi As Double, ByRef ri As Double, ByRef RJ As Double, ByRef t3i As Double, ByRef t3j As Double, ByRef t2i As Double, ByRef t2j As Double, ByRef twi As Double, ByRef twj As Double, ByRef tfi As Double, ByRef tfj As Double, ByRef tfbi As Double, ByRef tfbj As Double, ByRef off2i As Double, ByRef off2j As Double, ByRef off3i As Double, ByRef off3j As Double, ByRef t2bi As Double, ByRef t2bj As Double, ByRef Tfactor As Integer, ByRef elementI As Integer, ByRef elementJ As Integer, Optional ByRef ObjNo As Integer = 0)
        Dim j As Integer
        Dim PointsPerSection As Integer = 12, Nn As Integer, Ne As Integer

        Nn = 2 * PointsPerSection
        Ne = 18
        TinyMemory(Nn, Ne)

        TinyLocal(2, 1) = t3i / 2 + off2i
        TinyLocal(2, 2) = t3i / 2 + off2i
        TinyLocal(2, 3) = t3i / 2 - tfi + off2i
        TinyLocal(2, 4) = t3i / 2 - tfi + off2i
        TinyLocal(2, 5) = -t3i / 2 + tfbi + off2i
        TinyLocal(2, 6) = -t3i / 2 + tfbi + off2i
        TinyLocal(2, 7) = -t3i / 2 + off2i
        TinyLocal(2, 8) = -t3i / 2 + off2i
        TinyLocal(2, 9) = -t3i / 2 + tfbi + off2i
        TinyLocal(2, 10) = -t3i / 2 + tfbi + off2i
        TinyLocal(2, 11) = t3i / 2 - tfi + off2i
        TinyLocal(2, 12) = t3i / 2 - tfi + off2i

        TinyLocal(2, 13) = t3j / 2 + off2j
        TinyLocal(2, 14) = t3j / 2 + off2j
        TinyLocal(2, 15) = t3j / 2 - tfj + off2j
        TinyLocal(2, 16) = t3j / 2 - tfj + off2j
        TinyLocal(2, 17) = -t3j / 2 + tfbj + off2j
        TinyLocal(2, 18) = -t3j / 2 + tfbj + off2j
        TinyLocal(2, 19) = -t3j / 2 + off2j
        TinyLocal(2, 20) = -t3j / 2 + off2j
        TinyLocal(2, 21) = -t3j / 2 + tfbj + off2j
        TinyLocal(2, 22) = -t3j / 2 + tfbj + off2j
        TinyLocal(2, 23) = t3j / 2 - tfj + off2j
        TinyLocal(2, 24) = t3j / 2 - tfj + off2j
        'Y
        TinyLocal(3, 1) = -t2i / 2 + off3i
        TinyLocal(3, 2) = t2i / 2 + off3i
        TinyLocal(3, 3) = t2i / 2 + off3i
        TinyLocal(3, 4) = twi / 2 + off3i
        TinyLocal(3, 5) = twi / 2 + off3i
        TinyLocal(3, 6) = t2bi / 2 + off3i
        TinyLocal(3, 7) = t2bi / 2 + off3i
        TinyLocal(3, 8) = -t2bi / 2 + off3i
        TinyLocal(3, 9) = -t2bi / 2 + off3i
        TinyLocal(3, 10) = -twi / 2 + off3i
        TinyLocal(3, 11) = -twi / 2 + off3i
        TinyLocal(3, 12) = -t2i / 2 + off3i

        TinyLocal(3, 13) = -t2j / 2 + off3j
        TinyLocal(3, 14) = t2j / 2 + off3j
        TinyLocal(3, 15) = t2j / 2 + off3j
        TinyLocal(3, 16) = twj / 2 + off3j
        TinyLocal(3, 17) = twj / 2 + off3j
        TinyLocal(3, 18) = t2bj / 2 + off3j
        TinyLocal(3, 19) = t2bj / 2 + off3j
        TinyLocal(3, 20) = -t2bj / 2 + off3j
        TinyLocal(3, 21) = -t2bj / 2 + off3j
        TinyLocal(3, 22) = -twj / 2 + off3j
        TinyLocal(3, 23) = -twj / 2 + off3j
        TinyLocal(3, 24) = -t2j / 2 + off3j

        For j = 1 To PointsPerSection
            TinyLocal(1, j) = ri
            TinyLocal(1, j + PointsPerSection) = RJ
        Next j

        '                 3---------2
        '                 |         |
        '                 \        1            Element 1-2 flange of I
        '                  \       6
        '    4             11      |             Element 2-3 flange of I
        '    | \           10\    /           Element 3-4 flange of I
        '    |  \            |  /
        '    5   \           7 5
        '         \          |/
        '          12--------9
        '
        '
        '            --------7
        '            |      /|
        '             \      |
        '              \     6
        '             1|     |\
        '              \     5 8\
        '               4-------3
        '
        '
        '                        \6-11  \
        '    cross section view  /7-10  \
        '                      4   9 2  \
        '                      3   8 1   \

        ' Element 1-2 flange
        TinyEl(1).IC = 1
        TinyEl(1).JC = 12
        TinyEl(1).KC = 2
        TinyEl(1).lc = 3
        TinyEl(1).Fcolor = TinyColor
        ' Element 2-3 waB
        TinyEl(2).IC = 11
        TinyEl(2).JC = 10
        TinyEl(2).KC = 4
        TinyEl(2).lc = 5
        TinyEl(2).Fcolor = TinyColor
        ' Element 3-4 flange
        TinyEl(3).IC = 9
        TinyEl(3).JC = 8
        TinyEl(3).KC = 6
        TinyEl(3).lc = 7
        TinyEl(3).Fcolor = TinyColor
        ' Element 1-2 flange
        TinyEl(4).IC = 13
        TinyEl(4).JC = 24
        TinyEl(4).KC = 14
        TinyEl(4).lc = 15
        TinyEl(4).Fcolor = TinyColor
        ' Element 2-3 waB
        TinyEl(5).IC = 23
        TinyEl(5).JC = 22
        TinyEl(5).KC = 16
        TinyEl(5).lc = 17
        TinyEl(5).Fcolor = TinyColor
        ' Element 3-4 flange
        TinyEl(6).IC = 21
        TinyEl(6).JC = 20
        TinyEl(6).KC = 18
        TinyEl(6).lc = 19
        TinyEl(6).Fcolor = TinyColor

        Dim k1 As Integer
        Dim k2 As Integer
        ' Here IC and JC are neighbours on the i ring and KC/lc are their j-end partners, the
        ' reverse of the strip builders' pattern. k2 wraps from 13 to 1 so the last side face
        ' closes the outline.
        For j = 1 To 12
            k1 = j
            k2 = j + 1
            If k2 > 12 Then k2 = 1
            TinyEl(j + 6).IC = k1
            TinyEl(j + 6).JC = k2
            TinyEl(j + 6).KC = k1 + 12
            TinyEl(j + 6).lc = k2 + 12
            TinyEl(j + 6).JLEdge = -1
            TinyEl(j + 6).KLEdge = -1
            TinyEl(j + 6).Fcolor = TinyColor
        Next

        TinyMake3DView(i, XI, YI, zi, Nn, ws)
        TinyDraw3D(i, Nn, Ne, 0, 0, cSapDataStructures.ac.Guidelines, Tfactor, 1, False, ObjNo, 2, False)
    End Sub
    ''' <summary>
    ''' Draws an angle as two strips through three ring points: 1 at (+t3/2, −t2/2), 2 at the heel
    ''' (−t3/2, −t2/2) and 3 at (−t3/2, +t2/2). Strip 1 is the vertical leg and strip 2 the
    ''' horizontal one. With the widths negated by ExtrudeLineObject, the vertical leg moves to the
    ''' +3 side.
    ''' </summary>
    Public Shared Sub Lsect(ws As SAP2000Form.WINDOWSTATEARRAY, ByRef i As Integer, ByRef XI As Double, ByRef YI As Double, ByRef zi As Double, ByRef ri As Double, ByRef RJ As Double, ByRef t3i As Double, ByRef t3j As Double, ByRef t2i As Double, ByRef t2j As Double, ByRef off2i As Double, ByRef off2j As Double, ByRef off3i As Double, ByRef off3j As Double, ByRef Tfactor As Integer, ByRef elementI As Integer, ByRef elementJ As Integer, Optional ByRef ObjNo As Integer = 0)
        Dim PointsPerSection As Integer = 3, Nn As Integer, Ne As Integer, j As Integer

        Nn = 2 * PointsPerSection
        Ne = 2
        TinyMemory(Nn, Ne)

        For j = 1 To Ne
            TinyEl(j).IJEdge = -1
            TinyEl(j).KLEdge = -1
            TinyEl(j).IKEdge = -1
            TinyEl(j).JLEdge = -1
        Next j

        '
        'X coordinate
        '
        TinyLocal(2, 1) = t3i / 2 + off2i
        TinyLocal(2, 2) = -t3i / 2 + off2i
        TinyLocal(2, 3) = -t3i / 2 + off2i
        TinyLocal(2, 4) = t3j / 2 + off2j
        TinyLocal(2, 5) = -t3j / 2 + off2j
        TinyLocal(2, 6) = -t3j / 2 + off2j
        '
        'Y coordinate
        '
        TinyLocal(3, 1) = -t2i / 2 + off3i
        TinyLocal(3, 2) = -t2i / 2 + off3i
        TinyLocal(3, 3) = t2i / 2 + off3i
        TinyLocal(3, 4) = -t2j / 2 + off3j
        TinyLocal(3, 5) = -t2j / 2 + off3j
        TinyLocal(3, 6) = t2j / 2 + off3j

        For j = 1 To PointsPerSection
            TinyLocal(1, j) = ri
            TinyLocal(1, j + PointsPerSection) = RJ
        Next j


        '         \2
        '     1|   \
        '       \ 3 \
        '        4  \
        '             \5


        ' element 1   web
        TinyEl(1).IC = 1
        TinyEl(1).JC = 4
        TinyEl(1).KC = 2
        TinyEl(1).lc = 5
        TinyEl(1).Fcolor = TinyColor
        ' Element 2    flange
        TinyEl(2).IC = 2
        TinyEl(2).JC = 5
        TinyEl(2).KC = 3
        TinyEl(2).lc = 6
        TinyEl(2).Fcolor = TinyColor

        For j = 1 To Ne
            TinyEl(j).elementI = elementI
            TinyEl(j).elementJ = elementJ
        Next

        TinyMake3DView(i, XI, YI, zi, Nn, ws)
        TinyDraw3D(i, Nn, Ne, 0, 0, cSapDataStructures.ac.Guidelines, Tfactor, 1, False, ObjNo, 2, True)
    End Sub
    ''' <summary>
    ''' Draws a channel as three strips over the four corners that Box uses. Strip 1 is the +2
    ''' flange (1 to 2), strip 2 the web along the −t2/2 side (1 to 3), and strip 3 the −2 flange (3
    ''' to 4). When ExtrudeLineObject negates t2, the web moves to the +t2/2 side.
    ''' </summary>
    Public Shared Sub CSect(ws As SAP2000Form.WINDOWSTATEARRAY, ByRef i As Integer, ByRef XI As Double, ByRef YI As Double, ByRef zi As Double, ByRef ri As Double, ByRef RJ As Double, ByRef t3i As Double, ByRef t3j As Double, ByRef t2i As Double, ByRef t2j As Double, ByRef off2i As Double, ByRef off2j As Double, ByRef off3i As Double, ByRef off3j As Double, ByRef Tfactor As Integer, ByRef elementI As Integer, ByRef elementJ As Integer, Optional ByRef ObjNo As Integer = 0)
        Dim j As Integer
        Dim PointsPerSection As Integer = 4, Nn As Integer, Ne As Integer

        Nn = 2 * PointsPerSection
        Ne = 3
        TinyMemory(Nn, Ne)

        For j = 1 To Ne
            TinyEl(j).IJEdge = -1
            TinyEl(j).KLEdge = -1
            TinyEl(j).IKEdge = -1
            TinyEl(j).JLEdge = -1
        Next j

        '---   \    number 4 is web   number 5and 3 are flange
        '     | |
        '     >|/
        '     | |
        '------   \

        'X coordinate
        TinyLocal(2, 1) = t3i / 2 + off2i
        TinyLocal(2, 2) = t3i / 2 + off2i
        TinyLocal(2, 3) = -t3i / 2 + off2i
        TinyLocal(2, 4) = -t3i / 2 + off2i

        TinyLocal(2, 5) = t3j / 2 + off2j
        TinyLocal(2, 6) = t3j / 2 + off2j
        TinyLocal(2, 7) = -t3j / 2 + off2j
        TinyLocal(2, 8) = -t3j / 2 + off2j
        '  Y coordinate
        '
        TinyLocal(3, 1) = -t2i / 2 + off3i
        TinyLocal(3, 2) = t2i / 2 + off3i
        TinyLocal(3, 3) = -t2i / 2 + off3i
        TinyLocal(3, 4) = t2i / 2 + off3i
        TinyLocal(3, 5) = -t2j / 2 + off3j
        TinyLocal(3, 6) = t2j / 2 + off3j
        TinyLocal(3, 7) = -t2j / 2 + off3j
        TinyLocal(3, 8) = t2j / 2 + off3j

        For j = 1 To PointsPerSection
            TinyLocal(1, j) = ri
            TinyLocal(1, j + PointsPerSection) = RJ
        Next j

        'element 1 = flange felement 2 is web element 3 is flange
        TinyEl(1).IC = 1
        TinyEl(1).JC = 5
        TinyEl(1).KC = 2
        TinyEl(1).lc = 6
        TinyEl(1).Fcolor = TinyColor
        'end Element 1
        TinyEl(2).IC = 1
        TinyEl(2).JC = 5
        TinyEl(2).KC = 3
        TinyEl(2).lc = 7
        TinyEl(2).Fcolor = TinyColor
        'end element 2
        TinyEl(3).IC = 3
        TinyEl(3).JC = 7
        TinyEl(3).KC = 4
        TinyEl(3).lc = 8
        TinyEl(3).Fcolor = TinyColor
        ' end of element 3
        For j = 1 To Ne
            TinyEl(j).elementI = elementI
            TinyEl(j).elementJ = elementJ
        Next

        TinyMake3DView(i, XI, YI, zi, Nn, ws)
        TinyDraw3D(i, Nn, Ne, 0, 0, cSapDataStructures.ac.Guidelines, Tfactor, 1, False, ObjNo, 2, True)
    End Sub
    ''' <summary>
    ''' Outline channel: a closed eight-point outline per ring, with flanges tf deep and a web tw
    ''' thick on the −t2/2 side; negated t2 and tw put the web on the +t2/2 side. Example with t3
    ''' 0.3, t2 0.1, tf 0.01, tw 0.006: (0.15,−0.05), (0.15,0.05), (0.14,0.05), (0.14,−0.044),
    ''' (−0.14,−0.044), (−0.14,0.05), (−0.15,0.05), (−0.15,−0.05).
    ''' </summary>
    Public Shared Sub CSectFull(ws As SAP2000Form.WINDOWSTATEARRAY, ByRef i As Integer, ByRef XI As Double, ByRef YI As Double, ByRef zi As Double, ByRef ri As Double, ByRef RJ As Double, ByRef t3i As Double, ByRef t3j As Double, ByRef t2i As Double, ByRef t2j As Double, ByRef twi As Double, ByRef twj As Double, ByRef tfi As Double, ByRef tfj As Double, ByRef off2i As Double, ByRef off2j As Double, ByRef off3i As Double, ByRef off3j As Double, ByRef Tfactor As Integer, ByRef elementI As Integer, ByRef elementJ As Integer, ByRef ObjNo As Integer)
        Dim PointsPerSection As Integer = 8, Nn As Integer, Ne As Integer, j As Integer

        Nn = 2 * PointsPerSection
        Ne = 8
        TinyMemory(Nn, Ne)

        'X coordinate
        TinyLocal(2, 1) = t3i / 2 + off2i
        TinyLocal(2, 2) = t3i / 2 + off2i
        TinyLocal(2, 3) = t3i / 2 - tfi + off2i
        TinyLocal(2, 4) = t3i / 2 - tfi + off2i

        TinyLocal(2, 5) = -t3i / 2 + tfi + off2i
        TinyLocal(2, 6) = -t3i / 2 + tfi + off2i
        TinyLocal(2, 7) = -t3i / 2 + off2i
        TinyLocal(2, 8) = -t3i / 2 + off2i

        TinyLocal(2, 9) = t3j / 2 + off2j
        TinyLocal(2, 10) = t3j / 2 + off2j
        TinyLocal(2, 11) = t3j / 2 - tfj + off2j
        TinyLocal(2, 12) = t3j / 2 - tfj + off2j

        TinyLocal(2, 13) = -t3j / 2 + tfj + off2j
        TinyLocal(2, 14) = -t3j / 2 + tfj + off2j
        TinyLocal(2, 15) = -t3j / 2 + off2j
        TinyLocal(2, 16) = -t3j / 2 + off2j
        '  Y coordinate
        '
        TinyLocal(3, 1) = -t2i / 2 + off3i
        TinyLocal(3, 2) = t2i / 2 + off3i
        TinyLocal(3, 3) = t2i / 2 + off3i
        TinyLocal(3, 4) = -t2i / 2 + twi + off3i
        TinyLocal(3, 5) = -t2i / 2 + twi + off3i

        TinyLocal(3, 6) = t2i / 2 + off3i
        TinyLocal(3, 7) = t2i / 2 + off3i
        TinyLocal(3, 8) = -t2i / 2 + off3i
        TinyLocal(3, 9) = -t2j / 2 + off3j
        TinyLocal(3, 10) = t2j / 2 + off3j
        TinyLocal(3, 11) = t2j / 2 + off3j
        TinyLocal(3, 12) = -t2j / 2 + twj + off3j
        TinyLocal(3, 13) = -t2j / 2 + twj + off3j

        TinyLocal(3, 14) = t2j / 2 + off3j
        TinyLocal(3, 15) = t2j / 2 + off3j
        TinyLocal(3, 16) = -t2j / 2 + off3j

        For j = 1 To PointsPerSection
            TinyLocal(1, j) = ri
            TinyLocal(1, j + PointsPerSection) = RJ
        Next j

        TinyMake3DView(i, XI, YI, zi, Nn, ws)
        TinyDraw3D(i, Nn, Ne, 0, 0, cSapDataStructures.ac.Guidelines, Tfactor, 1, False, ObjNo, 2, False)
    End Sub
    ''' <summary>
    ''' Draws a closed rectangular block: Box's four walls plus both end caps, six quads in all.
    ''' Element 6 is the i-end face over corners 3, 1, 4, 2 and element 3 the j-end face over 7, 5,
    ''' 8, 6. Each ring takes its own t3/t2, so ExtrudeLineObject also uses this as the tapered
    ''' fallback for spans whose end sections differ. RefineOrder -1 is passed to the draw call, as
    ''' in Circl.
    ''' </summary>
    Public Shared Sub RECT(ws As SAP2000Form.WINDOWSTATEARRAY, ByRef i As Integer, ByRef XI As Double, ByRef YI As Double, ByRef zi As Double, ByRef ri As Double, ByRef RJ As Double, ByRef t3i As Double, ByRef t3j As Double, ByRef t2i As Double, ByRef t2j As Double, ByRef off2i As Double, ByRef off2j As Double, ByRef off3i As Double, ByRef off3j As Double, ByRef Tfactor As Integer, ByRef elementI As Integer, ByRef elementJ As Integer, ByRef bFill3DDataOnly As Boolean, Optional ByRef ObjNo As Integer = 0)
        Dim j As Integer
        Dim PointsPerSection As Integer = 4, Nn As Integer, Ne As Integer

        Nn = 2 * PointsPerSection
        Ne = 6
        TinyMemory(Nn, Ne)
        For j = 1 To Ne
            TinyEl(j).IJEdge = -1
            TinyEl(j).KLEdge = -1
            TinyEl(j).IKEdge = -1
            TinyEl(j).JLEdge = -1
        Next j

        '
        ' X coordinate
        '
        TinyLocal(2, 1) = t3i / 2 + off2i
        TinyLocal(2, 2) = t3i / 2 + off2i
        TinyLocal(2, 3) = -t3i / 2 + off2i
        TinyLocal(2, 4) = -t3i / 2 + off2i

        TinyLocal(2, 5) = t3j / 2 + off2j
        TinyLocal(2, 6) = t3j / 2 + off2j
        TinyLocal(2, 7) = -t3j / 2 + off2j
        TinyLocal(2, 8) = -t3j / 2 + off2j

        'Y coordinate
        TinyLocal(3, 1) = -t2i / 2 + off3i
        TinyLocal(3, 2) = t2i / 2 + off3i
        TinyLocal(3, 3) = -t2i / 2 + off3i
        TinyLocal(3, 4) = t2i / 2 + off3i

        TinyLocal(3, 5) = -t2j / 2 + off3j
        TinyLocal(3, 6) = t2j / 2 + off3j
        TinyLocal(3, 7) = -t2j / 2 + off3j
        TinyLocal(3, 8) = t2j / 2 + off3j

        For j = 1 To PointsPerSection
            TinyLocal(1, j) = ri
            TinyLocal(1, j + PointsPerSection) = RJ
        Next j

        ' element 1 flange
        TinyEl(1).IC = 1
        TinyEl(1).JC = 5
        TinyEl(1).KC = 3
        TinyEl(1).lc = 7
        TinyEl(1).Fcolor = TinyColor
        ' element 2 flange
        TinyEl(2).IC = 3
        TinyEl(2).JC = 7
        TinyEl(2).KC = 4
        TinyEl(2).lc = 8
        TinyEl(2).Fcolor = TinyColor
        ' element 3 flange
        TinyEl(3).IC = 7
        TinyEl(3).JC = 5
        TinyEl(3).KC = 8
        TinyEl(3).lc = 6
        TinyEl(3).Fcolor = TinyColor
        ' elemnet 4 = web
        TinyEl(4).IC = 1
        TinyEl(4).JC = 5
        TinyEl(4).KC = 2
        TinyEl(4).lc = 6
        TinyEl(4).Fcolor = TinyColor
        ' element 5 = web
        TinyEl(5).IC = 2
        TinyEl(5).JC = 6
        TinyEl(5).KC = 4
        TinyEl(5).lc = 8
        TinyEl(5).Fcolor = TinyColor
        ' element 6  flange
        TinyEl(6).IC = 3
        TinyEl(6).JC = 1
        TinyEl(6).KC = 4
        TinyEl(6).lc = 2
        TinyEl(6).Fcolor = TinyColor

        For j = 1 To Ne
            TinyEl(j).elementI = elementI
            TinyEl(j).elementJ = elementJ
        Next

        TinyMake3DView(i, XI, YI, zi, Nn, ws)
        TinyDraw3D(i, Nn, Ne, -1, 0, cSapDataStructures.ac.Guidelines, Tfactor, 1, False, ObjNo, 2, True)

    End Sub
    ''' <summary>
    ''' Turns each node's local coordinates into global ones and projects them for window i. Global
    ''' = end point + local1·column 1 + local2·column 2 + local3·column 3 of the direction-cosine
    ''' matrix. Example with an identity matrix and end point (5,0,0): local (2, 0.1, −0.05) becomes
    ''' (7, 0.1, −0.05). SetProjectedCoor then fills X3D, Y3D and z for the node.
    ''' </summary>
    Private Shared Sub TinyMake3DView(ByRef i As Integer, ByRef XI As Double, ByRef YI As Double, ByRef zi As Double, ByRef NumberTinyNo As Integer, ws As SAP2000Form.WINDOWSTATEARRAY)
        Dim temp As Double
        Dim j As Integer
        Dim cf As ChildForm

        If UseDifferentDC Then

            ' NumberTinyNo / 2 splits the nodes into the i ring and the j ring. Every builder
            ' except Circl lays its rings out as two consecutive halves.
            For j = 1 To NumberTinyNo / 2
                TinyNo(j).xc = XI + firstenddc(1, 1) * TinyLocal(1, j) + firstenddc(1, 2) * TinyLocal(2, j) + firstenddc(1, 3) * TinyLocal(3, j)
                TinyNo(j).yc = YI + firstenddc(2, 1) * TinyLocal(1, j) + firstenddc(2, 2) * TinyLocal(2, j) + firstenddc(2, 3) * TinyLocal(3, j)
                TinyNo(j).zc = zi + firstenddc(3, 1) * TinyLocal(1, j) + firstenddc(3, 2) * TinyLocal(2, j) + firstenddc(3, 3) * TinyLocal(3, j)
                c2D.SetProjectedCoor(i, TinyNo(j).xc, TinyNo(j).yc, TinyNo(j).zc, TinyNo(j).X3D, TinyNo(j).Y3D, TinyNo(j).z, temp, ws)
            Next

            ' The second half is placed about SecondXJ/SecondYJ/SecondZj instead of the passed end
            ' point, using SecondEndDC.
            For j = NumberTinyNo / 2 + 1 To NumberTinyNo
                TinyNo(j).xc = SecondXJ + SecondEndDC(1, 1) * TinyLocal(1, j) + SecondEndDC(1, 2) * TinyLocal(2, j) + SecondEndDC(1, 3) * TinyLocal(3, j)
                TinyNo(j).yc = SecondYJ + SecondEndDC(2, 1) * TinyLocal(1, j) + SecondEndDC(2, 2) * TinyLocal(2, j) + SecondEndDC(2, 3) * TinyLocal(3, j)
                TinyNo(j).zc = SecondZj + SecondEndDC(3, 1) * TinyLocal(1, j) + SecondEndDC(3, 2) * TinyLocal(2, j) + SecondEndDC(3, 3) * TinyLocal(3, j)
                c2D.SetProjectedCoor(i, TinyNo(j).xc, TinyNo(j).yc, TinyNo(j).zc, TinyNo(j).X3D, TinyNo(j).Y3D, TinyNo(j).z, temp, ws)
            Next
        Else
            For j = 1 To NumberTinyNo
                TinyNo(j).xc = XI + xGlobal.ElementDC(1, 1) * TinyLocal(1, j) + xGlobal.ElementDC(1, 2) * TinyLocal(2, j) + xGlobal.ElementDC(1, 3) * TinyLocal(3, j)
                TinyNo(j).yc = YI + xGlobal.ElementDC(2, 1) * TinyLocal(1, j) + xGlobal.ElementDC(2, 2) * TinyLocal(2, j) + xGlobal.ElementDC(2, 3) * TinyLocal(3, j)
                TinyNo(j).zc = zi + xGlobal.ElementDC(3, 1) * TinyLocal(1, j) + xGlobal.ElementDC(3, 2) * TinyLocal(2, j) + xGlobal.ElementDC(3, 3) * TinyLocal(3, j)
                ' When the child form's CurrentGraphics is 1 and Orthoview is 0, projection is
                ' skipped for the node; its global coordinates are still set.
                cf = xMdi.GetChildForm(i)
                If cf.CurrentGraphics = 1 And ws.Display.Orthoview = 0 Then Continue For
                c2D.SetProjectedCoor(i, TinyNo(j).xc, TinyNo(j).yc, TinyNo(j).zc, TinyNo(j).X3D, TinyNo(j).Y3D, TinyNo(j).z, temp, ws)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Writes the normal of element fb into cDraw.PlaneNormal as the cross product of edge IC→JC
    ''' and edge JC→lc, in global coordinates. The work vectors are Static and reused between calls.
    ''' TinyNo and TinyEl must already hold the current mesh.
    ''' </summary>
    Public Shared Sub PlaneDir(ByRef fb As Integer)
        Static otgDirecttmp(3) As Double
        Static ObzNtmp(3) As Double
        Dim IsInPlane As Integer

        otgDirecttmp(1) = TinyNo(TinyEl(fb).JC).xc - TinyNo(TinyEl(fb).IC).xc
        otgDirecttmp(2) = TinyNo(TinyEl(fb).JC).yc - TinyNo(TinyEl(fb).IC).yc
        otgDirecttmp(3) = TinyNo(TinyEl(fb).JC).zc - TinyNo(TinyEl(fb).IC).zc
        ObzNtmp(1) = TinyNo(TinyEl(fb).lc).xc - TinyNo(TinyEl(fb).JC).xc
        ObzNtmp(2) = TinyNo(TinyEl(fb).lc).yc - TinyNo(TinyEl(fb).JC).yc
        ObzNtmp(3) = TinyNo(TinyEl(fb).lc).zc - TinyNo(TinyEl(fb).JC).zc
        IsInPlane = xMath.CrossProduct(otgDirecttmp, ObzNtmp, cDraw.PlaneNormal, 0.000001)
    End Sub


    ''' <summary>
    ''' Tells whether a face with normal NORMAL shows its positive side in window i. When
    ''' CameraDistance &gt; 0 and Orthoview is 0, the normal is dotted with CameraDistance·ht −
    ''' (x·CT + y·st); otherwise it is dotted with ht alone. Only a negative result returns False,
    ''' so RR = 0 counts as showing. Example with the ht-only form and ht = (0,0,1): normal (0,0,−1)
    ''' gives RR = −1, so False.
    ''' </summary>
    Public Shared Function PositiveFaceShowing(ByRef i As Integer, ByRef NORMAL() As Double, ByRef x As Double, ByRef y As Double) As Boolean
        Dim RR As Double
        Dim m As Integer


        PositiveFaceShowing = True
        If cSapDataStructures.ws(i).Display.CameraDistance > 0 And cSapDataStructures.ws(i).Display.Orthoview = 0 Then
            RR = 0
            ' Component m of the viewing vector is built from the window's CT, st and ht rows and
            ' multiplied straight into the running dot product.
            For m = 1 To 3
                RR = RR + (-(x * cSapDataStructures.ws(i).Display.CT(m) + y * cSapDataStructures.ws(i).Display.st(m)) + cSapDataStructures.ws(i).Display.CameraDistance * cSapDataStructures.ws(i).Display.ht(m)) * NORMAL(m)
            Next
        Else
            RR = cSapDataStructures.ws(i).Display.ht(1) * NORMAL(1) + cSapDataStructures.ws(i).Display.ht(2) * NORMAL(2) + cSapDataStructures.ws(i).Display.ht(3) * NORMAL(3)
        End If


        If RR < 0 Then PositiveFaceShowing = False
    End Function
    ''' <summary>
    ''' Forwards the current mesh to the child form's DrawObjectModel, adding a final True argument.
    ''' When the window has no child form, nothing is drawn and the mesh stays in the shared buffers
    ''' until the next TinyMemory call.
    ''' </summary>
    Private Shared Sub TinyDraw3D(ByRef ipw As Integer, ByRef NumberTinyNo As Integer, ByRef NumberTinyEl As Integer, ByRef RefineOrder As Integer, ByRef contours As Integer, ByRef EdgeColor As Integer, ByRef Tfactor As Integer, ByRef SuitableThickness As Single, Optional ByRef UseSameColorForEdges As Boolean = False, Optional ByRef ObjNo As Integer = 0, Optional ByRef ObjectType As Integer = 0, Optional ByRef DoSorting As Boolean = True)
        Dim cf As ChildForm = xMdi.GetChildForm(ipw)

        If cf Is Nothing Then Exit Sub
        cf.DrawObjectModel.TinyDraw3D(ipw, NumberTinyNo, NumberTinyEl, RefineOrder, contours, EdgeColor, Tfactor, SuitableThickness, UseSameColorForEdges, ObjNo, ObjectType, DoSorting, True)
    End Sub

    ''' <summary>
    ''' Loads an eight-node solid into the shared buffers as six quad faces, then optionally shrinks
    ''' it. Face corners, as positions in the solid's point list, are 1:(1,2,5,6), 2:(2,4,6,8),
    ''' 3:(4,3,8,7), 4:(3,1,7,5), 5:(2,1,4,3), 6:(5,6,7,8). With contours set, face f stores its
    ''' corner values in Value(f) of its four nodes, so one node can hold different values for
    ''' different faces. Ne is overwritten with 6 for the caller.
    ''' </summary>
    Public Shared Sub FillTinySolid(ByRef i As Integer, ByRef r As Integer, ByRef Ne As Integer, ByRef color As Integer, ByRef itag As Integer, ByRef contours As Integer, ByRef hideinterior As Boolean, SolidObject As SAP2000Form.S_SOLIDOBJECTS, ws As SAP2000Form.WINDOWSTATEARRAY)
        Dim LoopI1 As Integer
        Dim LoopJ1 As Integer
        Dim NL As Integer
        Dim DoTheFill As Boolean
        Dim j As Integer
        Dim Nn As Integer
        ' Nodes 1–8 map one to one onto SolidObject.point(1..8); no local coordinates or
        ' TinyMake3DView are used for solids.
        Nn = 8
        Ne = 6
        TinyMemory(Nn, Ne)

        ' Edge flags are set only when area edges are shown or selected objects are being drawn;
        ' otherwise they keep the value TinyMemory leaves.
        If (ws.ItemShow.AreaEdge Or cSapDataStructures.DrawSelectedObjects) Then
            For j = 1 To Ne
                '     each face of the of the element is visable
                TinyEl(j).IJEdge = -1
                TinyEl(j).KLEdge = -1
                TinyEl(j).IKEdge = -1
                TinyEl(j).JLEdge = -1
            Next j
        End If

        ' When drawing selected objects with Orthoview 0, three flags on each of faces 1–4 are
        ' cleared, while faces 5 and 6 keep all four at -1.
        If cSapDataStructures.DrawSelectedObjects AndAlso ws.Display.Orthoview = 0 Then
            TinyEl(1).IJEdge = 0
            TinyEl(1).KLEdge = 0
            TinyEl(1).IKEdge = 0
            TinyEl(2).IJEdge = 0
            TinyEl(2).KLEdge = 0
            TinyEl(2).IKEdge = 0
            TinyEl(3).IJEdge = 0
            TinyEl(3).KLEdge = 0
            TinyEl(3).JLEdge = 0
            TinyEl(4).IJEdge = 0
            TinyEl(4).KLEdge = 0
            TinyEl(4).JLEdge = 0
        End If
        ' Every face is marked solid before the per-face visibility and colour rules below.
        For j = 1 To 6
            TinyEl(j).isSolid = True
        Next
        ' DoTheFill stays True only when hideinterior is set, shrink is off, area fill or solid
        ' contours are shown, and the display mode is 404 or 405. When it is True, a face whose
        ' exterior entry is nonzero stays unplotted.
        DoTheFill = hideinterior
        If DoTheFill Then
            If ws.ItemShow.shrink Then DoTheFill = False
            If Not (ws.ItemShow.AreaFill Or ws.DisplaySolidContours) Then DoTheFill = False
            If ws.DisplayMode <> 404 And ws.DisplayMode <> 405 Then DoTheFill = False
        End If
        j = 1
        TinyEl(j).DoNotPlotMe = True
        ' A face is plotted only when it passes the fill test and either all four of its points
        ' are flagged "1" by PointObjectOnPlane for this window or Orthoview is 0.
        If (SolidObject.exterior(i, 1) = 0 Or Not DoTheFill) Then
            If (cSapDataStructures.PointObjectOnPlane(i, SolidObject.point(1)) = "1" And cSapDataStructures.PointObjectOnPlane(i, SolidObject.point(2)) = "1" And cSapDataStructures.PointObjectOnPlane(i, SolidObject.point(5)) = "1" And cSapDataStructures.PointObjectOnPlane(i, SolidObject.point(6)) = "1") Or ws.Display.Orthoview = 0 Then TinyEl(j).DoNotPlotMe = False
        End If
        TinyEl(j).IC = 1
        TinyEl(j).JC = 2
        TinyEl(j).KC = 5
        TinyEl(j).lc = 6
        ' Face 1 gets color in both branches. Faces 2–6 take ac.SolidFace2 to ac.SolidFace6 in
        ' display modes 404 and 405 and color otherwise.
        If ((ws.DisplayMode = 404) Or (ws.DisplayMode = 405)) Then
            TinyEl(j).Fcolor = color
        Else
            TinyEl(j).Fcolor = color
        End If
        ' Note j = 2 Face of the Solid
        j = 2
        TinyEl(j).DoNotPlotMe = True
        If (SolidObject.exterior(i, 2) = 0 Or Not DoTheFill) Then
            If (cSapDataStructures.PointObjectOnPlane(i, SolidObject.point(2)) = "1" And cSapDataStructures.PointObjectOnPlane(i, SolidObject.point(4)) = "1" And cSapDataStructures.PointObjectOnPlane(i, SolidObject.point(6)) = "1" And cSapDataStructures.PointObjectOnPlane(i, SolidObject.point(8)) = "1") Or ws.Display.Orthoview = 0 Then TinyEl(j).DoNotPlotMe = False
        End If
        TinyEl(j).IC = 2
        TinyEl(j).JC = 4
        TinyEl(j).KC = 6
        TinyEl(j).lc = 8
        If ((ws.DisplayMode = 404) Or (ws.DisplayMode = 405)) Then
            TinyEl(j).Fcolor = cSapDataStructures.ac.SolidFace2
        Else
            TinyEl(j).Fcolor = color
        End If
        ' Note: j = Face 3 of the Solid
        j = 3
        TinyEl(j).DoNotPlotMe = True
        If (SolidObject.exterior(i, 3) = 0 Or Not DoTheFill) Then
            If (cSapDataStructures.PointObjectOnPlane(i, SolidObject.point(3)) = "1" And cSapDataStructures.PointObjectOnPlane(i, SolidObject.point(4)) = "1" And cSapDataStructures.PointObjectOnPlane(i, SolidObject.point(7)) = "1" And cSapDataStructures.PointObjectOnPlane(i, SolidObject.point(8)) = "1") Or ws.Display.Orthoview = 0 Then TinyEl(j).DoNotPlotMe = False
        End If
        TinyEl(j).IC = 4
        TinyEl(j).JC = 3
        TinyEl(j).KC = 8
        TinyEl(j).lc = 7
        If (ws.DisplayMode = 404) Or (ws.DisplayMode = 405) Then
            TinyEl(j).Fcolor = cSapDataStructures.ac.SolidFace3
        Else
            TinyEl(j).Fcolor = color
        End If
        ' Note: j = Face 4 of the Solid
        j = 4
        TinyEl(j).DoNotPlotMe = True
        If (SolidObject.exterior(i, 4) = 0 Or Not DoTheFill) Then
            If (cSapDataStructures.PointObjectOnPlane(i, SolidObject.point(1)) = "1" And cSapDataStructures.PointObjectOnPlane(i, SolidObject.point(3)) = "1" And cSapDataStructures.PointObjectOnPlane(i, SolidObject.point(5)) = "1" And cSapDataStructures.PointObjectOnPlane(i, SolidObject.point(7)) = "1") Or ws.Display.Orthoview = 0 Then TinyEl(j).DoNotPlotMe = False
        End If
        TinyEl(j).IC = 3
        TinyEl(j).JC = 1
        TinyEl(j).KC = 7
        TinyEl(j).lc = 5
        If ((ws.DisplayMode = 404) Or (ws.DisplayMode = 405)) Then
            TinyEl(j).Fcolor = cSapDataStructures.ac.SolidFace4
        Else
            TinyEl(j).Fcolor = color
        End If
        ' Note j = face 5 of the solid
        j = 5
        TinyEl(j).DoNotPlotMe = True
        If (SolidObject.exterior(i, 5) = 0 Or Not DoTheFill) Then
            If (cSapDataStructures.PointObjectOnPlane(i, SolidObject.point(1)) = "1" And cSapDataStructures.PointObjectOnPlane(i, SolidObject.point(2)) = "1" And cSapDataStructures.PointObjectOnPlane(i, SolidObject.point(3)) = "1" And cSapDataStructures.PointObjectOnPlane(i, SolidObject.point(4)) = "1") Or ws.Display.Orthoview = 0 Then TinyEl(j).DoNotPlotMe = False
        End If
        TinyEl(j).IC = 2
        TinyEl(j).JC = 1
        TinyEl(j).KC = 4
        TinyEl(j).lc = 3
        If ((ws.DisplayMode = 404) Or (ws.DisplayMode = 405)) Then
            TinyEl(j).Fcolor = cSapDataStructures.ac.SolidFace5
        Else
            TinyEl(j).Fcolor = color
        End If
        ' Note j = face 6 of the solid
        j = 6
        TinyEl(j).DoNotPlotMe = True

        If (SolidObject.exterior(i, 6) = 0 Or Not DoTheFill) Then
            If (cSapDataStructures.PointObjectOnPlane(i, SolidObject.point(5)) = "1" And cSapDataStructures.PointObjectOnPlane(i, SolidObject.point(6)) = "1" And cSapDataStructures.PointObjectOnPlane(i, SolidObject.point(7)) = "1" And cSapDataStructures.PointObjectOnPlane(i, SolidObject.point(8)) = "1") Or ws.Display.Orthoview = 0 Then TinyEl(j).DoNotPlotMe = False
        End If

        TinyEl(j).IC = 5
        TinyEl(j).JC = 6
        TinyEl(j).KC = 7
        TinyEl(j).lc = 8
        If ((ws.DisplayMode = 404) Or (ws.DisplayMode = 405)) Then
            TinyEl(j).Fcolor = cSapDataStructures.ac.SolidFace6
        Else
            TinyEl(j).Fcolor = color
        End If

        ' Coordinate section
        ' does Element (A deformed (NOT itag)Shape (plottype <> DeformedGeom)
        If (itag <> 1 Or Not ws.DeformedShowing) And ws.PlotType <> 2 Then

            ' Undeformed branch: positions come from the point objects and projected values from
            ' the model's x3d/y3d/z3d/H3d arrays. These are rewritten on each of the six passes;
            ' only Value(LoopJ1), the current face's contour, differs between passes.
            For LoopJ1 = 1 To 6
                For LoopI1 = 1 To Nn
                    TinyNo(LoopI1).xc = cSapDataStructures.PointObjects(SolidObject.point(LoopI1)).X
                    TinyNo(LoopI1).yc = cSapDataStructures.PointObjects(SolidObject.point(LoopI1)).Y
                    TinyNo(LoopI1).zc = cSapDataStructures.PointObjects(SolidObject.point(LoopI1)).Z
                    TinyNo(LoopI1).X3D = cSapDataStructures.x3d(i, SolidObject.point(LoopI1))
                    TinyNo(LoopI1).Y3D = cSapDataStructures.y3d(i, SolidObject.point(LoopI1))
                    TinyNo(LoopI1).z = cSapDataStructures.z3d(i, SolidObject.point(LoopI1))
                    TinyNo(LoopI1).H = cSapDataStructures.H3d(i, SolidObject.point(LoopI1))
                    ' contours is an Integer used as a flag, and any nonzero value loads contour
                    ' values. Display mode 14 picks the source by DisplayType, while modes 403 and
                    ' 402 use their own arrays; any other mode loads nothing.
                    If contours Then
                        Select Case ws.DisplayMode

                            Case 14
                                Select Case cSapDataStructures.DisplayType
                                    Case 2

                                        ' For each face only its four corners are assigned, from
                                        ' the fields named after those corners; face 2, for
                                        ' example, reads p2, p4, P6 and P8. The other nodes' Value
                                        ' entry for that face keeps whatever it held.
                                        Select Case LoopJ1 'corresponding to face1
                                            Case 1
                                                Select Case LoopI1
                                                    Case 1
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoSPLoadAsmbldContours(r, LoopJ1).p1
                                                    Case 2
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoSPLoadAsmbldContours(r, LoopJ1).p2
                                                    Case 5
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoSPLoadAsmbldContours(r, LoopJ1).P5
                                                    Case 6
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoSPLoadAsmbldContours(r, LoopJ1).P6
                                                    Case 3, 4
                                                End Select

                                                'Corresponds to face 2
                                            Case 2
                                                Select Case LoopI1
                                                    Case 2
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoSPLoadAsmbldContours(r, LoopJ1).p2
                                                    Case 4
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoSPLoadAsmbldContours(r, LoopJ1).p4
                                                    Case 6
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoSPLoadAsmbldContours(r, LoopJ1).P6
                                                    Case 8
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoSPLoadAsmbldContours(r, LoopJ1).P8
                                                    Case 3, 5, 7
                                                End Select
                                                'CORRESPONDS to face 3
                                            Case 3
                                                Select Case LoopI1
                                                    Case 3
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoSPLoadAsmbldContours(r, LoopJ1).p3
                                                    Case 4
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoSPLoadAsmbldContours(r, LoopJ1).p4
                                                    Case 7
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoSPLoadAsmbldContours(r, LoopJ1).P7
                                                    Case 8
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoSPLoadAsmbldContours(r, LoopJ1).P8
                                                    Case 5, 6
                                                End Select
                                                'Corresponds to face 4
                                            Case 4
                                                Select Case LoopI1
                                                    Case 1
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoSPLoadAsmbldContours(r, LoopJ1).p1
                                                    Case 3
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoSPLoadAsmbldContours(r, LoopJ1).p3
                                                    Case 5
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoSPLoadAsmbldContours(r, LoopJ1).P5
                                                    Case 7
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoSPLoadAsmbldContours(r, LoopJ1).P7
                                                    Case 2, 4, 6
                                                End Select

                                            Case 5 'Corresponds to face 5 of the solid
                                                Select Case LoopI1
                                                    Case 1
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoSPLoadAsmbldContours(r, LoopJ1).p1
                                                    Case 2
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoSPLoadAsmbldContours(r, LoopJ1).p2
                                                    Case 3
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoSPLoadAsmbldContours(r, LoopJ1).p3
                                                    Case 4
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoSPLoadAsmbldContours(r, LoopJ1).p4
                                                    Case Else

                                                End Select
                                            Case 6 'corresponds to face 6 of the solid
                                                Select Case LoopI1
                                                    Case 5
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoSPLoadAsmbldContours(r, LoopJ1).P5
                                                    Case 6
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoSPLoadAsmbldContours(r, LoopJ1).P6
                                                    Case 7
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoSPLoadAsmbldContours(r, LoopJ1).P7
                                                    Case 8
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoSPLoadAsmbldContours(r, LoopJ1).P8
                                                End Select

                                        End Select
                                    ' DisplayType 3 reads one record per solid, so the same corner
                                    ' field feeds every face that shares that corner.
                                    Case 3

                                        Select Case LoopJ1 'corresponding to face1
                                            Case 1
                                                Select Case LoopI1
                                                    Case 1
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoPPLoadAsmbld(r).p1
                                                    Case 2
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoPPLoadAsmbld(r).p2
                                                    Case 5
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoPPLoadAsmbld(r).P5
                                                    Case 6
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoPPLoadAsmbld(r).P6
                                                    Case 3, 4
                                                End Select

                                                'Corresponds to face 2
                                            Case 2
                                                Select Case LoopI1
                                                    Case 2
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoPPLoadAsmbld(r).p2
                                                    Case 4
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoPPLoadAsmbld(r).p4
                                                    Case 6
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoPPLoadAsmbld(r).P6
                                                    Case 8
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoPPLoadAsmbld(r).P8
                                                    Case 3, 5, 7
                                                End Select
                                                'CORRESPONDS to face 3
                                            Case 3
                                                Select Case LoopI1
                                                    Case 3
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoPPLoadAsmbld(r).p3
                                                    Case 4
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoPPLoadAsmbld(r).p4
                                                    Case 7
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoPPLoadAsmbld(r).P7
                                                    Case 8
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoPPLoadAsmbld(r).P8
                                                    Case 5, 6
                                                End Select
                                                'Corresponds to face 4
                                            Case 4
                                                Select Case LoopI1
                                                    Case 1
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoPPLoadAsmbld(r).p1
                                                    Case 3
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoPPLoadAsmbld(r).p3
                                                    Case 5
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoPPLoadAsmbld(r).P5
                                                    Case 7
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoPPLoadAsmbld(r).P7
                                                    Case 2, 4, 6
                                                End Select

                                            Case 5 'Corresponds to face 5 of the solid
                                                Select Case LoopI1
                                                    Case 1
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoPPLoadAsmbld(r).p1
                                                    Case 2
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoPPLoadAsmbld(r).p2
                                                    Case 3
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoPPLoadAsmbld(r).p3
                                                    Case 4
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoPPLoadAsmbld(r).p4
                                                    Case Else

                                                End Select
                                            Case 6 'corresponds to face 6 of the solid
                                                Select Case LoopI1
                                                    Case 5
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoPPLoadAsmbld(r).P5
                                                    Case 6
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoPPLoadAsmbld(r).P6
                                                    Case 7
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoPPLoadAsmbld(r).P7
                                                    Case 8
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoPPLoadAsmbld(r).P8
                                                End Select

                                        End Select
                                    ' DisplayType 4 follows the same face-to-corner table using
                                    ' the T1..t8 fields of one record per solid.
                                    Case 4

                                        Select Case LoopJ1 'corresponding to face1
                                            Case 1
                                                Select Case LoopI1
                                                    Case 1
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoTLoadAsmbld(r).T1
                                                    Case 2
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoTLoadAsmbld(r).t2
                                                    Case 5
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoTLoadAsmbld(r).t5
                                                    Case 6
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoTLoadAsmbld(r).t6
                                                    Case 3, 4
                                                End Select

                                                'Corresponds to face 2
                                            Case 2
                                                Select Case LoopI1
                                                    Case 2
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoTLoadAsmbld(r).t2
                                                    Case 4
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoTLoadAsmbld(r).t4
                                                    Case 6
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoTLoadAsmbld(r).t6
                                                    Case 8
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoTLoadAsmbld(r).t8
                                                    Case 3, 5, 7
                                                End Select
                                                'CORRESPONDS to face 3
                                            Case 3
                                                Select Case LoopI1
                                                    Case 3
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoTLoadAsmbld(r).t3
                                                    Case 4
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoTLoadAsmbld(r).t4
                                                    Case 7
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoTLoadAsmbld(r).t7
                                                    Case 8
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoTLoadAsmbld(r).t8
                                                    Case 5, 6
                                                End Select
                                                'Corresponds to face 4
                                            Case 4
                                                Select Case LoopI1
                                                    Case 1
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoTLoadAsmbld(r).T1
                                                    Case 3
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoTLoadAsmbld(r).t3
                                                    Case 5
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoTLoadAsmbld(r).t5
                                                    Case 7
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoTLoadAsmbld(r).t7
                                                    Case 2, 4, 6
                                                End Select

                                            Case 5 'Corresponds to face 5 of the solid
                                                Select Case LoopI1
                                                    Case 1
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoTLoadAsmbld(r).T1
                                                    Case 2
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoTLoadAsmbld(r).t2
                                                    Case 3
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoTLoadAsmbld(r).t3
                                                    Case 4
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoTLoadAsmbld(r).t4

                                                End Select
                                            Case 6 'corresponds to face 6 of the solid
                                                Select Case LoopI1
                                                    Case 5
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoTLoadAsmbld(r).t5
                                                    Case 6
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoTLoadAsmbld(r).t6
                                                    Case 7
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoTLoadAsmbld(r).t7
                                                    Case 8
                                                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoTLoadAsmbld(r).t8
                                                End Select

                                        End Select

                                End Select
                            ' Mode 403 uses the same table, again with one record per solid.
                            Case 403

                                Select Case LoopJ1 'corresponding to face1
                                    Case 1
                                        Select Case LoopI1
                                            Case 1
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoMatTempAsmbld(r).T1
                                            Case 2
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoMatTempAsmbld(r).t2
                                            Case 5
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoMatTempAsmbld(r).t5
                                            Case 6
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoMatTempAsmbld(r).t6
                                            Case 3, 4
                                        End Select

                                        'Corresponds to face 2
                                    Case 2
                                        Select Case LoopI1
                                            Case 2
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoMatTempAsmbld(r).t2
                                            Case 4
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoMatTempAsmbld(r).t4
                                            Case 6
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoMatTempAsmbld(r).t6
                                            Case 8
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoMatTempAsmbld(r).t8
                                            Case 3, 5, 7
                                        End Select
                                        'CORRESPONDS to face 3
                                    Case 3
                                        Select Case LoopI1
                                            Case 3
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoMatTempAsmbld(r).t3
                                            Case 4
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoMatTempAsmbld(r).t4
                                            Case 7
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoMatTempAsmbld(r).t7
                                            Case 8
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoMatTempAsmbld(r).t8
                                            Case 5, 6
                                        End Select
                                        'Corresponds to face 4
                                    Case 4
                                        Select Case LoopI1
                                            Case 1
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoMatTempAsmbld(r).T1
                                            Case 3
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoMatTempAsmbld(r).t3
                                            Case 5
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoMatTempAsmbld(r).t5
                                            Case 7
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoMatTempAsmbld(r).t7
                                            Case 2, 4, 6
                                        End Select

                                    Case 5 'Corresponds to face 5 of the solid
                                        Select Case LoopI1
                                            Case 1
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoMatTempAsmbld(r).T1
                                            Case 2
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoMatTempAsmbld(r).t2
                                            Case 3
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoMatTempAsmbld(r).t3
                                            Case 4
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoMatTempAsmbld(r).t4

                                        End Select
                                    Case 6 'corresponds to face 6 of the solid
                                        Select Case LoopI1
                                            Case 5
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoMatTempAsmbld(r).t5
                                            Case 6
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoMatTempAsmbld(r).t6
                                            Case 7
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoMatTempAsmbld(r).t7
                                            Case 8
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SoMatTempAsmbld(r).t8
                                        End Select

                                End Select
                            ' Mode 402 reads one record per solid and face, the same way
                            ' DisplayType 2 does.
                            Case 402

                                Select Case LoopJ1 'corresponding to face1
                                    Case 1
                                        Select Case LoopI1
                                            Case 1
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SSpringAsmbldContours(r, LoopJ1).p1
                                            Case 2
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SSpringAsmbldContours(r, LoopJ1).p2
                                            Case 5
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SSpringAsmbldContours(r, LoopJ1).P5
                                            Case 6
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SSpringAsmbldContours(r, LoopJ1).P6
                                            Case 3, 4
                                        End Select

                                        'Corresponds to face 2
                                    Case 2
                                        Select Case LoopI1
                                            Case 2
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SSpringAsmbldContours(r, LoopJ1).p2
                                            Case 4
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SSpringAsmbldContours(r, LoopJ1).p4
                                            Case 6
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SSpringAsmbldContours(r, LoopJ1).P6
                                            Case 8
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SSpringAsmbldContours(r, LoopJ1).P8
                                            Case 3, 5, 7
                                        End Select
                                        'CORRESPONDS to face 3
                                    Case 3
                                        Select Case LoopI1
                                            Case 3
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SSpringAsmbldContours(r, LoopJ1).p3
                                            Case 4
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SSpringAsmbldContours(r, LoopJ1).p4
                                            Case 7
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SSpringAsmbldContours(r, LoopJ1).P7
                                            Case 8
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SSpringAsmbldContours(r, LoopJ1).P8
                                            Case 5, 6
                                        End Select
                                        'Corresponds to face 4
                                    Case 4
                                        Select Case LoopI1
                                            Case 1
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SSpringAsmbldContours(r, LoopJ1).p1
                                            Case 3
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SSpringAsmbldContours(r, LoopJ1).p3
                                            Case 5
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SSpringAsmbldContours(r, LoopJ1).P5
                                            Case 7
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SSpringAsmbldContours(r, LoopJ1).P7
                                            Case 2, 4, 6
                                        End Select

                                    Case 5 'Corresponds to face 5 of the solid
                                        Select Case LoopI1
                                            Case 1
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SSpringAsmbldContours(r, LoopJ1).p1
                                            Case 2
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SSpringAsmbldContours(r, LoopJ1).p2
                                            Case 3
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SSpringAsmbldContours(r, LoopJ1).p3
                                            Case 4
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SSpringAsmbldContours(r, LoopJ1).p4
                                        End Select
                                    Case 6 'corresponds to face 6 of the solid
                                        Select Case LoopI1
                                            Case 5
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SSpringAsmbldContours(r, LoopJ1).P5
                                            Case 6
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SSpringAsmbldContours(r, LoopJ1).P6
                                            Case 7
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SSpringAsmbldContours(r, LoopJ1).P7
                                            Case 8
                                                TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SSpringAsmbldContours(r, LoopJ1).P8
                                        End Select

                                End Select

                        End Select
                    End If
                Next LoopI1
            Next LoopJ1
        ElseIf (Not ws.DeformedShowing And ws.PlotType = 2) Then

            ' PlotType 2 with no deformed shape: nodes are undeformed, and with contours set every
            ' face gets the node's SolidStress value for window i, so all six faces carry the same
            ' value at a node.
            For LoopJ1 = 1 To 6

                For LoopI1 = 1 To Nn
                    TinyNo(LoopI1).xc = cSapDataStructures.PointObjects(SolidObject.point(LoopI1)).X
                    TinyNo(LoopI1).yc = cSapDataStructures.PointObjects(SolidObject.point(LoopI1)).Y
                    TinyNo(LoopI1).zc = cSapDataStructures.PointObjects(SolidObject.point(LoopI1)).Z
                    TinyNo(LoopI1).X3D = cSapDataStructures.x3d(i, SolidObject.point(LoopI1))
                    TinyNo(LoopI1).Y3D = cSapDataStructures.y3d(i, SolidObject.point(LoopI1))
                    TinyNo(LoopI1).z = cSapDataStructures.z3d(i, SolidObject.point(LoopI1))
                    TinyNo(LoopI1).H = cSapDataStructures.H3d(i, SolidObject.point(LoopI1))

                    If contours Then
                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SolidStress(i, r).s(LoopI1)
                    End If

                Next LoopI1
            Next LoopJ1


        Else

            ' Deformed branch: each point moves by its displacement vector Vect(elm) times
            ' ScaleFactor, and the projected values come from the E arrays indexed by the same
            ' elm.
            For LoopJ1 = 1 To 6

                For LoopI1 = 1 To Nn
                    NL = cSapDataStructures.PointObjects(SolidObject.point(LoopI1)).elm
                    TinyNo(LoopI1).PointElementNo = NL
                    TinyNo(LoopI1).xc = cSapDataStructures.PointObjects(SolidObject.point(LoopI1)).X + cSapDataStructures.Vect(NL).X * cSapDataStructures.ScaleFactor
                    TinyNo(LoopI1).yc = cSapDataStructures.PointObjects(SolidObject.point(LoopI1)).Y + cSapDataStructures.Vect(NL).Y * cSapDataStructures.ScaleFactor
                    TinyNo(LoopI1).zc = cSapDataStructures.PointObjects(SolidObject.point(LoopI1)).Z + cSapDataStructures.Vect(NL).Z * cSapDataStructures.ScaleFactor
                    TinyNo(LoopI1).X3D = cSapDataStructures.x3dE(i, cSapDataStructures.PointObjects(SolidObject.point(LoopI1)).elm)
                    TinyNo(LoopI1).Y3D = cSapDataStructures.y3dE(i, cSapDataStructures.PointObjects(SolidObject.point(LoopI1)).elm)
                    TinyNo(LoopI1).H = cSapDataStructures.H3dE(i, cSapDataStructures.PointObjects(SolidObject.point(LoopI1)).elm)
                    ' z is rebuilt from H as CameraDistance·(1 − 1/H), and set to 0 when H is 1.
                    ' Example: CameraDistance 100 and H 1.25 give z = 100·(1 − 0.8) = 20.
                    If TinyNo(LoopI1).H <> 1 Then
                        TinyNo(LoopI1).z = ws.Display.CameraDistance * (1 - 1 / TinyNo(LoopI1).H)
                    Else
                        TinyNo(LoopI1).z = 0
                    End If
                    If contours Then
                        TinyNo(LoopI1).Value(LoopJ1) = cSapDataStructures.SolidStress(i, r).s(LoopI1)
                    End If

                Next LoopI1
            Next LoopJ1
        End If
        ' Shrinking works on the projected values, so it must run after all coordinates are
        ' loaded.
        If ws.ItemShow.shrink Then

            ShrinkTinyObject(i, Nn, cSapDataStructures.ShrinkFact, ws)
        End If

    End Sub
    ''' <summary>
    ''' Pulls the projected nodes 1..nn toward their average by ShrinkFact. With a nonzero
    ''' CameraDistance, X3D and Y3D are first divided by H, shrunk together with z and H, and then
    ''' multiplied by the new H. Example with CameraDistance 0, two nodes at X3D 0 and 10, and
    ''' ShrinkFact 0.8: the centre is 5 and the results are 1 and 9.
    ''' </summary>
    Public Shared Sub ShrinkTinyObject(ByRef i As Integer, ByRef nn As Integer, ByRef ShrinkFact As Double, ws As SAP2000Form.WINDOWSTATEARRAY)
        Dim ShrinkCenterX As Double
        Dim ShrinkCenterY As Double
        Dim ShrinkCenterz As Double
        Dim ShrinkCenterwE As Double

        Dim j As Integer

        If ws.Display.CameraDistance <> 0 Then
            For j = 1 To nn
                TinyNo(j).X3D = TinyNo(j).X3D / TinyNo(j).H
                TinyNo(j).Y3D = TinyNo(j).Y3D / TinyNo(j).H
            Next

        End If

        ShrinkCenterX = 0
        ShrinkCenterY = 0
        ShrinkCenterz = 0
        ShrinkCenterwE = 0
        ' The centre is the plain mean of each value, H included, so every value moves the same
        ' fraction of its distance toward it.
        For j = 1 To nn
            ShrinkCenterX = ShrinkCenterX + TinyNo(j).X3D
            ShrinkCenterY = ShrinkCenterY + TinyNo(j).Y3D
            ShrinkCenterz = ShrinkCenterz + TinyNo(j).z
            ShrinkCenterwE = ShrinkCenterwE + TinyNo(j).H
        Next
        ShrinkCenterX = ShrinkCenterX / nn
        ShrinkCenterY = ShrinkCenterY / nn
        ShrinkCenterz = ShrinkCenterz / nn
        ShrinkCenterwE = ShrinkCenterwE / nn

        ' Each value keeps ShrinkFact of its offset from the centre; H is shrunk before the
        ' multiply-back step, so that step uses the shrunk H.
        For j = 1 To nn
            TinyNo(j).X3D = (TinyNo(j).X3D - ShrinkCenterX) * ShrinkFact + ShrinkCenterX
            TinyNo(j).Y3D = (TinyNo(j).Y3D - ShrinkCenterY) * ShrinkFact + ShrinkCenterY
            TinyNo(j).z = (TinyNo(j).z - ShrinkCenterz) * ShrinkFact + ShrinkCenterz
            TinyNo(j).H = (TinyNo(j).H - ShrinkCenterwE) * ShrinkFact + ShrinkCenterwE
        Next

        If ws.Display.CameraDistance <> 0 Then
            '  previous projection was established in SetProjectedCoor() as a perspective projection
            '  here we shrink the object, and now we convert x,y back
            For j = 1 To nn
                TinyNo(j).X3D = TinyNo(j).X3D * TinyNo(j).H
                TinyNo(j).Y3D = TinyNo(j).Y3D * TinyNo(j).H
            Next

        End If

    End Sub
End Class
