''' <summary>
''' Inventory capture of warehouse 11 (the captures InventoryList lists): a folio, and per line a
''' location of inventories_locations_sydarex, a product and the count. lblIdCaptura "0" starts a
''' new capture; any other id loads that capture, and saving replaces its lines.
''' </summary>
Public Class CaptureInventoriesForm

    Private Sub CaptureInventoriesForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With DataGridView1
            .Columns.Add("inventories_location_id", "IdUbicacion")
            .Columns.Add("location", "Ubicacion")
            .Columns.Add("product_id", "Sku")
            .Columns.Add("seller_sku", "SellerSku")
            .Columns.Add("product_name", "Producto")
            .Columns.Add("total", "Cantidad")
            ' The hidden location id column is what _saveCapture writes for each line; the visible
            ' Ubicacion column only shows the scanned text.
            .Columns("inventories_location_id").Visible = False
        End With

        ' A label of "0" means a new capture, so the grid stays empty and there is nothing to
        ' load.
        If lblIdCaptura.Text = 0 Then Exit Sub

        Dim cmd As New MySqlConnector.MySqlCommand
        ' Both joins from the header are LEFT JOINs, so a capture with no detail lines still
        ' returns one row carrying its folio, with a null product_id.
        cmd.CommandText = "SELECT a.folio, b.inventories_location_id, c.location, b.product_id, d.seller_sku, d.product_name, b.total FROM inventories_capture_header AS a LEFT JOIN inventories_capture_detail AS b ON a.Capture_ID = b.Capture_ID LEFT JOIN inventories_locations_sydarex AS c ON b.inventories_location_id = c.inventoriers_locations_Id LEFT JOIN product AS d ON d.product_id = b.product_id WHERE a.Capture_ID = @Capture_ID ORDER BY b.Capture_detail_ID"
        cmd.Parameters.AddWithValue("@Capture_ID", lblIdCaptura.Text)
        Dim dt As DataTable = _GetDataTable(cmd)
        ' A missing table is taken to mean the id has no header. Saving is disabled so no lines
        ' get written under that id.
        If dt Is Nothing Then
            MsgBox("No existe la captura " & lblIdCaptura.Text, MsgBoxStyle.Critical, "Error")
            BtnGuardar.Enabled = False
            Exit Sub
        End If
        ' Every row repeats the same header folio, so the first row is enough to fill it.
        TexFolio.Text = dt.Rows(0)("folio")
        For Each row As DataRow In dt.Rows
            ' This skips the single null row that a header without lines produces, so such a
            ' capture opens with its folio and an empty grid.
            If Not IsDBNull(row("product_id")) Then
                DataGridView1.Rows.Add(row("inventories_location_id"), row("location"), row("product_id"), row("seller_sku"), row("product_name"), row("total"))
            End If
        Next
    End Sub

    Private Sub TexCantidad_KeyDown(sender As Object, e As KeyEventArgs) Handles TexCantidad.KeyDown
        ' Pressing Enter in the count box adds the line just as the Agregar button does, so
        ' scanning can continue without the mouse.
        If e.KeyCode = Keys.Enter Then _addLine()
    End Sub

    Private Sub BtnAgregar_Click(sender As Object, e As EventArgs) Handles BtnAgregar.Click
        _addLine()
    End Sub

    ''' <summary>
    ''' Adds the scanned location, product (codebar or seller sku) and count as one grid line. The
    ''' location stays for the next product of the same location.
    ''' </summary>
    Public Function _addLine() As Boolean
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT inventoriers_locations_Id FROM inventories_locations_sydarex WHERE location = @location"
        cmd.Parameters.AddWithValue("@location", TexUbicacion.Text.Trim)
        ' Any result that converts to 0 is treated as an unknown location, and the line is refused
        ' before the product is checked.
        Dim location_id As Integer = CInt(_execScalar(cmd))
        If location_id = 0 Then
            MsgBox("La ubicación no existe: " & TexUbicacion.Text, MsgBoxStyle.Critical, "Error")
            TexUbicacion.Focus()
            Return False
        End If

        Dim cmdProduct As New MySqlConnector.MySqlCommand
        ' The scanned text may be either a codebar or a seller sku. If several products match,
        ' LIMIT 1 keeps whichever row the server returns first.
        cmdProduct.CommandText = "SELECT product_id, seller_sku, product_name FROM product WHERE codebar = @product OR seller_sku = @product LIMIT 1"
        cmdProduct.Parameters.AddWithValue("@product", TexProducto.Text.Trim)
        Dim dt As DataTable = _GetDataTable(cmdProduct)
        If dt Is Nothing Then
            MsgBox("El producto no existe: " & TexProducto.Text, MsgBoxStyle.Critical, "Error")
            TexProducto.Focus()
            Return False
        End If

        Dim total As Integer
        ' A count of zero is accepted, so a location can be recorded as empty. For example, "5"
        ' gives 5, while "-1" or "abc" are refused.
        If Not Integer.TryParse(TexCantidad.Text, total) OrElse total < 0 Then
            MsgBox("Escriba la cantidad contada", MsgBoxStyle.Information, "Aviso")
            TexCantidad.Focus()
            Return False
        End If

        ' Only the product and count boxes are reset afterwards: the location text stays for the
        ' next item, and the count goes back to 1.
        DataGridView1.Rows.Add(location_id, TexUbicacion.Text.Trim, dt.Rows(0)("product_id"), dt.Rows(0)("seller_sku"), dt.Rows(0)("product_name"), total)
        TexProducto.Text = ""
        TexCantidad.Text = "1"
        TexProducto.Focus()
        Return True
    End Function

    Private Sub BtnGuardar_Click(sender As Object, e As EventArgs) Handles BtnGuardar.Click
        If Len(TexFolio.Text.Trim) = 0 Then
            MsgBox("Escriba el folio de la captura", MsgBoxStyle.Information, "Aviso")
            TexFolio.Focus()
            Exit Sub
        End If
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("La captura no tiene lineas", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        ' _saveCapture runs only after the folio and line checks pass. The form is then disposed,
        ' so each capture is edited in a fresh instance.
        Dim capture_id As Integer = _saveCapture()
        MsgBox("Se guardo correctamente la captura: " & capture_id, vbInformation, "Captura")
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Writes the header (new, or the folio of an existing one) and the grid's lines; returns the
    ''' capture id, which lblIdCaptura then holds.
    ''' </summary>
    Public Function _saveCapture() As Integer
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim capture_id As Integer = CInt(lblIdCaptura.Text)
        If capture_id = 0 Then
            ' The header insert and LAST_INSERT_ID run as one command, so the id read back is the
            ' new header's. Warehouse 11 is fixed here.
            cmd.CommandText = "INSERT INTO inventories_capture_header (folio, warehouse_id, user_id, date_created) VALUES (@folio, 11, @user_id, NOW());SELECT LAST_INSERT_ID()"
            cmd.Parameters.AddWithValue("@folio", TexFolio.Text.Trim)
            cmd.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
            capture_id = CInt(_execScalar(cmd))
            lblIdCaptura.Text = capture_id
        Else
            ' The folio is updated and all existing lines are deleted before the loop below
            ' re-inserts the grid, so the grid fully replaces the stored lines.
            cmd.CommandText = "UPDATE inventories_capture_header SET folio = @folio WHERE Capture_ID = @Capture_ID; DELETE FROM inventories_capture_detail WHERE Capture_ID = @Capture_ID"
            cmd.Parameters.AddWithValue("@folio", TexFolio.Text.Trim)
            cmd.Parameters.AddWithValue("@Capture_ID", capture_id)
            _InsertUpdateData(cmd)
        End If

        ' Each grid row becomes one detail insert carrying the hidden location id, the product id
        ' and the count, all under the same capture id.
        For Each row As DataGridViewRow In DataGridView1.Rows
            Dim cmdDetail As New MySqlConnector.MySqlCommand
            cmdDetail.CommandText = "INSERT INTO inventories_capture_detail (Capture_ID, inventories_location_id, product_id, total) VALUES (@Capture_ID, @inventories_location_id, @product_id, @total)"
            cmdDetail.Parameters.AddWithValue("@Capture_ID", capture_id)
            cmdDetail.Parameters.AddWithValue("@inventories_location_id", row.Cells("inventories_location_id").Value)
            cmdDetail.Parameters.AddWithValue("@product_id", row.Cells("product_id").Value)
            cmdDetail.Parameters.AddWithValue("@total", row.Cells("total").Value)
            _InsertUpdateData(cmdDetail)
        Next
        Return capture_id
    End Function

End Class
