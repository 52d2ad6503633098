''' <summary>
''' Reuses the splash form to warn that under 5 MB of bandwidth remain.
''' </summary>
Public Class frmSplashMBWarning
    Inherits frmSplash

    Public Sub New()
        Text = "Bandwidth almost used up"
        lblmesg.Text = "Less than 5 MB of your bandwidth is left!"
    End Sub

End Class
