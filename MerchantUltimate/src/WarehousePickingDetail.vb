''' <summary>
''' The orders and lines of one picking batch (MerchBatchTxt, set by WarehousePickingList before
''' Show) with their current status, and their export.
''' </summary>
Public Class WarehousePickingDetail

    Private Sub WarehousePickingDetail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The batch text is already set when the form loads, so the first fill needs no
        ' TextChanged.
        _LoadGrid()
    End Sub

    ' The list fills the default instance again for each batch it opens; an open window reloads.
    Private Sub MerchBatchTxt_TextChanged(sender As Object, e As EventArgs) Handles MerchBatchTxt.TextChanged
        ' Before the form is shown, text changes run no query and Load does the first fill; once
        ' it is open, each new batch reloads.
        If Me.Visible Then _LoadGrid()
    End Sub

    Sub _LoadGrid()
        Dim cmd As New MySqlConnector.MySqlCommand
        ' Clearing the columns drops the renamed headers of the previous batch so the new table
        ' builds its own.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        ' There is one row per order line, so an order with 3 lines shows its sale_order_id 3
        ' times; the status is the line's own. Lines without a matching product or status drop
        ' out, while a missing customer only leaves the name empty.
        cmd.CommandText = "SELECT
                                pl.sale_order_id,
                                soh.reference_order_number,
                                c.customer_name,
                                sod.product_id,
                                p.seller_sku,
                                p.product_name,
                                sod.quantity,
                                sos.status_name,
                                soh.tracking_number,
                                pl.date_created
                            FROM picking_list AS pl
                            INNER JOIN sale_order_header AS soh ON soh.sale_order_id = pl.sale_order_id
                            INNER JOIN sale_order_detail AS sod ON sod.sale_order_id = pl.sale_order_id
                            INNER JOIN product AS p ON p.product_id = sod.product_id
                            INNER JOIN sale_order_status AS sos ON sos.sale_order_status_id = sod.sale_order_status_id
                            LEFT JOIN customer AS c ON c.customer_id = soh.customer_id
                            WHERE pl.batch = @batch
                            ORDER BY pl.sale_order_id, sod.sale_order_detail_id"
        cmd.Parameters.AddWithValue("@batch", MerchBatchTxt.Text)
        Dim ds As DataSet = _GetDataSet(cmd, "ds_picking_detail")
        Dim rows As Integer = ds.Tables(0).Rows.Count
        GroupBox2.Text = "Resultado: " & rows & " registros"
        ' With no rows, the grid keeps no columns or rows, so an export then writes an empty file.
        If rows <= 0 Then Exit Sub

        DataGridView1.DataSource = ds.Tables(0)
        ' The headers are renamed by column name; these names, not the SQL ones, become the CSV
        ' header.
        DataGridView1.Columns("sale_order_id").HeaderText = "#SO"
        DataGridView1.Columns("reference_order_number").HeaderText = "OrdenCanal"
        DataGridView1.Columns("customer_name").HeaderText = "Cliente"
        DataGridView1.Columns("product_id").HeaderText = "SKU"
        DataGridView1.Columns("seller_sku").HeaderText = "SellerSku"
        DataGridView1.Columns("product_name").HeaderText = "Producto"
        DataGridView1.Columns("quantity").HeaderText = "Cantidad"
        DataGridView1.Columns("status_name").HeaderText = "Estatus"
        DataGridView1.Columns("tracking_number").HeaderText = "Guia"
        DataGridView1.Columns("date_created").HeaderText = "FechaPicking"
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        _ExportCSV()
    End Sub

    Sub _ExportCSV()
        Dim _Folder As String = "C:\MerchantExport\Picking"
        If Not System.IO.Directory.Exists(_Folder) Then
            System.IO.Directory.CreateDirectory(_Folder)
        End If
        ' The batch plus a timestamp down to the second gives each export its own file unless two
        ' are made within the same second.
        Dim _FinalPath As String = _Folder & "\" & "picking_" & MerchBatchTxt.Text & "_" & DateTime.Now.ToString("ddMMyyyyHHmmss") & ".csv"

        Using sw As New System.IO.StreamWriter(_FinalPath)
            For i As Integer = 0 To Me.DataGridView1.Columns.Count - 1
                If i > 0 Then sw.Write(",")
                ' Commas separate the fields and nothing is quoted, which is why the values below
                ' cannot keep their own commas.
                sw.Write(Me.DataGridView1.Columns(i).HeaderText)
            Next
            sw.WriteLine()
            For Each DGRow As DataGridViewRow In DataGridView1.Rows
                For i As Integer = 0 To Me.DataGridView1.Columns.Count - 1
                    If i > 0 Then sw.Write(",")
                    ' A value such as "Caja, 12" is written as "Caja; 12" so it stays in one
                    ' field; an empty or null cell becomes an empty string.
                    sw.Write(Convert.ToString(DGRow.Cells(i).Value).Replace(",", ";"))
                Next
                sw.WriteLine()
            Next
        End Using

        MsgBox("Se exporto correctamente", MsgBoxStyle.OkOnly)
        ' Opens the export folder in the shell so the new file can be picked up.
        Process.Start(_Folder)
    End Sub
End Class
