Imports MySqlConnector
''' <summary>
''' Asks for the login of a user with alpha level (user.alpha_level = 1). On success the user's id
''' goes to MDIParent1.AlphaLevelLBL, which the caller checks; otherwise the label stays "0".
''' </summary>
Public Class LoginAlphaLevel

    Private Sub LoginAlphaLevel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Each request needs its own authorization.
        MDIParent1.AlphaLevelLBL.Text = "0"
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT user_id FROM `user` WHERE email = @email AND password = @password AND active = 1 AND alpha_level = 1"
        cmd.Parameters.AddWithValue("@email", EmailTxt.Text)
        cmd.Parameters.AddWithValue("@password", PasswordTxt.Text)
        ' _execScalar answers "0" when no user matches.
        Dim user_id As String = _execScalar(cmd)
        If user_id = "0" Then
            MsgBox("Usuario o contraseña incorrectos, o sin autorizacion nivel alfa", MsgBoxStyle.Critical, "Error")
            PasswordTxt.Text = ""
            Exit Sub
        End If
        MDIParent1.AlphaLevelLBL.Text = user_id
        Me.Dispose()
    End Sub

End Class
