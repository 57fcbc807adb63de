''' <summary>
''' Picking check of one batch: lists the products of the batch's orders (SearchBatchTxt matches
''' the Merch batch or the additional CW batch), counts each scanned code against them and saves
''' the counts in picking_list_validation under the Merch batch, where
''' WarehousePickingValidationDetail reads them.
''' </summary>
Public Class WarehousePickingValidation

    Private Sub WarehousePickingValidation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' WarehousePickingList sets the batch before Show; the menu opens it empty.
        If SearchBatchTxt.Text.Trim <> "" Then
            _LoadBatch()
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        _LoadBatch()
    End Sub

    Private Sub SearchBatchTxt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles SearchBatchTxt.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            _LoadBatch()
        End If
    End Sub

    Sub _LoadBatch()
        Dim cmd As New MySqlConnector.MySqlCommand
        DataGridView1.Rows.Clear()
        BatchMerchLbl.Text = ""
        ErrorLbl.Text = ""

        ' One row per product of the batch; cancelled lines are not picked.
        cmd.CommandText = "SELECT
                                pl.batch,
                                sod.product_id,
                                p.seller_sku,
                                p.product_name,
                                p.codebar,
                                SUM(sod.quantity) AS quantity
                            FROM picking_list AS pl
                            INNER JOIN sale_order_detail AS sod ON sod.sale_order_id = pl.sale_order_id
                            INNER JOIN product AS p ON p.product_id = sod.product_id
                            WHERE (pl.batch = @batch OR pl.adittional_batch = @batch) AND sod.sale_order_status_id <> 5
                            GROUP BY pl.batch, sod.product_id, p.seller_sku, p.product_name, p.codebar
                            ORDER BY p.seller_sku"
        cmd.Parameters.AddWithValue("@batch", SearchBatchTxt.Text.Trim)
        Dim ds As DataSet = _GetDataSet(cmd, "ds_batch")

        If ds.Tables(0).Rows.Count <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Exit Sub
        End If

        BatchMerchLbl.Text = ds.Tables(0).Rows(0).Item("batch").ToString
        For Each row As DataRow In ds.Tables(0).Rows
            DataGridView1.Rows.Add({row.Item("product_id"), row.Item("seller_sku"), row.Item("product_name"), row.Item("codebar"), row.Item("quantity"), 0})
        Next
        GroupBox2.Text = "Resultado: " & ds.Tables(0).Rows.Count & " registros"
        CodeBarTxt.Focus()
    End Sub

    Private Sub CodeBarTxt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CodeBarTxt.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            _Scan(CodeBarTxt.Text.Trim)
            CodeBarTxt.Text = ""
            CodeBarTxt.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Adds one piece to the product whose code bar, seller sku or product id is the scanned text.
    ''' A product outside the batch or a piece over the requested quantity is refused.
    ''' </summary>
    Sub _Scan(code As String)
        ErrorLbl.Text = ""
        If code = "" Then Exit Sub
        For Each row As DataGridViewRow In DataGridView1.Rows
            If CStr(row.Cells("codebar").Value) = code Or CStr(row.Cells("seller_sku").Value) = code Or CStr(row.Cells("product_id").Value) = code Then
                If CInt(row.Cells("scanned_qty").Value) >= CInt(row.Cells("quantity").Value) Then
                    ErrorLbl.Text = "Cantidad completa: " & row.Cells("seller_sku").Value
                    Exit Sub
                End If
                row.Cells("scanned_qty").Value = CInt(row.Cells("scanned_qty").Value) + 1
                If CInt(row.Cells("scanned_qty").Value) = CInt(row.Cells("quantity").Value) Then
                    row.DefaultCellStyle.BackColor = Color.LightGreen
                End If
                Exit Sub
            End If
        Next
        ErrorLbl.Text = "El producto no pertenece al batch: " & code
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        _SaveValidation()
    End Sub

    Sub _SaveValidation()
        If BatchMerchLbl.Text = "" Then Exit Sub
        Dim saved As Integer = 0
        Dim missing As Integer = 0
        For Each row As DataGridViewRow In DataGridView1.Rows
            Dim scanned As Integer = CInt(row.Cells("scanned_qty").Value)
            missing += CInt(row.Cells("quantity").Value) - scanned
            If scanned > 0 Then
                Dim cmd As New MySqlConnector.MySqlCommand
                cmd.CommandText = "INSERT INTO picking_list_validation (batch, product_id, scanned_qty, user_id, date_created) VALUES (@batch, @product_id, @scanned_qty, @user_id, NOW());"
                cmd.Parameters.AddWithValue("@batch", BatchMerchLbl.Text)
                cmd.Parameters.AddWithValue("@product_id", row.Cells("product_id").Value)
                cmd.Parameters.AddWithValue("@scanned_qty", scanned)
                cmd.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
                _InsertUpdateData(cmd)
                ' Saved pieces start again from 0, so a second save adds only new scans.
                row.Cells("scanned_qty").Value = 0
                saved += 1
            End If
        Next
        MsgBox("Validacion guardada: " & saved & " productos, " & missing & " piezas pendientes", MsgBoxStyle.Information, "Aviso")
    End Sub
End Class
