Imports Auto_Base
Imports Xunit

Public Class StartTests
    <Fact>
    Public Sub StartShowsLicenceDialogThenDrawsDefaultPlate()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.Main()
                   ' Ui.Main resets the run count, so the licence dialog comes up at start and
                   ' Ui's timer closes it.
                   Assert.Contains(Ui.Closed, Function(c) c.StartsWith("frmSerial"))
                   Assert.Equal(8, f.Connection.Bolts.Number)
                   ' The plot holds more curves than the 8 bolts, so more than the bolts is drawn.
                   Assert.True(f.MyZed.GraphPane.CurveList.Count > 8)
                   Assert.True(IO.File.Exists(IO.Path.Combine(IO.Path.GetTempPath(), "desktopregion.png")))
               End Sub)
    End Sub

    <Fact>
    Public Sub GenerateFillsResultGrids()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.Main()
                   f.txtP.Text = "500"
                   f.TabControl1.SelectedTab = f.TabPage2
                   ' Generating needs a nonzero load, so P is set first.
                   f.Button3.PerformClick()
                   Assert.True(f.DataGridBase.Rows.Count > 0)
                   Assert.True(f.DataGridBolt.Rows.Count > 0)
                   Assert.True(f.DataGridFp.Rows.Count > 0)
                   ' Every plate-level point is a corner of the plate mesh, so each has a bearing area.
                   Assert.DoesNotContain(f.DataGridFp.Rows.Cast(Of DataGridViewRow), Function(r) Double.IsNaN(CDbl(r.Cells(4).Value)) OrElse CDbl(r.Cells(3).Value) <= 0)
                   ' One load gives one result entry, which is selected.
                   Assert.Equal(1, f.ListBox1.Items.Count)
                   Assert.Equal(0, f.ListBox1.SelectedIndex)
                   ' The second plot holds one curve for each supported point.
                   Assert.Equal(f.Connection.SAPModelling.BaseStress.SupportedPointNumber, f.Z1.GraphPane.CurveList.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub AsdBoltInTensionFailsUnderHighShear()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.Main()
                   Dim c = f.Connection
                   f.rdoASD.Checked = True
                   f.txtP.Text = "500"
                   f.txtM1.Text = "300"
                   ' Bolt shear stress 0.8 of Fnv: the ASD tension term is below zero.
                   f.txtV1.Text = CStr(Math.Round(0.8 * 0.4 * c.Material.Fu * c.Bolts.Area * c.Bolts.Number / 1000))
                   f.TabControl1.SelectedTab = f.TabPage2
                   f.Button3.PerformClick()
                   ' The peak bolt ratio goes above 1 under ASD with this shear.
                   Assert.True(c.SAPModelling.BoltStress.Ratio_Max > 1)
                   ' Shear, moment and LRFD are restored, since later tests reuse the same form.
                   f.txtV1.Text = "0"
                   f.txtM1.Text = "0"
                   f.rdoLRFD.Checked = True
               End Sub)
    End Sub
End Class
