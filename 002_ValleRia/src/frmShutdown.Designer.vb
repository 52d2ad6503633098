<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShutdown
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnShutdown = New System.Windows.Forms.Button
        Me.btnRestart = New System.Windows.Forms.Button
        Me.btnLogoff = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnShutdown
        '
        Me.btnShutdown.Location = New System.Drawing.Point(8, 8)
        Me.btnShutdown.Name = "btnShutdown"
        Me.btnShutdown.Size = New System.Drawing.Size(80, 32)
        Me.btnShutdown.TabIndex = 0
        Me.btnShutdown.Text = "&Shut down"
        '
        'btnRestart
        '
        Me.btnRestart.Location = New System.Drawing.Point(96, 8)
        Me.btnRestart.Name = "btnRestart"
        Me.btnRestart.Size = New System.Drawing.Size(80, 32)
        Me.btnRestart.TabIndex = 1
        Me.btnRestart.Text = "&Restart"
        '
        'btnLogoff
        '
        Me.btnLogoff.Location = New System.Drawing.Point(184, 8)
        Me.btnLogoff.Name = "btnLogoff"
        Me.btnLogoff.Size = New System.Drawing.Size(80, 32)
        Me.btnLogoff.TabIndex = 2
        Me.btnLogoff.Text = "&Log off"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(272, 8)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 32)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Cancel"
        '
        'frmShutdown
        '
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(360, 48)
        Me.Controls.Add(Me.btnShutdown)
        Me.Controls.Add(Me.btnRestart)
        Me.Controls.Add(Me.btnLogoff)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmShutdown"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Shut down this PC"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnShutdown As System.Windows.Forms.Button
    Friend WithEvents btnRestart As System.Windows.Forms.Button
    Friend WithEvents btnLogoff As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
