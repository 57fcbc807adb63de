''' <summary>
''' One return (`return` row). The callers set SourceLBL ("1" a new return, "0" an existing one)
''' and ReturnIdTXT before Show; ReturnsLocationList sets selected_location_id, the location the
''' merchandise is put in. Guardar creates the return through ModelReturns._addReturn or saves
''' it through _updReturn, then closes.
''' </summary>
Public Class ReturnsForm

    ''' <summary>
    ''' Zero means no location is chosen, and both LocationBtn_Click and BtnGuardar_Click skip their
    ''' location steps while it is zero. _LoadReturn sets it from the stored row.
    ''' </summary>
    Public selected_location_id As Integer = 0

    ''' <summary>
    ''' The lists are filled before _LoadReturn runs, so the SelectedValue assignments there and the
    ''' defaults below find items to select.
    ''' </summary>
    Private Sub ReturnsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        _FillList(ChannelCB, "SELECT channel_id AS id, channel_name AS name FROM channel ORDER BY 2")
        _FillList(CarrierCB, "SELECT carrier_id AS id, carrier_name AS name FROM carrier ORDER BY 2")
        _FillList(StatusCB, "SELECT id, return_status_name AS name FROM return_status ORDER BY 1")
        _FillList(ReasonCB, "SELECT id, reason_name AS name FROM return_reason ORDER BY 1")
        _FillList(MerchandiseStateCB, "SELECT id, merchandise_state_name AS name FROM return_merchandise_state ORDER BY 1")

        ' Only "0" loads a stored return; any other text in SourceLBL starts a new one.
        If SourceLBL.Text = "0" Then
            _LoadReturn()
        Else
            ' A new return starts registered (1) with its merchandise not yet reviewed (7).
            ReturnIdTXT.Text = ""
            StatusCB.SelectedValue = 1
            MerchandiseStateCB.SelectedValue = 7
        End If

    End Sub

    ''' <summary>
    ''' Every query passed in must name its columns id and name, because the list binds its display
    ''' and value members to them.
    ''' </summary>
    Private Sub _FillList(list As Telerik.WinControls.UI.RadDropDownList, sql As String)
        Dim _sqlCmd As New MySqlConnector.MySqlCommand
        _sqlCmd.CommandText = sql
        With list
            .DataSource = _GetDataSet(_sqlCmd, "ds_list").Tables(0)
            .DisplayMember = "name"
            .ValueMember = "id"
        End With
    End Sub

    Private Sub _LoadReturn()
        Dim _sqlCmd As New MySqlConnector.MySqlCommand
        _sqlCmd.CommandText = "SELECT * FROM `return` WHERE id_return = @id_return"
        _sqlCmd.Parameters.AddWithValue("@id_return", ReturnIdTXT.Text)
        Dim dt As DataTable = _GetDataTable(_sqlCmd)
        If dt Is Nothing Then
            MsgBox("No existe la devolucion: " & ReturnIdTXT.Text, vbCritical, "Error")
            Exit Sub
        End If

        Dim row As DataRow = dt.Rows(0)
        ReferenceOrderTxt.Text = row("reference_order_number").ToString
        SellerSkuTxt.Text = row("seller_sku").ToString
        QuantityTxt.Text = row("quantity").ToString
        TrackingNumberTxt.Text = row("tracking_number").ToString
        ' _updReturn stores the comments with a leading space.
        CommentsTxt.Text = row("comments").ToString.Trim
        ' Channel, carrier, reason and merchandise state may be null, and then the list keeps its
        ' default selection.
        If Not IsDBNull(row("channel_id")) Then ChannelCB.SelectedValue = row("channel_id")
        If Not IsDBNull(row("carrier_id")) Then CarrierCB.SelectedValue = row("carrier_id")
        If Not IsDBNull(row("reason_id")) Then ReasonCB.SelectedValue = row("reason_id")
        If Not IsDBNull(row("merchandise_state_id")) Then MerchandiseStateCB.SelectedValue = row("merchandise_state_id")
        StatusCB.SelectedValue = row("current_status")
        If Not IsDBNull(row("location_id")) Then
            ' Keeping the stored location in selected_location_id means a save without choosing a
            ' new one writes the same location back.
            selected_location_id = row("location_id")
            _ShowLocation()
        End If
    End Sub

    Private Sub _ShowLocation()
        Dim _sqlCmd As New MySqlConnector.MySqlCommand
        _sqlCmd.CommandText = "SELECT CONCAT(reference, '/', location_name) FROM mu_v_locationinfo WHERE location_id = @location_id"
        _sqlCmd.Parameters.AddWithValue("@location_id", selected_location_id)
        LocationTxt.Text = _execScalar(_sqlCmd)
    End Sub

    Private Sub LocationBtn_Click(sender As Object, e As EventArgs) Handles LocationBtn.Click
        ' ReturnsLocationList writes the chosen location into selected_location_id.
        ReturnsLocationList.ShowDialog()
        ' The field is not reset here before the dialog opens, so an earlier location remains
        ' unless ReturnsLocationList changes it.
        If selected_location_id <> 0 Then
            _ShowLocation()
        End If
    End Sub

    Private Sub BtnGuardar_Click(sender As Object, e As EventArgs) Handles BtnGuardar.Click

        Dim _quantity As Integer
        ' TryParse fails on blank, decimal or non-numeric text, and OrElse checks the sign only
        ' after a successful parse; "3" passes, while "0", "-2" and "2.5" all show the error.
        If Not Integer.TryParse(QuantityTxt.Text, _quantity) OrElse _quantity <= 0 Then
            MsgBox("La cantidad debe ser mayor a cero", vbCritical, "Error")
            Exit Sub
        End If

        Dim _sqlCmd As New MySqlConnector.MySqlCommand
        _sqlCmd.CommandText = "SELECT product_id FROM product WHERE seller_sku = @seller_sku"
        _sqlCmd.Parameters.AddWithValue("@seller_sku", SellerSkuTxt.Text)
        ' A scalar of 0 is taken to mean that no product has this SKU.
        Dim _product_id As Integer = CInt(_execScalar(_sqlCmd))
        If _product_id = 0 Then
            MsgBox("No existe el SKU: " & SellerSkuTxt.Text, vbCritical, "Error")
            Exit Sub
        End If

        ' The two-argument If returns SelectedValue unless it is Nothing; an empty selection
        ' becomes 0, except status, which falls back to 1, the registered state set for new
        ' returns on load.
        Dim _channel_id As Integer = If(ChannelCB.SelectedValue, 0)
        Dim _carrier_id As Integer = If(CarrierCB.SelectedValue, 0)
        Dim _status_id As Integer = If(StatusCB.SelectedValue, 1)
        Dim _reason_id As Integer = If(ReasonCB.SelectedValue, 0)
        Dim _merchandise_state_id As Integer = If(MerchandiseStateCB.SelectedValue, 0)

        If SourceLBL.Text = "1" Then
            ' A return guide is received once.
            If TrackingNumberTxt.Text <> "" AndAlso _CountTrackingNumber(TrackingNumberTxt.Text) Then
                MsgBox("La guia ya esta registrada en otra devolucion: " & TrackingNumberTxt.Text, vbCritical, "Error")
                Exit Sub
            End If

            Dim _sqlCmdSO As New MySqlConnector.MySqlCommand
            ' When several sale orders share the reference number, the one with the highest
            ' sale_order_id is linked.
            _sqlCmdSO.CommandText = "SELECT sale_order_id FROM sale_order_header WHERE reference_order_number = @reference_order_number ORDER BY sale_order_id DESC LIMIT 1"
            _sqlCmdSO.Parameters.AddWithValue("@reference_order_number", ReferenceOrderTxt.Text)
            Dim _sale_order_id As String = _execScalar(_sqlCmdSO)
            If _sale_order_id = "0" Then
                MsgBox("No se encontro el pedido: " & ReferenceOrderTxt.Text, vbCritical, "Error")
                Exit Sub
            End If

            ' The returned id goes into ReturnIdTXT so that the location UPDATE below and the
            ' closing message use it, and SourceLBL switches to "0" so this form would update
            ' rather than insert again.
            ReturnIdTXT.Text = ModelReturns._addReturn(_product_id, SellerSkuTxt.Text, ReferenceOrderTxt.Text, _channel_id, TrackingNumberTxt.Text, _carrier_id, _status_id, _reason_id, _merchandise_state_id, _quantity, CommentsTxt.Text, _sale_order_id)
            SourceLBL.Text = "0"
        Else
            ModelReturns._updReturn(ReturnIdTXT.Text, _product_id, SellerSkuTxt.Text, ReferenceOrderTxt.Text, _channel_id, TrackingNumberTxt.Text, _carrier_id, _status_id, _reason_id, _merchandise_state_id, _quantity, CommentsTxt.Text, selected_location_id)
        End If

        ' _addReturn gets no location, so for a new return this UPDATE is what stores it; for an
        ' existing one it repeats the value already passed to _updReturn.
        If selected_location_id <> 0 Then
            Dim _sqlCmdLoc As New MySqlConnector.MySqlCommand
            _sqlCmdLoc.CommandText = "UPDATE `return` SET location_id = @location_id WHERE id_return = @id_return"
            _sqlCmdLoc.Parameters.AddWithValue("@location_id", selected_location_id)
            _sqlCmdLoc.Parameters.AddWithValue("@id_return", ReturnIdTXT.Text)
            _InsertUpdateData(_sqlCmdLoc)
        End If

        MsgBox("Se guardo la devolucion: " & ReturnIdTXT.Text, vbInformation, "Aviso")
        Me.Close()

    End Sub

    Private Sub BtnCerrar_Click(sender As Object, e As EventArgs) Handles BtnCerrar.Click
        Me.Close()
    End Sub

End Class
