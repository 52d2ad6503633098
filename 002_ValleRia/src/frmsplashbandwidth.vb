''' <summary>
''' Reuses the splash form to say the bandwidth is used up. The shared bl_bandwidthsplash stays True
''' from load until close, so it shows whether this form is open.
''' </summary>
Public Class frmsplashbandwidth
    Inherits frmSplash

    Public Sub New()
        Text = "No bandwidth left"
        lblmesg.Text = "Your bandwidth is used up! The browser is being closed."
    End Sub

    Private Sub frmsplashbandwidth_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bl_bandwidthsplash = True
    End Sub

    Private Sub frmsplashbandwidth_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        bl_bandwidthsplash = False
    End Sub

End Class
