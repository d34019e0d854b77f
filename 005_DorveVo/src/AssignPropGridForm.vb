Option Strict Off
Option Explicit On

''' <summary>
''' Floating "Properties of Object" box shown while an object is drawn (Interop.MainForm
''' Load/Show/Hide/UnLoadAssignPropertyGridForm). The host sets the drawing constraint through
''' cboConst and previous.ConstraintType; a choice made here is kept in previous.ConstraintType.
''' </summary>
Public Class AssignPropGridForm
    Inherits System.Windows.Forms.Form

    Public previous As SAP2000Form.S_Previous
    Friend WithEvents lblConst As Label
    Friend WithEvents cboConst As ComboBox

    Public Sub New()
        Me.Text = "Properties of Object"
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.ShowInTaskbar = False
        Me.ClientSize = New Size(240, 64)
        lblConst = New Label
        lblConst.Text = "Drawing Control Type"
        lblConst.SetBounds(8, 8, 224, 18)
        cboConst = New ComboBox
        cboConst.DropDownStyle = ComboBoxStyle.DropDownList
        cboConst.SetBounds(8, 30, 224, 22)
        cboConst.Items.AddRange(New Object() {"None", "Angle", "Length", "Delta X", "Delta Y"})
        Me.Controls.Add(lblConst)
        Me.Controls.Add(cboConst)
    End Sub

    Private Sub cboConst_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboConst.SelectedIndexChanged
        previous.ConstraintType = cboConst.SelectedIndex
    End Sub

End Class
