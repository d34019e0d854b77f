Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing
Imports DW = DocumentFormat.OpenXml.Drawing.Wordprocessing
Imports A = DocumentFormat.OpenXml.Drawing
Imports PIC = DocumentFormat.OpenXml.Drawing.Pictures

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the report of the connection (inputs, plan picture and the results of the last
    ''' Generate) as a Word document in the user's documents folder and opens it.
    ''' </summary>
    Private Sub WriteDoc()
        ' Both checks must pass before anything is written: the results of the last Generate must
        ' include at least one load combination and a named base-stress result. The throw ends in
        ' Button2_Click's catch, which shows its single Word-related message.
        If Connection.Force_Analysis.NumberItems = 0 OrElse Connection.SAPModelling.BaseStress.Name Is Nothing Then
            Throw New InvalidOperationException("No analysis results: generate the model first.")
        End If
        ' The path is fixed, so every report goes to the same file in the documents folder.
        Dim path As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "Auto-Base Report.docx")
        ' The Using block saves and closes the package before Process.Start runs, so Word opens
        ' the finished file rather than one that is still being written.
        Using doc As WordprocessingDocument = WordprocessingDocument.Create(path, WordprocessingDocumentType.Document)
            Dim body As New W.Body
            ' The body is attached first, and every later helper appends to this same Body object,
            ' so content lands in the document in call order.
            doc.AddMainDocumentPart().Document = New W.Document(body)
            With Connection
                DocPara(body, "Auto-Base V. 1.1.1 — گزارش طراحی کف ستون", True)
                DocPara(body, "ورق کف ستون (mm)", True)
                DocTable(body, {"BX", "BY", "tB", "eX", "eY", "ستون"}, {{ .Base.Bx, .Base.By, .Base.tB, .Base.eX, .Base.ey, If(.Base.ColumnIsZero, "صفر درجه", "نود درجه")}})
                DocPara(body, "ستون (mm)", True)
                DocTable(body, {"مقطع", "H", "B", "tf", "tw", "e", "Hcol"}, {{ .ColSec.Name, .ColSec.H, .ColSec.B, .ColSec.tf, .ColSec.tw, .ColSec.e, .Hcol}})
                DocPara(body, "بولت ها (mm)", True)
                DocTable(body, {"تعداد", "قطر", "تعداد در X", "تعداد در Y", "تعداد ردیف", "فاصله از لبه", "ارتفاع بولت"}, {{ .Bolts.Number, .Bolts.Diam, .Bolts.Nx, .Bolts.Ny, .Bolts.RowNumbers, .Bolts.Cover, .Bolts.H}})
                DocPara(body, "سخت کننده ها (mm)", True)
                ' The array has at least one row even with no guidelines, so ts and Hs are always
                ' reported. With 3 guidelines it is 3 by 4, and ts and Hs fill only row 0. With 0
                ' guidelines, columns 2 and 3 stay Nothing and print as empty cells.
                Dim lines(System.Math.Max(.Stiffners.GuideLines.NumberItem, 1) - 1, 3) As Object
                lines(0, 0) = .Stiffners.ts : lines(0, 1) = .Stiffners.Hs
                For i As Integer = 0 To .Stiffners.GuideLines.NumberItem - 1
                    lines(i, 2) = If(.Stiffners.GuideLines.IsParallelX(i), "X", "Y")
                    lines(i, 3) = .Stiffners.GuideLines.Distance(i)
                Next
                DocTable(body, {"tS", "hS", "موازی با محور", "فاصله از مبداء"}, lines)
                DocPara(body, "مصالح (N-mm) و نوع طراحی", True)
                DocTable(body, {"Fy", "Fu", "fc", "نوع طراحی", "برش لحاظ شود"}, {{ .Material.Fy, .Material.Fu, .Material.fc, .DesignType.ToString, If(.IsShearConsidered, "بله", "خیر")}})
                DocPara(body, "ترکیب بارها (kN, kN.m)", True)
                ' Has one row per combination; the check at the top guarantees NumberItems is at
                ' least 1.
                Dim loads(.Force_Analysis.NumberItems - 1, 6) As Object
                For i As Integer = 0 To .Force_Analysis.NumberItems - 1
                    loads(i, 0) = .Force_Analysis.CmbGenerateName(i) : loads(i, 1) = .Force_Analysis.P(i)
                    loads(i, 2) = .Force_Analysis.M1(i) : loads(i, 3) = .Force_Analysis.M2(i)
                    loads(i, 4) = .Force_Analysis.V1(i) : loads(i, 5) = .Force_Analysis.V2(i)
                    loads(i, 6) = If(.Force_Analysis.IsSpecial(i), "تشدید یافته", "")
                Next
                DocTable(body, {"ترکیب بار", "P", "M1", "M2", "V1", "V2", ""}, loads)
                ' The plan picture is taken from this temp file only if it exists; otherwise both
                ' the heading and the picture are left out.
                Dim plan As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "desktopregion.png")
                If IO.File.Exists(plan) Then
                    DocPara(body, "پلان مقطع کف ستون", True)
                    DocPicture(doc.MainDocumentPart, body, plan)
                End If
                With .SAPModelling
                    DocPara(body, "نتایج تنش ورق کف ستون و سخت کننده ها (N/mm2)", True)
                    DocTable(body, {"", "نسبت تنش", "تنش", "تنش مجاز", "ترکیب بار", "المان", "گره", "وضعیت"}, {
                        {"S11 ورق", Format(.BaseStress.Ratio11_max, "###0.00"), Format(.BaseStress.S11_Max, "###0.0"), Format(.BaseStress.AllowdStress, "###0.0"), .BaseStress.Combo11_Max, .BaseStress.AreaName11_Max, .BaseStress.PointName11_Max, DocOk(.BaseStress.DesignIsGood11)},
                        {"S22 ورق", Format(.BaseStress.Ratio22_max, "###0.00"), Format(.BaseStress.S22_Max, "###0.0"), Format(.BaseStress.AllowdStress, "###0.0"), .BaseStress.Combo22_Max, .BaseStress.AreaName22_Max, .BaseStress.PointName22_Max, DocOk(.BaseStress.DesignIsGood22)},
                        {"S11 سخت کننده", Format(.StiffnerStress.Ratio11_max, "###0.00"), Format(.StiffnerStress.S11_Max, "###0.0"), Format(.BaseStress.AllowdStress, "###0.0"), .StiffnerStress.Combo11_Max, .StiffnerStress.AreaName11_Max, .StiffnerStress.PointName11_Max, DocOk(.StiffnerStress.DesignIsGood11)},
                        {"S22 سخت کننده", Format(.StiffnerStress.Ratio22_max, "###0.00"), Format(.StiffnerStress.S22_Max, "###0.0"), Format(.BaseStress.AllowdStress, "###0.0"), .StiffnerStress.Combo22_Max, .StiffnerStress.AreaName22_Max, .StiffnerStress.PointName22_Max, DocOk(.StiffnerStress.DesignIsGood22)}})
                    DocPara(body, "انکربولت ها (N/mm2)", True)
                    ' For each combination, the bolt with the largest stress ratio is reported.
                    Dim bolts(Connection.Force_Analysis.NumberItems - 1, 4) As Object
                    For i As Integer = 0 To Connection.Force_Analysis.NumberItems - 1
                        Dim worst As Integer = 0
                        ' The comparison is strict, so ties keep the lower index. With ratios 0.4,
                        ' 0.7, 0.7, worst becomes 1 and prints as bolt 2. A count of 0 or 1 bolts
                        ' leaves worst at 0.
                        For j As Integer = 1 To Connection.Bolts.Number - 1
                            If .BoltStress.Ratio(i, j) > .BoltStress.Ratio(i, worst) Then worst = j
                        Next
                        bolts(i, 0) = Connection.Force_Analysis.CmbGenerateName(i) : bolts(i, 1) = (worst + 1).ToString
                        bolts(i, 2) = Format(.BoltStress.ft(i, worst), "###0.00") : bolts(i, 3) = Format(.BoltStress.AllowedStress(i), "###0.00")
                        bolts(i, 4) = Format(.BoltStress.Ratio(i, worst), "###0.00")
                    Next
                    DocTable(body, {"ترکیب بار", "بولت", "تنش کششی", "تنش مجاز", "نسبت تنش"}, bolts)
                    ' Gives the overall bolt maximum and its verdict as one plain paragraph under
                    ' the per-combination table.
                    DocPara(body, "بیشترین نسبت تنش بولت ها: " & Format(.BoltStress.Ratio_Max, "###0.00") & " — " & DocOk(.BoltStress.DsignIsGoodAll), False)
                    DocPara(body, "تنش فشاری بتن (kN, mm2, N/mm2)", True)
                    ' Rz is divided by 1000, so 12500 prints as "12.50", matching the kN in the
                    ' heading. This table has the single critical row rather than one row per
                    ' combination.
                    DocTable(body, {"ترکیب بار", "گره", "عکس العمل", "سطح موثر", "Fp", "Fp مجاز", "نسبت", "وضعیت"}, {{ .BaseStress.FpMax_ComboName, .BaseStress.FpMax_PointName, Format(.BaseStress.FpMax_Rz / 1000, "###0.00"), Format(.BaseStress.FpMax_Aeffect, "###0.00"), Format(.BaseStress.FpMax_Fp, "###0.00"), Format(.BaseStress.FpAlowed, "###0.00"), Format(.BaseStress.FpMax_Ratio, "###0.00"), DocOk(.BaseStress.FpMax_DesignIsgood)}})
                End With
            End With
        End Using
        Try
            System.Diagnostics.Process.Start(path)
        Catch ex As System.ComponentModel.Win32Exception
            ' No program here opens a Word document: the report stays written in the documents folder.
        End Try
    End Sub

    Private Function DocOk(ByVal good As Boolean) As String
        Return If(good, "OK", "N.G.")
    End Function

    Private Sub DocPara(ByVal body As W.Body, ByVal text As String, ByVal bold As Boolean)
        ' Preserve keeps leading and trailing spaces that Word would otherwise drop from the text.
        Dim run As New W.Run(New W.Text(text) With {.Space = SpaceProcessingModeValues.Preserve})
        ' PrependChild puts the run properties ahead of the Text, the order the Word schema
        ' requires inside a run.
        If bold Then run.PrependChild(New W.RunProperties(New W.Bold()))
        ' BiDi makes every paragraph right-to-left for the Persian text.
        body.AppendChild(New W.Paragraph(New W.ParagraphProperties(New W.BiDi()), run))
    End Sub

    Private Sub DocTable(ByVal body As W.Body, ByVal head() As String, ByVal rows(,) As Object)
        ' BiDiVisual lays the columns out right to left, so head(0) is the rightmost column.
        ' Border size is in eighths of a point, so 4 gives half-point lines.
        Dim table As New W.Table(New W.TableProperties(New W.BiDiVisual(), New W.TableBorders(
            New W.TopBorder With {.Val = W.BorderValues.Single, .Size = 4}, New W.LeftBorder With {.Val = W.BorderValues.Single, .Size = 4},
            New W.BottomBorder With {.Val = W.BorderValues.Single, .Size = 4}, New W.RightBorder With {.Val = W.BorderValues.Single, .Size = 4},
            New W.InsideHorizontalBorder With {.Val = W.BorderValues.Single, .Size = 4}, New W.InsideVerticalBorder With {.Val = W.BorderValues.Single, .Size = 4})),
            New W.TableGrid(head.Select(Function(h) New W.GridColumn())))
        Dim tr As New W.TableRow
        For Each h As String In head
            tr.AppendChild(New W.TableCell(New W.Paragraph(New W.Run(New W.RunProperties(New W.Bold()), New W.Text(h)))))
        Next
        table.AppendChild(tr)
        ' The cells in each row follow the second dimension of rows, not head.Length; every call
        ' in WriteDoc passes matching counts, so rows line up with the header.
        For i As Integer = 0 To rows.GetUpperBound(0)
            tr = New W.TableRow
            For j As Integer = 0 To rows.GetUpperBound(1)
                ' Nothing cells become empty text, and other values go through CStr, so numbers
                ' take the current culture's format.
                tr.AppendChild(New W.TableCell(New W.Paragraph(New W.Run(New W.Text(CStr(If(rows(i, j), "")))))))
            Next
            table.AppendChild(tr)
        Next
        body.AppendChild(table)
    End Sub

    Private Sub DocPicture(ByVal part As MainDocumentPart, ByVal body As W.Body, ByVal file As String)
        ' The part is declared PNG, so the file passed in must be a PNG image.
        Dim img As ImagePart = part.AddImagePart(ImagePartType.Png)
        Using s As IO.FileStream = IO.File.OpenRead(file)
            img.FeedData(s)
        End Using
        ' 9525 EMU per pixel times 96/72 gives 12700 EMU per point, so cx = 407 * 12700 =
        ' 5,168,900, a 407-point square. A non-square image is stretched to fit.
        Dim cx As Long = 407L * 9525 * 96 \ 72, cy As Long = cx
        Dim pic As New PIC.Picture(
            New PIC.NonVisualPictureProperties(New PIC.NonVisualDrawingProperties With {.Id = 0UI, .Name = "plan.png"}, New PIC.NonVisualPictureDrawingProperties()),
            New PIC.BlipFill(New A.Blip With {.Embed = part.GetIdOfPart(img)}, New A.Stretch(New A.FillRectangle())),
            New PIC.ShapeProperties(New A.Transform2D(New A.Offset With {.X = 0, .Y = 0}, New A.Extents With {.Cx = cx, .Cy = cy}), New A.PresetGeometry(New A.AdjustValueList()) With {.Preset = A.ShapeTypeValues.Rectangle}))
        ' The extent here must match the one in Transform2D. The picture namespace URI tells Word
        ' the graphic data holds a picture.
        Dim inline As New DW.Inline(New DW.Extent With {.Cx = cx, .Cy = cy}, New DW.DocProperties With {.Id = 1UI, .Name = "plan"},
            New A.Graphic(New A.GraphicData(pic) With {.Uri = "http://schemas.openxmlformats.org/drawingml/2006/picture"}))
        ' The drawing goes in its own paragraph right after the plan heading.
        body.AppendChild(New W.Paragraph(New W.Run(New W.Drawing(inline))))
    End Sub
End Class
