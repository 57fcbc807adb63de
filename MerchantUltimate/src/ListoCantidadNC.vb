''' <summary>
''' Asks for a quantity and, only when the text is numeric, stores it as a Double in
''' BitacoraFacturacionListo.CantidadNC, then closes.
''' </summary>
Public Class ListoCantidadNC
    Private Sub BtnAceptar_Click(sender As Object, e As EventArgs) Handles BtnAceptar.Click
        ' Empty or non-numeric text keeps the form open and leaves CantidadNC unchanged.
        If TexCantidadNC.Text = "" OrElse Not IsNumeric(TexCantidadNC.Text) Then
            MsgBox("Debe de introducir una cantidad valida", MsgBoxStyle.Information)
        Else
            BitacoraFacturacionListo.CantidadNC = CDbl(TexCantidadNC.Text)
            Me.Close()
        End If
    End Sub
End Class
