Imports MySqlConnector
''' <summary>
''' Products with pending sale lines (status 1): how many orders and pieces wait for each one, the
''' stock on hand in own warehouses (storage and picking locations) and the oldest order date.
''' </summary>
Public Class CatPendingOrders

    ''' <summary>
    ''' Lets a user list products with pending sale lines, optionally filtered by text and supplier,
    ''' and export the grid. Loading the form fills the supplier combo and selects its placeholder
    ''' row. The search button builds one aggregate query, appends only the filters in use, and
    ''' binds the result table to the grid. Double-clicking an SKU cell passes it to the product
    ''' form, and the export writes whatever the grid shows to a semicolon-separated text file.
    ''' </summary>
    Private Sub CatPendingOrders_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmd As New MySqlCommand
        ' Row 0 is the placeholder that means no supplier filter.
        cmd.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        Dim ds As DataSet = _GetDataSet(cmd, "ds_supplier_list")
        With SupplierIdCB
            .DataSource = ds.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        _SearchPendingOrders()
    End Sub

    Private Sub _SearchPendingOrders()
        ' Cleared first so that a search with no results leaves the grid empty rather than showing
        ' the previous results.
        DataGridView1.DataSource = Nothing
        Dim cmd As New MySqlCommand
        ' Orders are counted and pieces summed per product over pending lines only. The stock
        ' subquery adds only warehouse type 1 at location types 1 and 6, and falls back to 0 when
        ' there are none. The LEFT JOIN keeps products without a supplier, with an empty supplier
        ' column.
        cmd.CommandText = "SELECT p.product_id AS 'SKU', p.seller_sku AS 'SellerSku', p.product_name AS 'Producto', s.supplier_name AS 'Proveedor',
                                  COUNT(DISTINCT sod.sale_order_id) AS 'Pedidos', SUM(sod.quantity) AS 'PiezasPendientes',
                                  IFNULL((SELECT SUM(x.quantity) FROM mu_v_product_to_location x
                                           WHERE x.product_id = p.product_id AND x.warehouse_type_id = 1 AND x.location_type_id IN (1, 6)), 0) AS 'Inventario',
                                  MIN(soh.date_add) AS 'PedidoMasAntiguo'
                           FROM sale_order_detail AS sod
                           INNER JOIN sale_order_header AS soh ON soh.sale_order_id = sod.sale_order_id
                           INNER JOIN product AS p ON p.product_id = sod.product_id
                           LEFT JOIN supplier AS s ON s.supplier_id = p.supplier_id
                           WHERE sod.sale_order_status_id = 1 AND sod.product_id <> 30100 "
        If Len(SearchTxt.Text) > 0 Then
            ' The one parameter serves three tests: an exact match on the numeric SKU as text, and
            ' substring matches on seller SKU and name. Searching 123 finds product 123 and any
            ' seller SKU or name containing 123.
            cmd.CommandText += " AND (CAST(p.product_id AS CHAR) = @search OR p.seller_sku LIKE CONCAT('%', @search, '%') OR p.product_name LIKE CONCAT('%', @search, '%'))"
            cmd.Parameters.AddWithValue("@search", SearchTxt.Text)
        End If
        ' A selected value of 0 is the placeholder row, so no supplier filter is added.
        If CInt(SupplierIdCB.SelectedValue) <> 0 Then
            cmd.CommandText += " AND p.supplier_id = @supplier_id"
            cmd.Parameters.AddWithValue("@supplier_id", SupplierIdCB.SelectedValue)
        End If
        ' GROUP BY must come after every optional filter; ORDER BY 6 sorts by pending pieces,
        ' largest first.
        cmd.CommandText += " GROUP BY p.product_id ORDER BY 6 DESC"

        Dim ds As DataSet = _GetDataSet(cmd, "ds_pending_orders")
        Dim count As Integer = ds.Tables(0).Rows.Count
        If count <= 0 Then
            GroupBox2.Text = "Resultados: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Return
        End If
        GroupBox2.Text = "Resultado: " & count & " registros"
        DataGridView1.DataSource = ds.Tables(0)
    End Sub

    ''' <summary>
    ''' A double-click on the SKU opens the product.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' A negative RowIndex means the header row, which is ignored.
        If e.RowIndex >= 0 AndAlso DataGridView1.Columns(e.ColumnIndex).Name = "SKU" Then
            ProductFormfrm.TXTProductID.Text = DataGridView1.CurrentRow.Cells("SKU").Value
            ProductFormfrm.ShowDialog()
        End If
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        'export to txt
        Dim DATX = Date.Now
        Dim storePath As String = "C:\MerchantExport"
        If Not System.IO.Directory.Exists(storePath) Then
            System.IO.Directory.CreateDirectory(storePath)
        End If

        ' The timestamp runs to the second, so repeated exports get separate files unless two run
        ' within the same second.
        Dim fname As String = storePath & "\pedidos_pendientes_" & DATX.ToString("yyyyMMddHHmmss") & ".txt"
        Dim objwriter As System.IO.StreamWriter = System.IO.File.CreateText(fname)
        Dim separador = ";"
        Dim ultimaColumna As Integer = (DataGridView1.Columns.Count - 1)
        Dim linea As String = ""

        For cell As Integer = 0 To ultimaColumna
            ' Semicolons are stripped from header names and values so each line splits into
            ' exactly as many fields as the grid has columns.
            linea = linea & Replace(DataGridView1.Columns(cell).Name, separador, "") & IIf(cell < ultimaColumna, separador, "")
        Next
        objwriter.WriteLine(linea)

        For row As Integer = 0 To DataGridView1.Rows.Count - 1
            linea = ""
            For cell As Integer = 0 To ultimaColumna
                ' Empty cells, whether DBNull or Nothing, are written as NA so no field is left
                ' blank.
                If IsDBNull(DataGridView1.Rows(row).Cells(cell).Value) Or IsNothing(DataGridView1.Rows(row).Cells(cell).Value) Then
                    linea = linea & "NA" & IIf(cell < ultimaColumna, separador, "")
                Else
                    linea = linea & Replace(DataGridView1.Rows(row).Cells(cell).Value.ToString, separador, "") & IIf(cell < ultimaColumna, separador, "")
                End If
            Next
            objwriter.WriteLine(linea)
        Next

        objwriter.Close()
        MsgBox("Se exporto correctamente")
        Process.Start("C:\MerchantExport")
    End Sub

End Class
