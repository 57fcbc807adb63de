' Looks up products for the warehouse stock-take screen and shows them in a grid. Results come
' from the MySQL product table, or from the rows already held in WarehouseStockTake.dssample when
' that screen's offline checkbox is ticked. The button and the Enter key both check that same
' checkbox to pick the path. Double-clicking a result writes its product_id and quantity_label
' into WarehouseStockTake's controls, calls that form's _KeyPressEnter and closes this form.
Imports MySqlConnector

Public Class WarehouseCycleInventoryProductSearch

	Private Sub WarehouseCycleInventoryProductSearch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		' The label shows the offline state only as it was at load time, but each search checks
		' the checkbox again.
		If WarehouseStockTake.ChkOffline.Checked = True Then
			OfflineModeAlertLBL.Visible = True
		Else
			OfflineModeAlertLBL.Visible = False
		End If

		' Focuses the search box so the user can type at once.
		SearchTxt.Select()
	End Sub

	Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
		If WarehouseStockTake.ChkOffline.Checked = True Then
            _SearchOffline()

        Else
			_Search()
		End If
	End Sub

	Private Sub _Search()
        ' Removes the columns and binding left by any earlier search, from either path, so the
        ' five columns below are built fresh.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        Dim cmd As MySqlConnector.MySqlCommand = New MySqlConnector.MySqlCommand
        Dim search As String = SearchTxt.Text

        ' Matches the text anywhere in seller_sku and product_name joined together, so a term can
        ' span both. For example, SKU "AB12" and name "Shirt" join to "AB12Shirt", which matches
        ' "12Sh". Kits and rows whose codebar is '0' are left out.
        cmd.CommandText = "SELECT
								p.product_id,
								p.seller_sku,
								p.product_name,
								p.codebar,
                                p.quantity_label
							FROM
								product AS p 
							WHERE
								p.codebar <> '0' 
								AND is_kit = 0
								AND CONCAT(seller_sku,product_name) like CONCAT('%', @search, '%')"
        ' Because the text is a parameter, quotes in it do not change the statement, but % and _
        ' still act as LIKE wildcards.
        cmd.Parameters.AddWithValue("@search", search)
        Dim ds As DataSet = ModelMain._GetDataSet(cmd, "ds_1")
        Dim i As Integer = ds.Tables(0).Rows.Count

        ' With no rows, the grid is left without columns and an error box is shown.
        If i <= 0 Then
            GroupBox2.Text = "Resultados: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        Else
            GroupBox2.Text = "Resultado: " & i & " registros"

            ' Only these five columns appear. Each is bound through DataPropertyName to the query
            ' column of the same name, and product_id is shown under the header "SKU".
            DataGridView1.AutoGenerateColumns = False
            DataGridView1.ColumnCount = 5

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

            DataGridView1.Columns(4).Name = "quantity_label"
            DataGridView1.Columns(4).HeaderText = "Num.Cajas"
            DataGridView1.Columns(4).DataPropertyName = "quantity_label"
            DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(4).ReadOnly = True

            DataGridView1.DataSource = ds.Tables(0)

        End If
    End Sub
	Private Sub _SearchOffline()
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        Dim product_id, seller_sku, product_name, codebar, quantity_label As String
        Dim search As String = SearchTxt.Text

        ' These columns are unbound and are filled row by row from the cached table below.
        DataGridView1.ColumnCount = 5

        DataGridView1.Columns(0).Name = "product_id"
        DataGridView1.Columns(0).HeaderText = "SKU"
        DataGridView1.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(0).ReadOnly = True
        DataGridView1.Columns(0).Visible = True

        DataGridView1.Columns(1).Name = "seller_sku"
        DataGridView1.Columns(1).HeaderText = "SellerSku"
        DataGridView1.Columns(1).ReadOnly = True
        DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells


        DataGridView1.Columns(2).Name = "product_name"
        DataGridView1.Columns(2).HeaderText = "Item"
        DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(2).ReadOnly = True

        DataGridView1.Columns(3).Name = "codebar"
        DataGridView1.Columns(3).HeaderText = "UPC"
        DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(3).ReadOnly = True

        DataGridView1.Columns(4).Name = "quantity_label"
        DataGridView1.Columns(4).HeaderText = "No Cajas"
        DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(4).ReadOnly = True


        ' Reads columns 0 to 4 by position as product_id, seller_sku, product_name, codebar and
        ' quantity_label. Any other column order in dssample would put values under the wrong
        ' headers.
        For Each row As DataRow In WarehouseStockTake.dssample.Tables(0).Rows
            product_id = row(0).ToString()
            seller_sku = row(1).ToString()
            product_name = row(2).ToString()
            codebar = row(3).ToString()
            quantity_label = row(4).ToString()

            ' Unlike the online query, codebar, product_id and seller_sku must equal the text
            ' exactly, while product_name matches a case-insensitive substring. "shirt" finds
            ' "Blue Shirt", but "AB1" does not find SKU "AB12". An empty search lists every row,
            ' since InStr returns 1 for an empty search string. This path sets no result count and
            ' shows no message.
            If codebar = search Or product_id = search Or seller_sku = search Or InStr(1, product_name, search, vbTextCompare) > 0 Then
                Dim row1 As String() = New String() {product_id, seller_sku, product_name, codebar, quantity_label}
                DataGridView1.Rows.Add(row1)

            End If
        Next
    End Sub


    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Double-clicking the header row gives RowIndex -1, which is ignored.
        If e.RowIndex < 0 Then Exit Sub
        ' Both search paths must name their columns "product_id" and "quantity_label", because the
        ' cells are looked up here by those names. The value sent to the barcode box is the
        ' product_id cell.
        Dim product_id As String = DataGridView1.CurrentRow.Cells("product_id").Value
        Dim boxesnum As String = DataGridView1.CurrentRow.Cells("quantity_label").Value
        ' Both values are set on the stock-take form before its _KeyPressEnter is called, and then
        ' this form closes.
        WarehouseStockTake.SearchCodeBarTxt.Text = product_id
        WarehouseStockTake.BoxQuantitySelectedLbl.Text = boxesnum
        WarehouseStockTake.SearchCodeBarTxt.Select()
        WarehouseStockTake._KeyPressEnter()
        Me.Close()
    End Sub

	Private Sub SearchTxt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles SearchTxt.KeyPress
		' Enter runs the same mode check and search as the button.
		If e.KeyChar = Convert.ToChar(Keys.Enter) Then
			If WarehouseStockTake.ChkOffline.Checked = True Then
                _SearchOffline()
            Else
                _Search()
            End If
		End If
	End Sub
End Class
