' Searches products by text and lists matches in a grid, then prompts for a quantity when a row is
' double-clicked. _Search runs a parameterised query through ModelMain._GetDataSet and binds the
' first table to four columns it builds itself. The double-click handler reads the selected row by
' those column names, so it relies on _Search having run first.
Imports System.Data
Imports MySqlConnector
Public Class WarehouseStockTakeAddProductTo2ndCount

    Private Sub WarehouseStockTakeAddProductTo2ndCount_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MdiParent = MDIParent1
        SearchTxt.Select()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        _Search()
    End Sub


    Private Sub _Search()
        ' Clearing the columns first keeps each new search from adding four more columns beside
        ' the previous set.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        Dim myCommand As New MySqlCommand
        Dim ds As DataSet
        Dim num_rows As Integer
        Dim _search As String = SearchTxt.Text


        ' Kits and rows whose codebar is '0' are left out. Seller SKU and name are joined with no
        ' separator, so "AB1" plus "Cable" becomes "AB1Cable", and "1Ca" would match. In MySQL,
        ' CONCAT gives NULL if either field is NULL, so such products never match.
        myCommand.CommandText = "SELECT
								p.product_id,
								p.seller_sku,
								p.product_name,
								p.codebar 
							FROM
								product AS p 
							WHERE
								p.codebar <> '0' 
								AND is_kit = 0
								AND CONCAT(seller_sku,product_name) like @search"
        ' Wrapping the text in % makes it a substring match, and an empty box matches every
        ' eligible product.
        myCommand.Parameters.AddWithValue("@search", "%" & _search & "%")
        ds = ModelMain._GetDataSet(myCommand, "ds_1")

        num_rows = ds.Tables(0).Rows.Count

        If (num_rows > 0) Then
            GroupBox2.Text = "Resultado: " & num_rows & " registros"
            ' Columns are bound through DataPropertyName, so only these four fields show. Their
            ' Names are the keys the double-click handler reads.
            DataGridView1.AutoGenerateColumns = False
            DataGridView1.ColumnCount = 4
            DataGridView1.Columns(0).Name = "product_id"
            DataGridView1.Columns(0).HeaderText = "SKU"
            DataGridView1.Columns(0).DataPropertyName = "product_id"
            DataGridView1.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(0).ReadOnly = True
            DataGridView1.Columns(0).Visible = True
            DataGridView1.Columns(1).Name = "seller_sku"
            DataGridView1.Columns(1).HeaderText = "SellerSku"
            DataGridView1.Columns(1).DataPropertyName = "seller_sku"
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

            DataGridView1.Columns(2).Name = "product_name"
            DataGridView1.Columns(2).HeaderText = "Item"
            DataGridView1.Columns(2).DataPropertyName = "product_name"
            DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(2).ReadOnly = True

            DataGridView1.Columns(3).Name = "codebar"
            DataGridView1.Columns(3).HeaderText = "UPC"
            DataGridView1.Columns(3).DataPropertyName = "codebar"
            DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(3).ReadOnly = True

            DataGridView1.DataSource = ds.Tables(0)
        Else
            GroupBox2.Text = "Resultados: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        End If
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        Dim _SKU As String = CStr(DataGridView1.CurrentRow.Cells("product_id").Value)
        Dim _SellerSKU As String = CStr(DataGridView1.CurrentRow.Cells("seller_sku").Value)
        Dim _ItemName As String = CStr(DataGridView1.CurrentRow.Cells("product_name").Value)
        Dim _UPC As String = CStr(DataGridView1.CurrentRow.Cells("codebar").Value)
        Dim _value As Integer
        ' A cancelled prompt returns an empty string and non-numeric text fails to parse, so both
        ' leave _value at 0 and fail the check below.
        Integer.TryParse(InputBox("Ingrese cantidad", "Agregar Producto", CStr(1)), _value)
        If _value > 0 Then
        End If
    End Sub
End Class
