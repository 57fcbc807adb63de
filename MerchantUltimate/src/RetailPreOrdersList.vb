' Lists retail pre-orders from a MySQL database and opens a selected one in a detail form. A
' button click runs a single query and rebuilds the grid's columns by hand before binding the
' result table, so the column indexes set there must match the ones read later. Double-clicking a
' cell in the ID column passes that row's ID and customer name to the detail form and shows it
' inside the same MDI parent.
Imports MySqlConnector

Public Class RetailPreOrdersList


	Private Sub RetailPreOrdersList_Load(sender As Object, e As EventArgs) Handles MyBase.Load

	End Sub

	Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

		' Clearing both columns and data source lets repeated clicks rebuild the grid from scratch
		' instead of adding eight more columns each time.
		DataGridView1.Columns.Clear()
		DataGridView1.DataSource = Nothing

		Dim SQLcommand As New MySqlCommand
		' The inner joins drop any header without a matching customer, status or user. The LEFT
		' JOIN on the per-order aggregate keeps headers that have no detail rows, and their item
		' count and quantity come back as NULL. The newest IDs come first.
		SQLcommand.CommandText = "SELECT
								roh.pre_order_id,
								c.customer_name,
								ros.pre_order_status_name,
								rod.count_items,
								rod.total_qty_requested,
								roh.date_created,
								u.user_name,
								roh.comments
							FROM retail_pre_order_header as roh
							INNER JOIN customer as c on c.customer_id = roh.customer_id
							INNER JOIN retail_pre_order_status as ros on ros.pre_order_status_id = roh.pre_order_status_id
							INNER JOIN `user` as u on u.user_id = roh.user_id
							LEFT JOIN (
								SELECT 
									x.pre_order_id,
									COUNT(*) as 'count_items',
									SUM(x.quantity_requested) as 'total_qty_requested'
								FROM retail_pre_order_detail as x
								GROUP BY x.pre_order_id
							) as rod on rod.pre_order_id = roh.pre_order_id ORDER BY roh.pre_order_id DESC;"
		Dim ModelDataSet As DataSet = _GetDataSet(SQLcommand, "ds_resultlist")

		Dim count_rows As Integer = ModelDataSet.Tables(0).Rows.Count

		' With no rows the grid stays empty, because it was cleared above.
		If count_rows <= 0 Then
			GroupBox2.Text = "Resultados: 0"
			MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Sin resultados")
		Else
			GroupBox2.Text = "Resultado: " & count_rows & " registros"

			' Turning off auto-generation means only the columns defined below appear, each bound
			' through its DataPropertyName.
			DataGridView1.AutoGenerateColumns = False
			' This creates eight plain columns at indexes 0–7. Inserting the checkbox at index 0
			' shifts them to 1–8, which is why the settings below address indexes 1 through 8.
			DataGridView1.ColumnCount = 8

			Dim chk As New DataGridViewCheckBoxColumn
			chk.HeaderText = ""
			chk.Width = 25
			chk.Name = "chk"
			DataGridView1.Columns.Insert(0, chk)

			DataGridView1.Columns(1).Name = "pre_order_id"
			DataGridView1.Columns(1).HeaderText = "#PreOrdenID"
			DataGridView1.Columns(1).DataPropertyName = "pre_order_id"
			DataGridView1.Columns(1).AutoSizeMode =
				System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
			DataGridView1.Columns(1).ReadOnly = True
			DataGridView1.Columns(1).Visible = True

			DataGridView1.Columns(2).Name = "customer_name"
			DataGridView1.Columns(2).HeaderText = "Cliente"
			DataGridView1.Columns(2).DataPropertyName = "customer_name"
			DataGridView1.Columns(2).ReadOnly = True
			DataGridView1.Columns(2).AutoSizeMode =
				System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells

			DataGridView1.Columns(3).Name = "pre_order_status_name"
			DataGridView1.Columns(3).HeaderText = "Estatus"
			DataGridView1.Columns(3).DataPropertyName = "pre_order_status_name"
			DataGridView1.Columns(3).AutoSizeMode =
				System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
			DataGridView1.Columns(3).ReadOnly = True

			DataGridView1.Columns(4).Name = "count_items"
			DataGridView1.Columns(4).HeaderText = "Items"
			DataGridView1.Columns(4).DataPropertyName = "count_items"
			DataGridView1.Columns(4).AutoSizeMode =
				System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
			DataGridView1.Columns(4).ReadOnly = True

			DataGridView1.Columns(5).Name = "total_qty_requested"
			DataGridView1.Columns(5).HeaderText = "TotalPiezas"
			DataGridView1.Columns(5).DataPropertyName = "total_qty_requested"
			DataGridView1.Columns(5).AutoSizeMode =
				System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
			DataGridView1.Columns(5).ReadOnly = True

			DataGridView1.Columns(6).Name = "date_created"
			DataGridView1.Columns(6).HeaderText = "FechaCreacion"
			DataGridView1.Columns(6).DataPropertyName = "date_created"
			DataGridView1.Columns(6).AutoSizeMode =
				System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
			DataGridView1.Columns(6).ReadOnly = True

			' The display order differs from the SELECT order: comments appear before user_name.
			' This works because binding matches on DataPropertyName, not position.
			DataGridView1.Columns(7).Name = "comments"
			DataGridView1.Columns(7).HeaderText = "Comentarios"
			DataGridView1.Columns(7).DataPropertyName = "comments"
			DataGridView1.Columns(7).AutoSizeMode =
				System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
			DataGridView1.Columns(7).ReadOnly = True

			DataGridView1.Columns(8).Name = "user_name"
			DataGridView1.Columns(8).HeaderText = "CreadoPor"
			DataGridView1.Columns(8).DataPropertyName = "user_name"
			DataGridView1.Columns(8).AutoSizeMode =
				System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
			DataGridView1.Columns(8).ReadOnly = True

			' Binding happens only after every column is mapped, so the rows fill the predefined
			' columns.
			DataGridView1.DataSource = ModelDataSet.Tables(0)

		End If
	End Sub


	Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
		' Only the ID column at index 1 opens the detail view. Double-clicks elsewhere, including
		' the checkbox column, do nothing.
		If e.ColumnIndex = 1 Then
			' The cells are read by the column names set in Button1_Click, so those names must
			' stay in step with this lookup.
			Dim preorderid As Integer = DataGridView1.CurrentRow.Cells("pre_order_id").Value
			Dim customername As String = DataGridView1.CurrentRow.Cells("customer_name").Value

			' The detail form's text boxes are filled before Show, so they already hold the
			' pre-order ID and customer name when it appears.
			WarehouseRetailPreOrdersDetail.PreOrderIDTxt.Text = preorderid
			WarehouseRetailPreOrdersDetail.CustomerNameTxt.Text = customername

			WarehouseRetailPreOrdersDetail.MdiParent = Me.MdiParent
			Call WarehouseRetailPreOrdersDetail.Show()
		End If
	End Sub
End Class
