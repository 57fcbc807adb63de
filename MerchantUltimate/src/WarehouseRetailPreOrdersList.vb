' Lists retail pre-orders from MySQL in a grid and opens a detail form for the one the user picks.
' Button1 runs one query through _GetDataSet, builds the grid columns by hand and binds them to
' the first returned table by column name. Double-clicking an ID cell reads that row's ID,
' customer name and comments and passes them to the WarehouseRetailPreOrdersDetail form, which
' opens inside the same MDI parent as this form.
Imports MySqlConnector

Public Class WarehouseRetailPreOrdersList

    Private Sub WarehouseRetailPreOrdersList_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' Clearing the columns and the data source first lets the button be pressed again without
        ' the checkbox and text columns from the previous search piling up.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        Dim _DS As DataSet
        Dim _cmd As New MySqlCommand
        ' The derived table totals detail lines per pre-order: lines with quantities 3 and 5 give
        ' count_items 2 and total_qty_requested 8. Because of the LEFT JOIN, a header with no
        ' detail lines still appears, with DBNull in both totals. The INNER JOINs drop any header
        ' whose customer, status or user row is missing. Newest IDs come first.
        _cmd.CommandText = "SELECT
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

        _DS = _GetDataSet(_cmd, "ds_resultlist")

        Dim _Rows As Integer = 0
        ' Only the first table of the returned set is used.
        _Rows = _DS.Tables(0).Rows.Count()

        If _Rows > 0 Then
            GroupBox2.Text = "Resultado: " & _Rows & " registros"

            ' With auto-generation off, binding shows only the columns defined here. Each column
            ' is matched to a result column by DataPropertyName, so the grid order (comments
            ' before user_name) need not follow the SELECT order.
            DataGridView1.AutoGenerateColumns = False
            ' Creates eight unbound text columns at indexes 0 to 7. Inserting the checkbox at
            ' index 0 below shifts them to 1 to 8, which is why the setup that follows uses
            ' Columns(1) through Columns(8).
            DataGridView1.ColumnCount = 8

            ' The selection column has no DataPropertyName and, unlike the data columns, is not
            ' set read-only, so it stays editable.
            Dim SelectedCol As New DataGridViewCheckBoxColumn()

            SelectedCol.HeaderText = ""
            SelectedCol.Width = 25
            SelectedCol.Name = "chk"
            DataGridView1.Columns.Insert(0, SelectedCol)

            DataGridView1.Columns(1).Name = "pre_order_id"
            DataGridView1.Columns(1).HeaderText = "#PreOrdenID"
            DataGridView1.Columns(1).DataPropertyName = "pre_order_id"
            DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(1).Visible = True

            DataGridView1.Columns(2).Name = "customer_name"
            DataGridView1.Columns(2).HeaderText = "Cliente"
            DataGridView1.Columns(2).DataPropertyName = "customer_name"
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

            DataGridView1.Columns(3).Name = "pre_order_status_name"
            DataGridView1.Columns(3).HeaderText = "Estatus"
            DataGridView1.Columns(3).DataPropertyName = "pre_order_status_name"
            DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(3).ReadOnly = True

            DataGridView1.Columns(4).Name = "count_items"
            DataGridView1.Columns(4).HeaderText = "Items"
            DataGridView1.Columns(4).DataPropertyName = "count_items"
            DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(4).ReadOnly = True

            DataGridView1.Columns(5).Name = "total_qty_requested"
            DataGridView1.Columns(5).HeaderText = "TotalPiezas"
            DataGridView1.Columns(5).DataPropertyName = "total_qty_requested"
            DataGridView1.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(5).ReadOnly = True

            DataGridView1.Columns(6).Name = "date_created"
            DataGridView1.Columns(6).HeaderText = "FechaCreacion"
            DataGridView1.Columns(6).DataPropertyName = "date_created"
            DataGridView1.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(6).ReadOnly = True

            DataGridView1.Columns(7).Name = "comments"
            DataGridView1.Columns(7).HeaderText = "Comentarios"
            DataGridView1.Columns(7).DataPropertyName = "comments"
            DataGridView1.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(7).ReadOnly = True

            DataGridView1.Columns(8).Name = "user_name"
            DataGridView1.Columns(8).HeaderText = "CreadoPor"
            DataGridView1.Columns(8).DataPropertyName = "user_name"
            DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(8).ReadOnly = True

            ' Binding comes last, after every column has its DataPropertyName, so the rows fill
            ' the prepared columns.
            DataGridView1.DataSource = _DS.Tables(0)
        Else
            ' An empty result leaves the grid as it was cleared at the start of this handler, and
            ' the user is warned.
            GroupBox2.Text = "Resultados: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        End If

    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Index 1 is the pre_order_id column once the checkbox has been inserted, so only
        ' double-clicks on the ID open the detail form.
        If e.ColumnIndex = 1 Then
            ' Cells are looked up by the Names set in Button1_Click, and each cell value is
            ' converted implicitly to Integer or String.
            Dim _id As Integer = DataGridView1.CurrentRow.Cells("pre_order_id").Value
            Dim _name As String = DataGridView1.CurrentRow.Cells("customer_name").Value
            Dim _comments As String
            ' comments can be NULL in the table. Assigning DBNull straight to a String would
            ' throw, so a NULL becomes an empty string.
            If IsDBNull(DataGridView1.CurrentRow.Cells("comments").Value) Then
                _comments = ""
            Else
                _comments = DataGridView1.CurrentRow.Cells("comments").Value
            End If
            ' The detail form's text boxes are filled before Show so it opens showing this
            ' pre-order. Sharing MdiParent places it in the same MDI container as this list.
            WarehouseRetailPreOrdersDetail.PreOrderIDTxt.Text = _id
            WarehouseRetailPreOrdersDetail.CustomerNameTxt.Text = _name
            WarehouseRetailPreOrdersDetail.CommentsTxt.Text = _comments
            WarehouseRetailPreOrdersDetail.MdiParent = Me.MdiParent
            WarehouseRetailPreOrdersDetail.Show()
        End If


    End Sub
End Class
