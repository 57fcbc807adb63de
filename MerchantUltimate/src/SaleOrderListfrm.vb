' Lets a user filter the retail sale order lines of one database view, then act on the checked
' lines in bulk or export them. On load, the form fills the supplier, customer, status and type
' combo boxes from MySQL. Each list gets an id-0 placeholder row, and a selected 0 later means no
' filter. The search method builds the query from those combos, the search box and the channel
' status box, then rebuilds the grid's columns and binds the result. The mass update, the export
' and the select links all work through the grid's checkbox column named "chk", so a search must
' run before they have anything to act on.
Imports MerchantBLLWPF.ModelMain
Imports MerchantBLLWPF.ModelStock
Imports MerchantBLLWPF.ModelSales
Imports Telerik.WinControls
Imports MySqlConnector

Public Class SaleOrderListfrm

    ''' <summary>
    ''' The four lists are loaded in a fixed order and each one is bound before its SelectedIndex is
    ''' set to 0. The placeholder row has id 0 and its text sorts first under ORDER BY 2, so index 0
    ''' is the "none" choice that the search treats as no filter.
    ''' </summary>
    Private Sub SaleOrderListfrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Agregamos opciones de busqueda.
        Dim _cmd As New MySqlCommand

        '1 - Proveedores
        _cmd.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION " &
                           "SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        ' Only the first table of the returned DataSet is used as the combo's data source.
        Dim _dsSupplier As DataSet = _GetDataSet(_cmd, "ds_supplier_list")

        With CBSupplier_id
            .DataSource = _dsSupplier.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0 'Ninguno
        End With

        '2 - Customer Id
        _cmd = New MySqlCommand
        ' Customers come from the same view the search queries, limited to sale_order_type_id 1
        ' and grouped by name, so only customers who have such lines appear.
        _cmd.CommandText = "SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' UNION " &
            "SELECT customer_id,customer_name FROM v_getOrderlistSalidasMenudeo " &
                           "WHERE 1=1 AND (sale_order_type_id = 1) " &
                           "GROUP BY customer_name " &
                           "ORDER BY 2;"
        Dim _dsChannel As DataSet = _GetDataSet(_cmd, "ds_channel_list")

        With CustomerIdCB
            .DataSource = _dsChannel.Tables(0)
            .DisplayMember = "customer_name"
            .ValueMember = "customer_id"
            .SelectedIndex = 0 'Ninguno
        End With

        '3 - StatusId
        _cmd.CommandText = "SELECT 0 AS 'sale_order_status_id', '--Todos--' AS 'status_name' UNION " &
            "SELECT sale_order_status_id,status_name FROM sale_order_status " &
                           "ORDER BY 2;"

        Dim _dsStatus As DataSet = _GetDataSet(_cmd, "ds_status_list")

        With StatusIdCB
            .DataSource = _dsStatus.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "sale_order_status_id"
            .SelectedIndex = 0 'Ninguno
        End With

        '4 - Order Type
        _cmd.CommandText = "SELECT 0 AS 'sale_order_type_id', '--Todos--' AS 'order_sale_name' UNION " &
                           "SELECT sale_order_type_id,order_sale_name FROM sale_order_type " &
                           "ORDER BY 2;"

        Dim _dsType As DataSet = _GetDataSet(_cmd, "ds_sale_order_type_list")

        With OrderTypeCB
            .DataSource = _dsType.Tables(0)
            .DisplayMember = "order_sale_name"
            .ValueMember = "sale_order_type_id"
            .SelectedIndex = 0 'Ninguno
        End With
        ChannelStatusCB.SelectedIndex = 0 'Todos

    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _SearchSaleDeliveryOrderList()
    End Sub

    ''' <summary>
    ''' Reads every filter from the form, appends one AND clause per active filter to a base query
    ''' that starts with WHERE 1=1, and runs the query. If rows come back, it builds a fixed grid
    ''' layout and binds the result to it. Apart from the button, the mass update handler also calls
    ''' it after its changes.
    ''' </summary>
    Sub _SearchSaleDeliveryOrderList()
        'Creamos busqueda
        Dim _cmd As New MySqlCommand
        Dim _ds As DataSet
        Dim _data_num As Integer

        Dim _customer_id As Integer
        Dim _supplier_id As Integer
        Dim _sale_order_status_id As Integer
        Dim _sale_order_type_id As Integer
        Dim _channel_status As String
        Dim _key_search As String

        'Si > 0
        _customer_id = CustomerIdCB.SelectedValue.ToString
        _supplier_id = CBSupplier_id.SelectedValue.ToString
        _sale_order_status_id = StatusIdCB.SelectedValue.ToString
        _sale_order_type_id = OrderTypeCB.SelectedValue.ToString
        ' For the channel status, the visible item text is used rather than a value, because that
        ' text is compared directly with ml_shipping_status.
        _channel_status = ChannelStatusCB.SelectedItem.Text
        _key_search = SearchTxt.Text

        'Inicializamos
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        _cmd.CommandText = "SELECT * FROM v_getOrderlistSalidasMenudeo WHERE 1=1"

        'Condiciones / Filters

        If Len(_key_search) > 3 Then
            _cmd.CommandText = _cmd.CommandText & " AND (sale_order_id = @key_search OR purchase_order_id = @key_search OR reference_order_number = @key_search OR seller_sku like @key_like OR product_name like @key_like)"
            _cmd.Parameters.AddWithValue("@key_search", _key_search)
            _cmd.Parameters.AddWithValue("@key_like", "%" & _key_search & "%")
        End If

        'Customer
        If _customer_id <> 0 Then
            ' The id filters are Integers, so they are appended as plain digits. For example,
            ' customer 42 adds " AND (customer_id = 42)".
            _cmd.CommandText = _cmd.CommandText & " AND (customer_id = " & _customer_id & ")"
        End If

        'Supplier
        If _supplier_id <> 0 Then
            _cmd.CommandText = _cmd.CommandText & " AND (supplier_id = " & _supplier_id & ")"
        End If
        'Sale Order Status
        If _sale_order_status_id <> 0 Then
            _cmd.CommandText = _cmd.CommandText & " AND (sale_order_status_id = " & _sale_order_status_id & ")"
        End If
        'Sale Order Type
        If _sale_order_type_id <> 0 Then
            _cmd.CommandText = _cmd.CommandText & " AND (sale_order_type_id = " & _sale_order_type_id & ")"
        End If
        If _sale_order_type_id <> 0 Then
            _cmd.CommandText = _cmd.CommandText & " AND (sale_order_type_id = " & _sale_order_type_id & ")"
        End If
        If Len(_channel_status) > 0 Or Not IsNothing(_channel_status) Then
            If _channel_status <> "Todos" Then
                _cmd.CommandText = _cmd.CommandText & " AND (ml_shipping_status = @channel_status)"
                _cmd.Parameters.AddWithValue("@channel_status", _channel_status)
            End If
        End If

        'Sin Kits
        _cmd.CommandText = _cmd.CommandText & " AND (product_id <> 30100)"
        ' ORDER BY 2 sorts by the second column that the view returns for SELECT *.
        _cmd.CommandText = _cmd.CommandText & " ORDER BY 2"

        'Ejecutamos consulta SQL
        _ds = _GetDataSet(_cmd, "ds_orderlist")
        ' The row count picks the branch below and is also shown in the group box caption.
        _data_num = _ds.Tables(0).Rows.Count

        If _data_num <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        Else
            GroupBox2.Text = "Resultado: " & _data_num & " registros"
            ' With AutoGenerateColumns off, only the columns defined below appear. ColumnCount 34
            ' creates columns 0–33, and inserting the checkbox at index 0 shifts them to 1–34.
            ' That shift is why the named columns are numbered 1 through 34.
            DataGridView1.AutoGenerateColumns = False
            DataGridView1.ColumnCount = 34

            'Add CheckBox Column
            Dim _chkcol = New DataGridViewCheckBoxColumn
            _chkcol.HeaderText = ""
            _chkcol.Width = 25
            _chkcol.Name = "chk"
            ' The mass update and the select links find this column by its name "chk". The export
            ' reads it as Cells(0).
            DataGridView1.Columns.Insert(0, _chkcol)

            'Add Items
            DataGridView1.Columns(1).Name = "count_items"
            DataGridView1.Columns(1).HeaderText = "#Items"
            DataGridView1.Columns(1).DataPropertyName = "count_items"
            DataGridView1.Columns(1).Width = 10
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(1).Visible = True

            DataGridView1.Columns(2).Name = "sale_order_id"
            DataGridView1.Columns(2).HeaderText = "#SO_iD"
            DataGridView1.Columns(2).DataPropertyName = "sale_order_id"
            DataGridView1.Columns(2).Width = 60
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.Columns(3).Name = "status_name"
            DataGridView1.Columns(3).HeaderText = "EstatusMerchant"
            DataGridView1.Columns(3).DataPropertyName = "status_name"
            DataGridView1.Columns(3).ReadOnly = True
            DataGridView1.Columns(3).Width = 50
            DataGridView1.Columns(4).Name = "ml_shipping_status"
            DataGridView1.Columns(4).HeaderText = "EstatusCanal"
            DataGridView1.Columns(4).DataPropertyName = "ml_shipping_status"
            DataGridView1.Columns(4).ReadOnly = True
            DataGridView1.Columns(4).Width = 50

            DataGridView1.Columns(5).Name = "reference_order_number"
            DataGridView1.Columns(5).HeaderText = "OrdenCanal"
            DataGridView1.Columns(5).DataPropertyName = "reference_order_number"
            DataGridView1.Columns(5).Width = 70
            DataGridView1.Columns(5).ReadOnly = True
            DataGridView1.Columns(6).Name = "product_id"
            DataGridView1.Columns(6).HeaderText = "SKU"
            DataGridView1.Columns(6).DataPropertyName = "product_id"
            DataGridView1.Columns(6).Width = 50
            DataGridView1.Columns(6).ReadOnly = True
            DataGridView1.Columns(7).Name = "seller_sku"
            DataGridView1.Columns(7).HeaderText = "SellerSku"
            DataGridView1.Columns(7).DataPropertyName = "seller_sku"
            DataGridView1.Columns(7).Width = 70
            DataGridView1.Columns(7).ReadOnly = True
            DataGridView1.Columns(8).Name = "product_name"
            DataGridView1.Columns(8).HeaderText = "Item"
            DataGridView1.Columns(8).DataPropertyName = "product_name"
            DataGridView1.Columns(8).ReadOnly = True
            ' AutoSizeMode None together with Resizable lets the user drag the width of the wide
            ' text columns by hand.
            DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(8).Resizable = DataGridViewTriState.True

            DataGridView1.Columns(9).Name = "supplier_name"
            DataGridView1.Columns(9).HeaderText = "Proveedor"
            DataGridView1.Columns(9).DataPropertyName = "supplier_name"
            DataGridView1.Columns(9).ReadOnly = True
            DataGridView1.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(9).Resizable = DataGridViewTriState.True
            DataGridView1.Columns(10).Name = "quantity"
            DataGridView1.Columns(10).HeaderText = "Cant"
            DataGridView1.Columns(10).DataPropertyName = "quantity"
            DataGridView1.Columns(10).Width = 30
            DataGridView1.Columns(10).ReadOnly = True
            DataGridView1.Columns(11).Name = "qty_available_fenvevia"
            DataGridView1.Columns(11).HeaderText = "InvFENVEVIA"
            DataGridView1.Columns(11).DataPropertyName = "qty_available_fenvevia"
            DataGridView1.Columns(11).Width = 30
            DataGridView1.Columns(11).ReadOnly = True
            ' A hidden column still holds its bound value, so the export still writes it.
            DataGridView1.Columns(11).Visible = False
            DataGridView1.Columns(12).Name = "qty_available_sydarex"
            DataGridView1.Columns(12).HeaderText = "InvSydarex"
            DataGridView1.Columns(12).DataPropertyName = "qty_available_sydarex"
            DataGridView1.Columns(12).Width = 30
            DataGridView1.Columns(12).ReadOnly = True

            DataGridView1.Columns(13).Name = "purchase_order_id"
            DataGridView1.Columns(13).HeaderText = "#PO_iD"
            DataGridView1.Columns(13).DataPropertyName = "purchase_order_id"
            DataGridView1.Columns(13).Width = 70
            DataGridView1.Columns(13).ReadOnly = True
            DataGridView1.Columns(14).Name = "purchase_line_status_id"
            DataGridView1.Columns(14).HeaderText = "#PO_Estatus"
            DataGridView1.Columns(14).DataPropertyName = "purchase_line_status_id"
            DataGridView1.Columns(14).Width = 70
            DataGridView1.Columns(14).ReadOnly = True
            DataGridView1.Columns(15).Name = "user_name"
            DataGridView1.Columns(15).HeaderText = "Usuario"
            DataGridView1.Columns(15).DataPropertyName = "user_name"
            DataGridView1.Columns(15).Width = 70
            DataGridView1.Columns(15).ReadOnly = True
            DataGridView1.Columns(16).Name = "date_add"
            DataGridView1.Columns(16).HeaderText = "FechaCreacion"
            DataGridView1.Columns(16).DataPropertyName = "date_add"
            DataGridView1.Columns(16).Width = 70
            DataGridView1.Columns(16).ReadOnly = True
            DataGridView1.Columns(17).Name = "DaysDiff"
            DataGridView1.Columns(17).HeaderText = "DaysDiff"
            DataGridView1.Columns(17).DataPropertyName = "DaysDiff"
            DataGridView1.Columns(17).Width = 70
            DataGridView1.Columns(17).ReadOnly = True
            DataGridView1.Columns(18).Name = "customer_name"
            DataGridView1.Columns(18).HeaderText = "Cliente"
            DataGridView1.Columns(18).DataPropertyName = "customer_name"
            DataGridView1.Columns(18).Width = 70
            DataGridView1.Columns(18).ReadOnly = True
            DataGridView1.Columns(19).Name = "carrier_name"
            DataGridView1.Columns(19).HeaderText = "Paqueteria"
            DataGridView1.Columns(19).DataPropertyName = "carrier_name"
            DataGridView1.Columns(19).Width = 70
            DataGridView1.Columns(19).ReadOnly = True
            DataGridView1.Columns(20).Name = "tracking_number"
            DataGridView1.Columns(20).HeaderText = "TrackingNumber"
            DataGridView1.Columns(20).DataPropertyName = "tracking_number"
            DataGridView1.Columns(20).Width = 70
            DataGridView1.Columns(20).ReadOnly = True
            DataGridView1.Columns(21).Name = "sale_order_detail_id"
            DataGridView1.Columns(21).HeaderText = "Linea"
            DataGridView1.Columns(21).DataPropertyName = "sale_order_detail_id"
            DataGridView1.Columns(21).Width = 70
            DataGridView1.Columns(21).ReadOnly = True
            DataGridView1.Columns(22).Name = "warehouse_name"
            DataGridView1.Columns(22).HeaderText = "Almacen"
            DataGridView1.Columns(22).DataPropertyName = "warehouse_name"
            DataGridView1.Columns(22).Width = 70
            DataGridView1.Columns(22).ReadOnly = True
            DataGridView1.Columns(23).Name = "timing"
            DataGridView1.Columns(23).HeaderText = "Timing"
            DataGridView1.Columns(23).DataPropertyName = "timing"
            DataGridView1.Columns(23).Width = 70
            DataGridView1.Columns(23).ReadOnly = True

            ' Columns 24 to 34 mostly stay hidden. They carry ids, costs and other data that the
            ' grid lists but does not show. CartNo. (column 27) is the one visible exception.
            DataGridView1.Columns(24).Name = "customer_id"
            DataGridView1.Columns(24).HeaderText = "CustomerId"
            DataGridView1.Columns(24).DataPropertyName = "customer_id"
            DataGridView1.Columns(24).Width = 10
            DataGridView1.Columns(24).ReadOnly = True
            DataGridView1.Columns(24).Visible = False
            DataGridView1.Columns(25).Name = "shipping_recipient"
            DataGridView1.Columns(25).HeaderText = "ShippingRecipient"
            DataGridView1.Columns(25).DataPropertyName = "shipping_recipient"
            DataGridView1.Columns(25).Width = 10
            DataGridView1.Columns(25).ReadOnly = True
            DataGridView1.Columns(25).Visible = False
            DataGridView1.Columns(26).Name = "url"
            DataGridView1.Columns(26).HeaderText = "URL"
            DataGridView1.Columns(26).DataPropertyName = "url"
            DataGridView1.Columns(26).Width = 10
            DataGridView1.Columns(26).ReadOnly = True
            DataGridView1.Columns(26).Visible = False
            DataGridView1.Columns(27).Name = "shipping_id_number"
            DataGridView1.Columns(27).HeaderText = "CartNo."
            DataGridView1.Columns(27).DataPropertyName = "shipping_id_number"
            DataGridView1.Columns(27).Width = 10
            DataGridView1.Columns(27).ReadOnly = True
            DataGridView1.Columns(27).Visible = True
            DataGridView1.Columns(28).Name = "codebar"
            DataGridView1.Columns(28).HeaderText = "Barcode"
            DataGridView1.Columns(28).DataPropertyName = "codebar"
            DataGridView1.Columns(28).Width = 10
            DataGridView1.Columns(28).ReadOnly = True
            DataGridView1.Columns(28).Visible = False
            DataGridView1.Columns(29).Name = "cost_tax_inc"
            DataGridView1.Columns(29).HeaderText = "cost_tax_inc"
            DataGridView1.Columns(29).DataPropertyName = "cost_tax_inc"
            DataGridView1.Columns(29).Width = 10
            DataGridView1.Columns(29).ReadOnly = True
            DataGridView1.Columns(29).Visible = False
            DataGridView1.Columns(30).Name = "cost_tax_exc"
            DataGridView1.Columns(30).HeaderText = "cost_tax_exc"
            DataGridView1.Columns(30).DataPropertyName = "cost_tax_exc"
            DataGridView1.Columns(30).Width = 10
            DataGridView1.Columns(30).ReadOnly = True
            DataGridView1.Columns(30).Visible = False
            DataGridView1.Columns(31).Name = "is_kit"
            DataGridView1.Columns(31).HeaderText = "is_kit"
            DataGridView1.Columns(31).DataPropertyName = "is_kit"
            DataGridView1.Columns(31).Width = 10
            DataGridView1.Columns(31).ReadOnly = True
            DataGridView1.Columns(31).Visible = False
            DataGridView1.Columns(32).Name = "sale_order_status_id"
            DataGridView1.Columns(32).HeaderText = "sale_order_status_id"
            DataGridView1.Columns(32).DataPropertyName = "sale_order_status_id"
            DataGridView1.Columns(32).Width = 10
            DataGridView1.Columns(32).ReadOnly = True
            DataGridView1.Columns(32).Visible = False
            DataGridView1.Columns(33).Name = "supplier_id"
            DataGridView1.Columns(33).HeaderText = "supplier_id"
            DataGridView1.Columns(33).DataPropertyName = "supplier_id"
            DataGridView1.Columns(33).Width = 10
            DataGridView1.Columns(33).ReadOnly = True
            DataGridView1.Columns(33).Visible = False
            DataGridView1.Columns(34).Name = "tracking_base64"
            DataGridView1.Columns(34).HeaderText = "tracking_base64"
            DataGridView1.Columns(34).DataPropertyName = "tracking_base64"
            DataGridView1.Columns(34).Width = 10
            DataGridView1.Columns(34).ReadOnly = True
            DataGridView1.Columns(34).Visible = False

            ' Binding happens only after the layout is complete, so each value lands in its
            ' predefined column instead of in generated ones.
            DataGridView1.DataSource = _ds.Tables(0)
            MDIParent1.MDIMessage_lbl.Text = "..."

        End If
    End Sub


    ''' <summary>
    ''' Applies the action chosen in ActionMerchantCB to every checked grid line, then reruns the
    ''' search. Each line's order id, detail id, product and quantity come from its named cells.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim _result As Integer
        _result = RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", MessageBoxButtons.YesNo)

        ' Any answer other than Yes to the confirmation continues. Only No returns before anything
        ' is changed.
        If _result = DialogResult.No Then
            Exit Sub
        End If

        Dim _action_to_do As String
        Dim _sale_order_id As Integer
        Dim _sale_order_detail_id As Integer
        Dim _product_id As Integer
        Dim _qty As Integer
        _action_to_do = ActionMerchantCB.SelectedItem.Text

        For _row As Integer = 0 To DataGridView1.Rows.Count - 1
            ' A checkbox that was never clicked has no value, which evaluates as False, so that
            ' row is skipped.
            If DataGridView1.Rows(_row).Cells("chk").Value Then
                _sale_order_id = DataGridView1.Rows(_row).Cells("sale_order_id").Value
                _sale_order_detail_id = DataGridView1.Rows(_row).Cells("sale_order_detail_id").Value
                _product_id = DataGridView1.Rows(_row).Cells("product_id").Value
                _qty = DataGridView1.Rows(_row).Cells("quantity").Value

                ' "Surtido" is the only action that touches stock. It calls _ProductStockUpdate
                ' with the line's product and quantity before setting status 2. The other actions
                ' pass only the status id: Cancelar 5, Pendiente 1, Entregado 12, Enviado 11. If
                ' the action text matches none of these, the row is left unchanged.
                If _action_to_do = "Surtido" Then
                    _ProductStockUpdate(_product_id, _qty, 3, _sale_order_id, _sale_order_detail_id, 1, 18)
                    _updSaleOrderStatus(_sale_order_id, _sale_order_detail_id, 2)
                ElseIf _action_to_do = "Cancelar" Then
                    _updSaleOrderStatus(_sale_order_id, _sale_order_detail_id, 5)
                ElseIf _action_to_do = "Pendiente" Then
                    _updSaleOrderStatus(_sale_order_id, _sale_order_detail_id, 1)
                ElseIf _action_to_do = "Entregado" Then
                    _updSaleOrderStatus(_sale_order_id, _sale_order_detail_id, 12)
                ElseIf _action_to_do = "Enviado" Then
                    _updSaleOrderStatus(_sale_order_id, _sale_order_detail_id, 11)
                End If
            End If
        Next

        ' The search runs again with the same filters, so the grid shows the new statuses. Because
        ' the columns are rebuilt, all check marks are cleared.
        _SearchSaleDeliveryOrderList()

    End Sub


    ''' <summary>
    ''' Writes the checked grid rows as semicolon-separated text into a timestamped file under
    ''' C:\MerchantExport, creating the folder if it does not exist.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        Dim _dateTime As DateTime = DateTime.Now
        Dim dirName As String = "C:\MerchantExport"

        If Not System.IO.Directory.Exists(dirName) Then
            System.IO.Directory.CreateDirectory(dirName)
        End If

        ' The name carries the padded year, month, day, hour, minute, second and millisecond.
        ' CreateText overwrites any existing file with the same name.
        Dim _text As System.IO.StreamWriter = System.IO.File.CreateText(dirName & "\" & "SOlisting_" & _dateTime.ToString("yyyyMMddHHmmssfff") & ".txt")

        Dim _separator As String = ";"
        Dim _max_column As Integer = DataGridView1.Columns.Count - 1
        Dim _row_line As String = ""
        ' The header line is always written because this flag is fixed to True.
        Dim _use_headers As Boolean = True

        If _use_headers = True Then
            For i = 0 To _max_column
                ' The header uses the column Names, including "chk", in grid order. Any ";" inside
                ' a name is removed so the header keeps one field per column.
                _row_line += Replace(DataGridView1.Columns(i).Name, _separator, "") & IIf(i < _max_column, _separator, "")
            Next
            _text.WriteLine(_row_line)
        End If

        'Resultados
        For _row As Integer = 0 To DataGridView1.Rows.Count - 1
            ' Cell 0 is the "chk" column, so only checked rows are exported.
            If DataGridView1.Rows(_row).Cells(0).Value Then
                _row_line = ""
                For _col As Integer = 0 To _max_column
                    ' A ";" inside a value is removed so the fields stay aligned; "A;B" becomes
                    ' "AB". The IIf adds the separator only between columns, so no line ends with
                    ' ";".
                    _row_line += Replace(DataGridView1.Rows(_row).Cells(_col).Value.ToString, _separator, "") & IIf(_col < _max_column, _separator, "")
                Next
                _text.WriteLine(_row_line)
            End If
        Next

        ' Closing the writer flushes the text to the file before the message appears and the
        ' folder opens.
        _text.Close()
        MsgBox("Se exporto correctamente")
        ' Passing a folder path to Process.Start opens that folder in the shell so the user can
        ' see the new file.
        Process.Start("C:\MerchantExport")

    End Sub

    ''' <summary>
    ''' Checks every row in the grid, so a following mass update or export covers the whole result.
    ''' </summary>
    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        For _row As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(_row).Cells("chk").Value = True
        Next
    End Sub

    ''' <summary>
    ''' Clears every check mark without running a new search.
    ''' </summary>
    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        For _row As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(_row).Cells("chk").Value = False
        Next
    End Sub

    ''' <summary>
    ''' Opens the order form for the order of the current row, whichever cell was double-clicked.
    ''' The order form's default instance is used, so its fields are set before Show displays it.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        Dim _order_id As Integer
        _order_id = DataGridView1.CurrentRow.Cells("sale_order_id").Value
        ' SourceLBL is set to 0 before the order id is filled in, for the order form to read.
        SaleOrderFormfrm.SourceLBL.Text = 0
        SaleOrderFormfrm.TxtSaleOrderId.Text = _order_id
        SaleOrderFormfrm.Show()
    End Sub

End Class
