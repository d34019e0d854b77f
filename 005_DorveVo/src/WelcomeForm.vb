Option Strict Off
Option Explicit On

''' <summary>
''' Start-up greeting shown modally by Interop.MainForm.ShowWelcomeForm: the program name and an OK
''' button that closes it.
''' </summary>
Public Class WelcomeForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblWelcome As Label
    Friend WithEvents cmdOK As Button

    ''' <summary>
    ''' Builds the dialog in code. The OK button carries DialogResult.OK and is also the
    ''' AcceptButton, so pressing Enter or clicking it ends a modal ShowDialog with OK.
    ''' </summary>
    Public Sub New()
        Me.Text = "Welcome"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.ClientSize = New Size(360, 140)
        lblWelcome = New Label
        lblWelcome.SetBounds(12, 12, 336, 80)
        lblWelcome.TextAlign = ContentAlignment.MiddleCenter
        ' The program name is read once, here at construction; a later change to ProgramName does
        ' not update an open form.
        lblWelcome.Text = "Welcome to " & xApplication.MDIMe.ProgramName
        cmdOK = New Button
        cmdOK.Text = "OK"
        cmdOK.SetBounds(140, 100, 80, 28)
        cmdOK.DialogResult = DialogResult.OK
        Me.Controls.Add(lblWelcome)
        Me.Controls.Add(cmdOK)
        Me.AcceptButton = cmdOK
    End Sub

    ''' <summary>
    ''' The button's DialogResult closes the form only when it is shown modally, so Close also
    ''' covers a form opened with Show.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

End Class
