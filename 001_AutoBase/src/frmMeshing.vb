''' <summary>
''' A status window whose constructor sets the label text and window title from a numeric mode
''' passed by the caller. Mode 1 keeps ProgressBar1 visible, while modes 2, 3 and 4 hide it.
''' </summary>
Public Class frmMeshing
    ''' <summary>
    ''' This holds the mode given to the constructor.
    ''' </summary>
    Private labelType As Integer
    Private Sub ProgressBar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProgressBar1.Click

    End Sub

    Private Sub frmMeshing_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Sub New(ByVal MylabelType As Integer)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        labelType = MylabelType
        ' For a value outside 1 to 4, no branch runs, so the designer's texts and the progress bar
        ' stay as built.
        If labelType = 1 Then
            lblMeshing.Text = "در حال عملیات مش بندی"
            Me.Text = "مشبندي"
        ElseIf labelType = 2 Then
            lblMeshing.Text = "در حال تحلیل صفحه ستون"
            ProgressBar1.Visible = False
            Me.Text = "تحليل"
        ElseIf labelType = 3 Then
            lblMeshing.Text = "در حال طراحی المان ها"
            ProgressBar1.Visible = False
            Me.Text = "طراحي"
        ElseIf labelType = 4 Then
            lblMeshing.Text = "در حال ساخت گزارش"
            ProgressBar1.Visible = False
            Me.Text = "گزارش"
        End If
    End Sub
End Class
