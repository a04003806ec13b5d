''' <summary>
''' Opened by changeUser. tryLogin hides this form when the login or log-off succeeds; after a
''' wrong password it stays open.
''' </summary>
Public Class frmLogin
    Private Sub btnLogin_Click(sender As Object, e As EventArgs) Handles btnLogin.Click
        ' cbUser holds one item per agent in list order, so its index is the agent index. With no
        ' agent selected the abbreviation is empty and the login fails without a message.
        tryLogin(getAgentAbbreviation(cbUser.SelectedIndex), tbPassword.Text, True)
    End Sub

    Private Sub btnLogOut_Click(sender As Object, e As EventArgs) Handles btnLogOut.Click
        tryLogin("Off", "")
    End Sub

    Private Sub frmLogin_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The password is never kept between two openings.
        tbPassword.Text = ""
        tbPassword.Select()
    End Sub
End Class
