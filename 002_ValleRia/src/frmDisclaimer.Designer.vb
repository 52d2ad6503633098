<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDisclaimer
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.rtbDisclaimer = New System.Windows.Forms.RichTextBox
        Me.btnAccept = New System.Windows.Forms.Button
        Me.btnDecline = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'rtbDisclaimer
        '
        Me.rtbDisclaimer.Location = New System.Drawing.Point(8, 8)
        Me.rtbDisclaimer.Name = "rtbDisclaimer"
        Me.rtbDisclaimer.ReadOnly = True
        Me.rtbDisclaimer.Size = New System.Drawing.Size(576, 368)
        Me.rtbDisclaimer.TabStop = False
        '
        'btnAccept
        '
        Me.btnAccept.Location = New System.Drawing.Point(200, 384)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(88, 32)
        Me.btnAccept.TabIndex = 0
        Me.btnAccept.Text = "&Accept"
        '
        'btnDecline
        '
        Me.btnDecline.Location = New System.Drawing.Point(304, 384)
        Me.btnDecline.Name = "btnDecline"
        Me.btnDecline.Size = New System.Drawing.Size(88, 32)
        Me.btnDecline.TabIndex = 1
        Me.btnDecline.Text = "&Decline"
        '
        'frmDisclaimer
        '
        Me.ClientSize = New System.Drawing.Size(592, 440)
        Me.ControlBox = False
        Me.Controls.Add(Me.rtbDisclaimer)
        Me.Controls.Add(Me.btnAccept)
        Me.Controls.Add(Me.btnDecline)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmDisclaimer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Disclaimer"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rtbDisclaimer As System.Windows.Forms.RichTextBox
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents btnDecline As System.Windows.Forms.Button
End Class
