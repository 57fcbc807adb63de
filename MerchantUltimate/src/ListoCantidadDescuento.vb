Imports Telerik.WinControls

Public Class ListoCantidadDescuento
    Private Sub BtnAceptar_Click(sender As Object, e As EventArgs) Handles BtnAceptar.Click
        If TexCantidadNC.Text = "" OrElse Not IsNumeric(TexCantidadNC.Text) Then
            MsgBox("Debe de introducir una cantidad valida", MsgBoxStyle.Information)
            Return
        End If
        ' Only an empty or non-numeric entry is stopped; any other text goes to CantidadNC.
        BitacoraFacturacionListo.CantidadNC = TexCantidadNC.Text
        Me.Close()
    End Sub
End Class
