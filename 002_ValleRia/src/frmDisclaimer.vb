''' <summary>
''' Shows Disclaimer.rtf from the program folder and stores the choice in bl_AcceptDisclaimer. The
''' flag is reset on every load and becomes True only through Accept, so closing the window any
''' other way leaves it False.
''' </summary>
Public Class frmDisclaimer

    Private Sub frmDisclaimer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bl_AcceptDisclaimer = False
        rtbDisclaimer.LoadFile(Application.StartupPath & "\Disclaimer.rtf")
    End Sub

    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        bl_AcceptDisclaimer = True
        Close()
    End Sub

    Private Sub btnDecline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDecline.Click
        bl_AcceptDisclaimer = False
        Close()
    End Sub

End Class
