Imports Auto_Base
Imports DocumentFormat.OpenXml.Packaging
Imports Xunit

Public Class ReportTests
    <Fact>
    Public Sub ReportNeedsGenerateThenHoldsTheGridNumbers()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.Main()
                   Dim path As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "Auto-Base Report.docx")
                   ' The test run's own home folder (AutoBase.Tests.vbproj), never the user's.
                   Assert.StartsWith(IO.Path.GetTempPath(), path)
                   IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
                   ' Deleting any earlier report makes the existence checks below mean this run.
                   IO.File.Delete(path)
                   ' A fresh, empty modelling object stands for "not generated yet", so the report
                   ' button should only show a message and write no file; the real results are put
                   ' back afterwards.
                   Dim results As clsGeneratSAPModel = f.Connection.SAPModelling
                   f.Connection.SAPModelling = New clsGeneratSAPModel
                   f.TabControl1.SelectedTab = f.TabPage5
                   Dim before As Integer = Ui.Closed.Count
                   f.Button2.PerformClick()
                   Ui.Wait(Function() Ui.Closed.Count > before)
                   Assert.False(IO.File.Exists(path))
                   f.Connection.SAPModelling = results

                   f.txtP.Text = "500"
                   f.TabControl1.SelectedTab = f.TabPage2
                   f.Button3.PerformClick()
                   f.TabControl1.SelectedTab = f.TabPage5
                   ' Counts taken before the second click, so any new message box or meshing
                   ' window would show up.
                   Dim shown As Integer = Ui.Closed.Count, open As Integer = Application.OpenForms.OfType(Of frmMeshing).Count()
                   f.Button2.PerformClick()
                   Assert.Empty(Ui.Closed.Skip(shown))
                   Assert.Equal(open, Application.OpenForms.OfType(Of frmMeshing).Count())
                   ' The file is opened read-only; its text must hold the stress ratios formatted
                   ' to two decimals, the name of the peak point and the section name.
                   Using doc As WordprocessingDocument = WordprocessingDocument.Open(path, False)
                       Dim text As String = doc.MainDocumentPart.Document.Body.InnerText
                       Assert.Contains(Format(f.Connection.SAPModelling.BaseStress.Ratio11_max, "###0.00"), text)
                       Assert.Contains(Format(f.Connection.SAPModelling.BaseStress.FpMax_Ratio, "###0.00"), text)
                       Assert.Contains(f.Connection.SAPModelling.BaseStress.FpMax_PointName, text)
                       Assert.Contains(f.BtnCol.Text, text)
                   End Using
               End Sub)
    End Sub
End Class
