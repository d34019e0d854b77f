Public Class frmSection
    Private Sub FillComboBox()
        ' Expects at least 99 entries in Sections.
        For I As Integer = 0 To 98
            ComboBox1.Items.Add(clsSharedParam.Sections(I).Name)
        Next
    End Sub
    Dim Current_e As Double
#Region "همه جزییات ترسیم شکل"
    ''' <summary>
    ''' Only the first two characters pick the picture. The Tag holds the section type, which is
    ''' later read for saving and for the e rule. An unmatched prefix keeps the previous image and
    ''' Tag.
    ''' </summary>
    Private Sub SetPicture()
        If LSet(ComboBox1.Text, 2) = "IP" Then
            PictureBox1.Image = My.Resources.IPE_B
            PictureBox1.Image.Tag = Sectype.I
        ElseIf LSet(ComboBox1.Text, 2) = "2I" Then
            PictureBox1.Image = My.Resources._2IPE_B
            PictureBox1.Image.Tag = Sectype.II
        ElseIf LSet(ComboBox1.Text, 2) = "2U" Then
            PictureBox1.Image = My.Resources._2UNP
            PictureBox1.Image.Tag = Sectype.UU
        ElseIf LSet(ComboBox1.Text, 2) = "Bo" Then
            PictureBox1.Image = My.Resources.Box
            PictureBox1.Image.Tag = Sectype.Box
        End If
    End Sub
    Private Sub frmSection_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        FillComboBox()
        SetPicture()
    End Sub
#End Region
#Region "ست کردن"
    ''' <summary>
    ''' CDbl throws on non-numeric text. All boxes are converted before any field is written, so
    ''' one bad box leaves nothing saved and the dialog open.
    ''' </summary>
    Private Sub SetConnection()
        Dim vH As Double = CDbl(txtH.Text), vB As Double = CDbl(txtB.Text), vtf As Double = CDbl(txttf.Text)
        Dim vtw As Double = CDbl(txttw.Text), vk As Double = CDbl(txtk.Text), ve As Double = CDbl(txte.Text)
        Dim vs As Double = CDbl(txtS.Text), vW As Double = CDbl(txtW.Text), vA As Double = CDbl(txtA.Text)

        frmMain.Connection.ColSec.Name = ComboBox1.Text
        frmMain.Connection.ColSec.H = vH
        frmMain.Connection.ColSec.B = vB
        frmMain.Connection.ColSec.tf = vtf
        frmMain.Connection.ColSec.tw = vtw
        frmMain.Connection.ColSec.k = vk
        frmMain.Connection.ColSec.e = ve
        frmMain.Connection.ColSec.s = vs
        frmMain.Connection.ColSec.W = vW
        frmMain.Connection.ColSec.A = vA
        frmMain.Connection.ColSec.type = CType(PictureBox1.Image.Tag, Sectype)

    End Sub
#End Region
#Region "ست کردن ارزش های برگرفته از اکسل"

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        SetPicture()
        SetValues()
    End Sub
    Private Sub SetValues()

        If clsSharedParam.frmSection(ComboBox1.Text).Name <> "" Then
            txtH.Text = clsSharedParam.frmSection(ComboBox1.Text).H
            txtB.Text = clsSharedParam.frmSection(ComboBox1.Text).B
            txttf.Text = clsSharedParam.frmSection(ComboBox1.Text).tf
            txttw.Text = clsSharedParam.frmSection(ComboBox1.Text).tw
            txtk.Text = clsSharedParam.frmSection(ComboBox1.Text).k
            txtS.Text = clsSharedParam.frmSection(ComboBox1.Text).s
            txtW.Text = clsSharedParam.frmSection(ComboBox1.Text).W
            txtA.Text = clsSharedParam.frmSection(ComboBox1.Text).A
            ' Example: H=200, tf=8.5 gives 183.
            txtH2tf.Text = clsSharedParam.frmSection(ComboBox1.Text).H - 2 * clsSharedParam.frmSection(ComboBox1.Text).tf
            txtH2k.Text = clsSharedParam.frmSection(ComboBox1.Text).H - 2 * (clsSharedParam.frmSection(ComboBox1.Text).k)
            ' Picking a library section always resets the gap to zero.
            txte.Text = 0.0

        End If

    End Sub

    Private Sub SetValuesPrimary()
        ComboBox1.Text = My.Forms.frmMain.Connection.ColSec.Name
        txtH.Text = My.Forms.frmMain.Connection.ColSec.H
        txtB.Text = My.Forms.frmMain.Connection.ColSec.B
        txttf.Text = My.Forms.frmMain.Connection.ColSec.tf
        txttw.Text = My.Forms.frmMain.Connection.ColSec.tw
        txtk.Text = My.Forms.frmMain.Connection.ColSec.k
        txtS.Text = My.Forms.frmMain.Connection.ColSec.s
        txtW.Text = My.Forms.frmMain.Connection.ColSec.W
        txtA.Text = My.Forms.frmMain.Connection.ColSec.A
        txtH2tf.Text = My.Forms.frmMain.Connection.ColSec.H - 2 * My.Forms.frmMain.Connection.ColSec.tf
        txtH2k.Text = My.Forms.frmMain.Connection.ColSec.H - 2 * (My.Forms.frmMain.Connection.ColSec.k)
        txte.Text = My.Forms.frmMain.Connection.ColSec.e
    End Sub
#End Region

    ' مثلاً برای حالتی که 2آیپی داریم و ورق فاصله ای بین آن ها هست
    Private Sub txte_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txte.Enter
        ' Keeps the gap from before the edit so Leave can take it back out of B. A gap that is not a
        ' number keeps the last one.
        If IsNumeric(txte.Text) Then Current_e = CDbl(txte.Text)
    End Sub

    ''' <summary>
    ''' Only for II and UU, and while B and the gap are numbers, B is rebuilt as the two outer parts
    ''' plus the new gap. Example: B=220 with old e=20 gives B0=100; a new e=30 makes B=230.
    ''' </summary>
    Private Sub txte_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txte.Leave
        If (PictureBox1.Image.Tag = Sectype.II Or PictureBox1.Image.Tag = Sectype.UU) AndAlso IsNumeric(txtB.Text) AndAlso IsNumeric(txte.Text) Then
            Dim B0 As Double = (CDbl(txtB.Text) - Current_e) / 2
            txtB.Text = (B0 * 2) + CDbl(txte.Text)
        Else
            Exit Sub

        End If
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            SetConnection()
        Catch ex As InvalidCastException
            MessageBox.Show(ex.Message)
            Exit Sub
        Catch ex As OverflowException
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
        frmMain.BtnCol.Text = ComboBox1.Text

        Me.Close()
    End Sub

    Private IsForBeam As Boolean
    Private IsForSecondBeam As Boolean
    Public Sub New(ByVal MyIsForBeam As Boolean, Optional ByVal MyIsForSecondBeam As Boolean = False)

        ' This call is required by the designer.
        InitializeComponent()
        IsForBeam = MyIsForBeam
        IsForSecondBeam = MyIsForSecondBeam
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub btnCancle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancle.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Load runs before Shown, so the saved name is put in the still-empty list and no
    ''' SelectedIndexChanged fires; the saved dimensions are not overwritten by library values.
    ''' </summary>
    Private Sub frmSection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetValuesPrimary()
    End Sub

End Class
