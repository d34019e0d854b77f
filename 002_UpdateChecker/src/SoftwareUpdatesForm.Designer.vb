<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SoftwareUpdatesForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SoftwareUpdatesForm))
        Me.updatesDataGridView = New System.Windows.Forms.DataGridView()
        Me.updatesTitleLabel = New System.Windows.Forms.Label()
        Me.updatesCloseButton = New System.Windows.Forms.Button()
        Me.doNotCheckAgainCB = New System.Windows.Forms.CheckBox()
        Me.knownIssuesButton = New System.Windows.Forms.Button()
        Me.lastUpdatedLabel = New System.Windows.Forms.Label()
        CType(Me.updatesDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'updatesDataGridView
        '
        Me.updatesDataGridView.AllowUserToAddRows = False
        Me.updatesDataGridView.AllowUserToDeleteRows = False
        Me.updatesDataGridView.AllowUserToResizeColumns = False
        Me.updatesDataGridView.AllowUserToResizeRows = False
        Me.updatesDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.updatesDataGridView.Location = New System.Drawing.Point(40, 65)
        Me.updatesDataGridView.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.updatesDataGridView.Name = "updatesDataGridView"
        Me.updatesDataGridView.ReadOnly = True
        Me.updatesDataGridView.Size = New System.Drawing.Size(911, 391)
        Me.updatesDataGridView.TabIndex = 0
        '
        'updatesTitleLabel
        '
        Me.updatesTitleLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.updatesTitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.updatesTitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.updatesTitleLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.updatesTitleLabel.Location = New System.Drawing.Point(39, 17)
        Me.updatesTitleLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.updatesTitleLabel.Name = "updatesTitleLabel"
        Me.updatesTitleLabel.Size = New System.Drawing.Size(916, 37)
        Me.updatesTitleLabel.TabIndex = 2
        Me.updatesTitleLabel.Text = "Installed ZENLELIX Software and Utilities"
        Me.updatesTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'updatesCloseButton
        '
        Me.updatesCloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.updatesCloseButton.Location = New System.Drawing.Point(851, 526)
        Me.updatesCloseButton.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.updatesCloseButton.Name = "updatesCloseButton"
        Me.updatesCloseButton.Size = New System.Drawing.Size(100, 28)
        Me.updatesCloseButton.TabIndex = 3
        Me.updatesCloseButton.Text = "Close"
        Me.updatesCloseButton.UseVisualStyleBackColor = True
        '
        'doNotCheckAgainCB
        '
        Me.doNotCheckAgainCB.AutoSize = True
        Me.doNotCheckAgainCB.Location = New System.Drawing.Point(40, 526)
        Me.doNotCheckAgainCB.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.doNotCheckAgainCB.Name = "doNotCheckAgainCB"
        Me.doNotCheckAgainCB.Size = New System.Drawing.Size(356, 21)
        Me.doNotCheckAgainCB.TabIndex = 4
        Me.doNotCheckAgainCB.Text = "Do not check for updates until the next new version."
        Me.doNotCheckAgainCB.UseVisualStyleBackColor = True
        '
        'knownIssuesButton
        '
        Me.knownIssuesButton.Location = New System.Drawing.Point(40, 479)
        Me.knownIssuesButton.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.knownIssuesButton.Name = "knownIssuesButton"
        Me.knownIssuesButton.Size = New System.Drawing.Size(121, 28)
        Me.knownIssuesButton.TabIndex = 5
        Me.knownIssuesButton.Text = "Known Issues"
        Me.knownIssuesButton.UseVisualStyleBackColor = True
        Me.knownIssuesButton.Visible = False
        '
        'lastUpdatedLabel
        '
        Me.lastUpdatedLabel.AutoSize = True
        Me.lastUpdatedLabel.Location = New System.Drawing.Point(176, 486)
        Me.lastUpdatedLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lastUpdatedLabel.Name = "lastUpdatedLabel"
        Me.lastUpdatedLabel.Size = New System.Drawing.Size(115, 17)
        Me.lastUpdatedLabel.TabIndex = 6
        Me.lastUpdatedLabel.Text = "Last updated on "
        Me.lastUpdatedLabel.Visible = False
        '
        'SoftwareUpdatesForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CancelButton = Me.updatesCloseButton
        Me.ClientSize = New System.Drawing.Size(999, 575)
        Me.ControlBox = False
        Me.Controls.Add(Me.lastUpdatedLabel)
        Me.Controls.Add(Me.knownIssuesButton)
        Me.Controls.Add(Me.doNotCheckAgainCB)
        Me.Controls.Add(Me.updatesCloseButton)
        Me.Controls.Add(Me.updatesTitleLabel)
        Me.Controls.Add(Me.updatesDataGridView)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.Name = "SoftwareUpdatesForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Software Updates"
        CType(Me.updatesDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents updatesDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents updatesTitleLabel As System.Windows.Forms.Label
    Friend WithEvents updatesCloseButton As System.Windows.Forms.Button
    Friend WithEvents doNotCheckAgainCB As System.Windows.Forms.CheckBox
    Friend WithEvents knownIssuesButton As System.Windows.Forms.Button
    Friend WithEvents lastUpdatedLabel As System.Windows.Forms.Label
End Class
