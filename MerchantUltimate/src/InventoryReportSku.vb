''' <summary>
''' Counted pieces per SKU and location over the inventory captures of warehouse 11
''' (inventories_capture_header/detail, the captures CaptureInventoriesForm writes), for one SKU
''' (seller sku or codebar) or for all.
''' </summary>
Public Class InventoryReportSku

    ''' <summary>
    ''' Sums counted pieces per product and location for warehouse 11 and counts the distinct
    ''' capture folios behind each row. The Search button and Enter in the SKU box both run the same
    ''' search. When the SKU box is not blank, its trimmed text must match the seller SKU or the
    ''' barcode exactly, and it is passed as a query parameter. The total box gets the sum of the
    ''' total column over all rows, and the group box gets the row count. Both are set even when
    ''' nothing is found, but the grid is only bound when rows exist. Export writes the grid's data
    ''' to a timestamped .xlsx under C:\MerchantExport, creating the folder if needed, and opens it.
    ''' </summary>
    Private Sub BtnBuscar_Click(sender As Object, e As EventArgs) Handles BtnBuscar.Click
        _Search()
    End Sub

    Private Sub TexSku_KeyDown(sender As Object, e As KeyEventArgs) Handles TexSku.KeyDown
        If e.KeyCode = Keys.Enter Then _Search()
    End Sub

    Public Sub _Search()
        Dim cmd As New MySqlConnector.MySqlCommand
        DataGridView1.DataSource = Nothing

        cmd.CommandText = "SELECT d.product_id, d.seller_sku, d.product_name, c.location AS ubicacion, SUM(b.total) AS total, COUNT(DISTINCT a.folio) AS folios FROM inventories_capture_header AS a INNER JOIN inventories_capture_detail AS b ON a.Capture_ID = b.Capture_ID INNER JOIN product AS d ON d.product_id = b.product_id LEFT JOIN inventories_locations_sydarex AS c ON b.inventories_location_id = c.inventoriers_locations_Id WHERE a.warehouse_id = 11"
        If Len(TexSku.Text.Trim) > 0 Then
            cmd.CommandText &= " AND (d.seller_sku = @sku OR d.codebar = @sku)"
            cmd.Parameters.AddWithValue("@sku", TexSku.Text.Trim)
        End If
        cmd.CommandText &= " GROUP BY d.product_id, d.seller_sku, d.product_name, c.location ORDER BY d.seller_sku, c.location"

        Dim ds As DataSet = _GetDataSet(cmd, "ds_capture_sku")
        Dim subtotal As Integer = 0
        For Each row As DataRow In ds.Tables(0).Rows
            subtotal += CInt(row("total"))
        Next
        TexTotal.Text = CStr(subtotal)
        GroupBox2.Text = "Resultado: " & ds.Tables(0).Rows.Count & " registros"
        If ds.Tables(0).Rows.Count <= 0 Then
            MsgBox("Sin registros encontrados", MsgBoxStyle.Information)
            Return
        End If
        DataGridView1.DataSource = ds.Tables(0)
    End Sub

    Private Sub btnExportar_Click(sender As Object, e As EventArgs) Handles btnExportar.Click
        Dim fechaActual As DateTime = DateTime.Now
        Dim carpetaDestino As String = "C:\MerchantExport"
        If Not System.IO.Directory.Exists(carpetaDestino) Then System.IO.Directory.CreateDirectory(carpetaDestino)
        Dim rutaArchivo As String = carpetaDestino & "\" & "Captura_Sku_" & fechaActual.ToString("yyyyMMddHHmmss") & ".xlsx"
        If New MerchantBLLWinForm.Exporta_dt_to_excel().GeneraExcel(DataGridView1.DataSource, rutaArchivo) Then
            Process.Start(rutaArchivo)
        Else
            MsgBox(" Error al generar el archivo, consulta a tu area de IT")
        End If
    End Sub

End Class
