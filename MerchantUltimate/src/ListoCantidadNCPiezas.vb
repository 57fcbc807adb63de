' Collects a quantity above 1 for BitacoraFacturacionListo.CantidadNC, storing the entered text on
' accept or 0 on cancel, then closes the form.
Imports Telerik.WinControls
Public Class ListoCantidadNCPiezas
    Private Sub BtnAceptar_Click(sender As Object, e As EventArgs) Handles BtnAceptar.Click
        If TexCantidadNC.Text = "" OrElse Not IsNumeric(TexCantidadNC.Text) Then
            MsgBox("Debe de introducir una cantidad valida", MsgBoxStyle.Information)
            Return
        End If
        ' The text is converted to a number for this test, so 1 or 0.5 is refused while 1.5 or 2
        ' passes.
        If TexCantidadNC.Text <= 1 Then
            MsgBox("La Cantidad debe de ser mayor a 1", MsgBoxStyle.Information)
            Return
        End If
        BitacoraFacturacionListo.CantidadNC = TexCantidadNC.Text
        Me.Close()
    End Sub
    Private Sub BtnCancelar_Click(sender As Object, e As EventArgs) Handles BtnCancelar.Click
        BitacoraFacturacionListo.CantidadNC = 0
        Me.Close()
    End Sub
End Class
