<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplash
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblmesg = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblmesg
        '
        Me.lblmesg.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmesg.ForeColor = System.Drawing.Color.DarkRed
        Me.lblmesg.Location = New System.Drawing.Point(8, 8)
        Me.lblmesg.Name = "lblmesg"
        Me.lblmesg.Size = New System.Drawing.Size(280, 48)
        Me.lblmesg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(112, 64)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(72, 24)
        Me.btnOK.Text = "&OK"
        '
        'frmSplash
        '
        Me.AcceptButton = Me.btnOK
        Me.ClientSize = New System.Drawing.Size(296, 96)
        Me.Controls.Add(Me.lblmesg)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSplash"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblmesg As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
