''' <summary>
''' Kardex of one product: its stock moves (stock_move) in the order they happened, each as an
''' entry or an exit, with the balance after it and the average cost that
''' ver4_0_SP_TrazabilidadExtendida_Live stamped on it (c1), and the value of that balance.
''' </summary>
Public Class WarehouseKardex

    Private Sub WarehouseKardex_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The dates only pre-fill the last 30 days; they filter nothing unless chb_FilterByDate is
        ' checked.
        DateTimePicker1.Value = DateTime.Now.AddDays(-30)
        DateTimePicker2.Value = DateTime.Now.AddDays(0)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _Search()
    End Sub

    Private Sub SearchTxt_KeyDown(sender As Object, e As KeyEventArgs) Handles SearchTxt.KeyDown
        ' Enter in the search box runs the same search as the button, so a scanner that ends with
        ' Enter loads the kardex directly.
        If e.KeyCode = Keys.Enter Then _Search()
    End Sub

    Public Sub _Search()
        DataGridView1.DataSource = Nothing

        ' The product is typed as its id, seller sku or codebar.
        Dim cmdProduct As New MySqlConnector.MySqlCommand
        ' There is no ORDER BY, so if the text matches several products, for example one product's
        ' id and another's sku, the row taken is whichever the server returns first.
        cmdProduct.CommandText = "SELECT product_id, seller_sku, product_name FROM product WHERE CAST(product_id AS CHAR) = @search OR seller_sku = @search OR codebar = @search LIMIT 1"
        cmdProduct.Parameters.AddWithValue("@search", SearchTxt.Text.Trim)
        Dim dtProduct As DataTable = _GetDataTable(cmdProduct)
        If dtProduct Is Nothing Then
            ProductLbl.Text = "..."
            MsgBox("No existe el producto " & SearchTxt.Text, MsgBoxStyle.Critical, "Sin resultados")
            Return
        End If
        ' This id, not the typed text, filters the moves, so a sku or codebar search and an id
        ' search give the same kardex.
        Dim product_id As Integer = dtProduct.Rows(0)("product_id")
        ProductLbl.Text = product_id & ": " & dtProduct.Rows(0)("seller_sku") & " - " & dtProduct.Rows(0)("product_name")

        Dim cmd As New MySqlConnector.MySqlCommand
        ' A move with quantity 5 shows entrada 5 and salida 0; with -3 it shows entrada 0 and
        ' salida 3. Valor for balance 10 and c1 12.345 is ROUND(123.45, 2) = 123.45; a null c1
        ' counts as 0 in valor and shows as empty cost. The LEFT JOINs keep moves that have no
        ' source or destination location.
        cmd.CommandText = "SELECT m.date_created, m.move_type_id, m.source,
                                  CONCAT(ls.reference,'/',ls.location_name) AS source_location_reference,
                                  CONCAT(ld.reference,'/',ld.location_name) AS destination_location_reference,
                                  IF(m.quantity > 0, m.quantity, 0) AS entrada,
                                  IF(m.quantity < 0, -m.quantity, 0) AS salida,
                                  m.balance AS existencia,
                                  m.c1 AS costo_promedio,
                                  ROUND(m.balance * IFNULL(m.c1, 0), 2) AS valor,
                                  m.comments
                           FROM stock_move AS m
                           LEFT JOIN mu_v_locationinfo AS ls ON ls.location_id = m.source_location_id
                           LEFT JOIN mu_v_locationinfo AS ld ON ld.location_id = m.destination_location_id
                           WHERE m.product_id = @product_id"
        cmd.Parameters.AddWithValue("@product_id", product_id)
        If chb_FilterByDate.Checked Then
            cmd.CommandText &= " AND m.date_created >= @d1 AND m.date_created < @d2"
            cmd.Parameters.AddWithValue("@d1", DateTimePicker1.Value.Date)
            ' Because the end bound is the day after the chosen date at midnight, a range ending
            ' on the 15th includes a move at 23:59 that day. The < keeps the 16th out.
            cmd.Parameters.AddWithValue("@d2", DateTimePicker2.Value.Date.AddDays(1))
        End If
        ' Moves with the same timestamp are ordered by id, so the balance column reads in the
        ' sequence the moves were made.
        cmd.CommandText &= " ORDER BY m.date_created, m.stock_move_id"

        Dim ds As DataSet = _GetDataSet(cmd, "ds_kardex")
        ' Unlike the lists, zero moves raise no message; the header simply shows 0.
        GroupBox2.Text = "Movimientos: " & ds.Tables(0).Rows.Count
        DataGridView1.DataSource = ds.Tables(0)
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        _ExportGridToExcel(DataGridView1, "kardex")
    End Sub

End Class
