Public Class Disclaimer

    Private Sub cmdAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAccept.Click
        Disclaimer_Accepted = True
        Me.Close()
    End Sub

    Private Sub cmdDecline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDecline.Click
        Disclaimer_Accepted = False
        Me.Close()
    End Sub

End Class
