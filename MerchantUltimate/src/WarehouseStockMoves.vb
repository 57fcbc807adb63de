''' <summary>
''' Traceability: the stock moves ModelStock writes (stock_move), newest first, by product, seller
''' sku or source document, optionally within a date range.
''' </summary>
Public Class WarehouseStockMoves

    ''' <summary>
    ''' The pickers keep their time of day, but the search reads only their dates, so by default the
    ''' range runs from today through tomorrow.
    ''' </summary>
    Private Sub WarehouseStockMoves_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DateTimePicker1.Value = DateTime.Now.AddDays(0)
        DateTimePicker2.Value = DateTime.Now.AddDays(1)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _Search()
    End Sub

    Public Sub _Search()
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim searchTerm As String = SearchTxt.Text

        DataGridView1.DataSource = Nothing
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        ' WHERE 1=1 lets each optional filter be appended with AND. The inner join drops moves
        ' whose product row is missing. The left joins keep moves with no location or user, and
        ' CONCAT then gives NULL.
        cmd.CommandText = "SELECT m.stock_move_id, m.date_created, m.product_id, p.seller_sku, p.product_name, m.move_type_id, m.source,
                                  CONCAT(ls.reference,'/',ls.location_name) AS source_location_reference,
                                  CONCAT(ld.reference,'/',ld.location_name) AS destination_location_reference,
                                  m.quantity, m.balance, u.user_fullname, m.comments
                           FROM stock_move AS m
                           INNER JOIN product AS p ON p.product_id = m.product_id
                           LEFT JOIN mu_v_locationinfo AS ls ON ls.location_id = m.source_location_id
                           LEFT JOIN mu_v_locationinfo AS ld ON ld.location_id = m.destination_location_id
                           LEFT JOIN `user` AS u ON u.user_id = m.user_id
                           WHERE 1=1"
        If Len(searchTerm) > 0 Then
            ' The product id is cast to text so one typed term matches the id, seller sku or
            ' source exactly, with no wildcards.
            cmd.CommandText &= " AND (CAST(m.product_id AS CHAR) = @search OR p.seller_sku = @search OR m.source = @search)"
            cmd.Parameters.AddWithValue("@search", searchTerm)
        End If
        If chb_FilterByDate.Checked Then
            ' Equal dates pass. On failure the grid stays cleared and the status label keeps its
            ' running text.
            If DateTimePicker1.Value.Date > DateTimePicker2.Value.Date Then
                MsgBox("La fecha final debe ser posterior a la inicial.")
                Return
            End If
            ' The end day is included whole.
            cmd.CommandText &= " AND m.date_created >= @d1 AND m.date_created < @d2"
            cmd.Parameters.AddWithValue("@d1", DateTimePicker1.Value.Date)
            ' Half-open range: from the 1st to the 3rd gives 1st 00:00 ≤ date < 4th 00:00, which
            ' covers all of the 3rd.
            cmd.Parameters.AddWithValue("@d2", DateTimePicker2.Value.Date.AddDays(1))
        End If
        ' The id breaks ties between moves created at the same timestamp.
        cmd.CommandText &= " ORDER BY m.date_created DESC, m.stock_move_id DESC"

        Dim ds As DataSet = _GetDataSet(cmd, "ds_list")
        Dim count As Integer = ds.Tables(0).Rows.Count
        GroupBox2.Text = "Resultado: " & count & " registros"
        MDIParent1.MDIMessage_lbl.Text = "..."
        ' With zero rows the grid stays empty, since its source was cleared at the start.
        If count <= 0 Then
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Return
        End If
        DataGridView1.DataSource = ds.Tables(0)
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Row index -1 is the header row.
        If e.RowIndex < 0 Then Return
        ' The product id must be set before the modal dialog opens.
        WarehouseInventoryListStockLocation.product_id = DataGridView1.Rows(e.RowIndex).Cells("product_id").Value
        WarehouseInventoryListStockLocation.ShowDialog()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' Exports only what the grid currently shows.
        _ExportGridToExcel(DataGridView1, "trazabilidad")
    End Sub

End Class
