''' <summary>
''' Bin transfer: one product moved from one location to another right away. It is kept as a
''' one-line transfer (transfer_header/transfer_detail, listed by WarehouseTransferList) and the
''' stock moves as WarehouseTransferForm._doTransfer moves it (_ProductStockUpdate, move type 2).
''' WarehouseBinTransferProductSelection fills ProductIdLbl/ProductNameTxt and unlocks QuantityTxt.
''' </summary>
Public Class WarehouseBinTransfer

    Private Sub WarehouseBinTransfer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmd As New MySqlConnector.MySqlCommand
        ' Row 0 ('--') is the "nothing chosen" entry; the same list as WarehouseTransferForm's.
        cmd.CommandText = "SELECT 0 as location_id, '--' as location_name_concat UNION SELECT location_id,CONCAT(reference,'/',location_name) AS location_name_concat FROM mu_v_locationinfo WHERE active=1 and warehouse_active = 1 ORDER BY 2"
        With SourceLocationCB
            ' Each combo gets its own table. If both were bound to one shared table, they would
            ' share a current position and change together.
            .DataSource = _GetDataSet(cmd, "ds_location_list").Tables(0)
            .DisplayMember = "location_name_concat"
            .ValueMember = "location_id"
        End With
        With DestinationLocationCB
            .DataSource = _GetDataSet(cmd, "ds_location_list_2").Tables(0)
            .DisplayMember = "location_name_concat"
            .ValueMember = "location_id"
        End With
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        WarehouseBinTransferProductSelection.ShowDialog()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' ProductIdLbl holds 0 when no product is chosen, the same value the reset below writes.
        ' CInt throws if the label holds non-numeric text.
        Dim product_id As Integer = CInt(ProductIdLbl.Text)
        Dim source_location As Integer = CInt(SourceLocationCB.SelectedValue)
        Dim destination_location As Integer = CInt(DestinationLocationCB.SelectedValue)
        Dim qty As Integer

        If product_id = 0 Then
            MsgBox("Seleccione el producto", vbOKOnly + vbInformation, "Aviso")
            Exit Sub
        End If
        ' TryParse rejects blank or non-numeric text, and the qty <= 0 test rejects zero and
        ' negatives, so only whole positive quantities pass.
        If Not Integer.TryParse(QuantityTxt.Text, qty) OrElse qty <= 0 Then
            MsgBox("Escriba la cantidad a transferir", vbOKOnly + vbInformation, "Aviso")
            QuantityTxt.Focus()
            Exit Sub
        End If
        ' Both ends must be real locations, not id 0, and they must differ. Moving stock to the
        ' same bin is refused here.
        If source_location = 0 Or destination_location = 0 Or source_location = destination_location Then
            MsgBox("Selecciona la ubicación de origen y la de destino", vbOKOnly + vbInformation, "Aviso")
            Exit Sub
        End If
        ' The privilege comes from the logged-in user's row in ds_userinfo, and any value other
        ' than 1 blocks the move.
        If ds_userinfo.Tables(0).Rows(0).Item("warehouse_changestock") <> 1 Then
            MsgBox("No tiene privilegios para modificar el inventario (warehouse_changestock=0)", vbOKOnly)
            Exit Sub
        End If
        ' Stock is checked before anything is written, so a short source stops the transfer
        ' without creating a header, detail row or stock movement.
        If Not _inStock(product_id, source_location, qty) Then
            MsgBox("No se puede realizar esta transferencia porque no hay suficiente inventario en el origen: " + ProductNameTxt.Text, vbOKOnly)
            Exit Sub
        End If

        Dim transfer_id As Integer = _doBinTransfer(product_id, qty, source_location, destination_location, CommentsTXT.Text)
        MsgBox("Se completo la transferencia: " & transfer_id, vbOKOnly)

        ' Ready for the next bin.
        ProductIdLbl.Text = 0
        ProductNameTxt.Text = ""
        QuantityTxt.Text = ""
        QuantityTxt.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Writes the transfer (status 2, done) and moves the stock; returns the transfer id.
    ''' </summary>
    Public Function _doBinTransfer(product_id As Integer, qty As Integer, source_location As Integer, destination_location As Integer, comments As String) As Integer
        ' The reference is "BIN-" followed by the current time to the second, in yyyyMMddHHmmss
        ' form. It appears both on the header and in the stock movement's comment.
        Dim referencia As String = "BIN-" & DateTime.Now.ToString("yyyyMMddHHmmss")
        ' The header is written first because its id is referenced by the detail row, the stock
        ' movement and the final status update.
        Dim transfer_id As Integer = _addTransferHeader(referencia, comments, source_location, destination_location)
        _addTransferDetailRow(transfer_id, product_id, qty, source_location, destination_location)
        _ProductStockUpdate(product_id, qty, 2, transfer_id, "Ref:" & referencia & " - " & comments, source_location, destination_location)

        Dim cmd As New MySqlConnector.MySqlCommand
        ' The header is marked done (status 2) only after the stock has moved. If an earlier step
        ' throws, the header keeps its initial status.
        cmd.CommandText = "UPDATE `transfer_header` SET current_status = 2 WHERE transfer_id = @transfer_id"
        cmd.Parameters.AddWithValue("@transfer_id", transfer_id)
        _InsertUpdateData(cmd)
        Return transfer_id
    End Function

End Class
