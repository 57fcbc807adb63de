''' <summary>
''' Shows what the marketplace answered for each listing of a bulk action: CatPublicacionesML
''' fills DataGridView1 (SKU, publication, action, response) and opens it as a dialog.
''' </summary>
Public Class ProductApiResponseList

End Class
