''' <summary>
''' Copies the text of WarehouseNameTxt into a form-level field when the form loads and when Button2
''' is clicked.
''' </summary>
Public Class WarehouseAlert


    Dim comentario = ""
    Private Sub WarehouseAlert_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        comentario = WarehouseNameTxt.Text
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        comentario = WarehouseNameTxt.Text
    End Sub
End Class
