''' <summary>Shows the guide to the menus held in the HelpFile resource.</summary>
Public Class Help

    Private Sub Help_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtHelp.Text = System.Text.Encoding.UTF8.GetString(My.Resources.HelpFile)
        txtHelp.Select(0, 0)
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
