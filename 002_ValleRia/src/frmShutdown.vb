''' <summary>
''' Each button passes a code to Form1.setShutdownMode and closes the form: "5" shuts down, "6"
''' restarts and "4" logs off. Closing the form any other way sends nothing.
''' </summary>
Public Class frmShutdown

    Private Sub btnShutdown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShutdown.Click
        Form1.setShutdownMode("5")
        Close()
    End Sub

    Private Sub btnRestart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestart.Click
        Form1.setShutdownMode("6")
        Close()
    End Sub

    Private Sub btnLogoff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogoff.Click
        Form1.setShutdownMode("4")
        Close()
    End Sub

End Class
