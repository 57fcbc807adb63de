Imports MySqlConnector
''' <summary>
''' The login MDIParent1_Load asks for. An active user whose e-mail and password match gets their
''' row in ModelUser.ds_userinfo and their id and e-mail in MDIParent1's status labels; a cancelled
''' login leaves UserID_lbl at "0", and MDIParent1 then closes.
''' </summary>
Public Class Loginfrm

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT * FROM `user` WHERE email = @email AND password = @password AND active = 1"
        cmd.Parameters.AddWithValue("@email", EmailTxt.Text)
        cmd.Parameters.AddWithValue("@password", PasswordTxt.Text)
        Dim ds As DataSet = _GetDataSet(cmd, "user")
        If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
            MsgBox("Usuario o contraseña incorrectos", MsgBoxStyle.Critical, "Error")
            PasswordTxt.Text = ""
            Exit Sub
        End If
        ModelUser.ds_userinfo = ds
        MDIParent1.UserID_lbl.Text = ds.Tables(0).Rows(0)("user_id").ToString
        MDIParent1.UserEmail_lbl.Text = ds.Tables(0).Rows(0)("email").ToString
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class
