Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents TimerDeletefeedback As System.Windows.Forms.Timer
    Friend WithEvents lbltestconnection As System.Windows.Forms.Label
    Friend WithEvents btnTestConnection As System.Windows.Forms.Button
    Friend WithEvents TimerForDisplay As System.Windows.Forms.Timer
    Friend WithEvents TimerUploadusedTime As System.Windows.Forms.Timer

    Friend WithEvents lblfeedback2 As System.Windows.Forms.Label
    Friend WithEvents ChkChangepassword As System.Windows.Forms.CheckBox
    Friend WithEvents txtOldPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtpSWDAdminConfirm As System.Windows.Forms.TextBox
    Friend WithEvents txtPSWDadmin As System.Windows.Forms.TextBox
    Friend WithEvents lblnewpaswd As System.Windows.Forms.Label
    Friend WithEvents lblconfimrNewpaswd As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtOldPswd As System.Windows.Forms.TextBox
    Friend WithEvents txtNewPswd2 As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtNewPswd1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtUsername As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label

    Friend WithEvents rdoChangepswd As System.Windows.Forms.RadioButton
    Friend WithEvents lblFeedbackB As System.Windows.Forms.Label
    Friend WithEvents txtPCNAME As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnDefault As System.Windows.Forms.Button
    Friend WithEvents txtY As System.Windows.Forms.TextBox
    Friend WithEvents txtX As System.Windows.Forms.TextBox
    Friend WithEvents chkCloseprogms As System.Windows.Forms.CheckBox
    Friend WithEvents txtleftsideoptionbuttontext As System.Windows.Forms.TextBox
    Friend WithEvents btnadvert As System.Windows.Forms.Label
End Class
