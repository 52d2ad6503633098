''' <summary>
''' Checks the trimmed password with Logintempadmin. On success it sets Form1.bl_logoff and closes;
''' otherwise it reports the error and refocuses the box.
''' </summary>
Public Class frmtempadminPSWD

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim mydbconn1 As New ClsMDBConn
        If mydbconn1.Logintempadmin(Trim(txtPassword.Text)) Then
            Form1.bl_logoff = True
            Close()
        Else
            lblfeedback.Text = "Wrong password!"
            txtPassword.Focus()
        End If
    End Sub

End Class
