' Fills three filter lists from MySQL when the form loads. On search, it builds a query over sale
' order tracking rows joined to users and a sales view, filters them by search text, status, dates
' and fixed product and warehouse values, and binds the result to a grid whose first column is a
' checkbox. The checkbox drives the other actions: two links set or clear it on every row, export
' writes the checked rows to a semicolon-separated text file, and the print button walks the
' checked rows and, by customer id, downloads and prints a label through ModelWarehouse. The
' export and print handlers read cells by the column names and positions that the search handler
' sets up, so a search must fill the grid first, and renaming or reordering those columns breaks
' both handlers.
Imports MySqlConnector
Imports System.IO

Public Class BitacoraCTI

    Private Sub BitacoraCTI_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'channel list
        Dim ds_channel_list As DataSet
        ' One command object serves all three list queries. Only CommandText is replaced between
        ' them, which works because none of the queries adds parameters.
        Dim MyCmd_channel_list As New MySqlCommand

        MyCmd_channel_list.CommandText = "SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' UNION SELECT customer_id,customer_name FROM v_getSaleOrderHeaderList WHERE 1=1 AND (sale_order_type_id in (1,3,5)) AND (date_add>=CURDATE() + INTERVAL '-12' MONTH) GROUP BY customer_name ORDER BY 2;"
        ds_channel_list = ModelMain._GetDataSet(MyCmd_channel_list, "ds_channel_list")

        With CustomerIdLB
            .DataSource = ds_channel_list.Tables(0)
            .DisplayMember = "customer_name"
            .ValueMember = "customer_id"
            .SelectedIndex = 0
        End With

        'status list
        Dim ds_status_list As DataSet

        ' Offers only statuses 2, 6 and 7, plus the id-0 row. The status filter in the search
        ' handler inlines whatever ids are selected here.
        MyCmd_channel_list.CommandText = "SELECT 0 AS 'sale_order_status_id', '--Todos--' AS 'status_name' UNION SELECT sale_order_status_id,status_name FROM sale_order_status WHERE sale_order_status_id in (2,6,7) ORDER BY 2;"
        ds_status_list = ModelMain._GetDataSet(MyCmd_channel_list, "ds_status_list")

        With StatusIdLB
            .DataSource = ds_status_list.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "sale_order_status_id"
            .SelectedIndex = 0
        End With

        'status list2
        Dim ds_status_list2 As DataSet

        MyCmd_channel_list.CommandText = "SELECT '--Todos--' AS 'status_name' UNION SELECT status_name FROM sale_mkp_status ORDER BY 1;"
        ds_status_list2 = ModelMain._GetDataSet(MyCmd_channel_list, "ds_status_list")

        With ChannelStatusLB
            .DataSource = ds_status_list2.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "status_name"
            .SelectedIndex = 0
        End With


        ' AddDays(0) leaves the current moment. The end picker is set one day later, so a fresh
        ' form starts with a range from today to tomorrow.
        DateTimePicker1.Value = System.DateTime.Now.AddDays(0)
        DateTimePicker2.Value = System.DateTime.Now.AddDays(1)


    End Sub

    'buscar
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        ' Both dates are re-rendered as zero-padded yyyy-MM-dd strings. At that fixed width, the
        ' plain string comparison below gives the same order as the calendar, and the strings are
        ' spliced straight into the SQL date filters.
        Dim d1 As Date = Convert.ToDateTime(DateTimePicker1.Text())
        Dim s1 As String = String.Format("{0:yyyy-MM-dd}", d1)
        Dim d2 As Date = Convert.ToDateTime(DateTimePicker2.Text())
        Dim s2 As String = String.Format("{0:yyyy-MM-dd}", d2)

        'marketplace status
        Dim Items As Telerik.WinControls.Data.IReadOnlyCollection(Of Telerik.WinControls.UI.RadListDataItem)
        Dim lst_item_ids_status As String
        Items = StatusIdLB.SelectedItems
        ' Appends each selected item's sale_order_status_id followed by a comma. Selecting ids 2
        ' and 6 gives "2,6,", and the next step trims it to "2,6".
        lst_item_ids_status = Items.Aggregate(Of String)("", Function(current, SelectItems) current + (SelectItems.Item("sale_order_status_id") & ","))
        ' With no selection the aggregate is "", and the length guard keeps Substring from being
        ' called with a length of -1.
        If lst_item_ids_status.Length > 0 Then
            lst_item_ids_status = lst_item_ids_status.Substring(0, lst_item_ids_status.Length - 1)
        End If

        Dim campo As String = SearchTxt.Text
        Dim count_items As Integer
        Dim ds_orderlist As DataSet
        Dim MyCmd As New MySqlCommand

        ' Clears the old columns and binding first, so a search with no results leaves an empty
        ' grid rather than stale rows.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        ' The inner joins keep only tracking rows that have both a matching user and matching view
        ' rows. That gives one grid row per tracking entry per order line, so an order appears
        ' once for each of its tracking entries and lines.
        MyCmd.CommandText = "SELECT
        c.count_items,  
        c.sale_order_id,
        c.status_name,
        c.ml_shipping_status,
        c.reference_order_number,
        c.product_id,
        c.seller_sku,
        c.product_name,
        c.supplier_name,
        c.quantity,
        c.purchase_order_id,
        c.purchase_line_status_id,
        b.user_name,
        a.date_created,
        c.customer_name,
        c.carrier_name,
        c.tracking_number,
        c.sale_order_detail_id,
        c.warehouse_name,
        c.customer_id,
        c.shipping_recipient,
        c.shipping_id_number,
        c.codebar,
        c.cost_tax_exc,
        c.purchase_unit_cost_tax_exc,
        c.purchase_unit_cost_discount,
        c.is_kit,
        c.sale_order_status_id,
        c.supplier_id,
        c.sale_order_type_name,
        c.unit_price_tax_inc,
        c.total_price_tax_inc,
        c.mediation_status,
        c.product_avg_cost
        FROM
        sale_order_tracking AS a
        INNER JOIN `user` AS b ON a.user_id = b.user_id
        INNER JOIN mu_v_bitacoraventas_light AS c ON a.sale_order_id = c.sale_order_id WHERE 1=1 "


        ' Text of three characters or fewer is ignored, and the search then runs on the other
        ' filters alone. The id list placeholders are reused in three IN clauses, and the LIKE
        ' pattern uses the whole text, commas included.
        If Len(campo) > 3 Then
            Dim inParams As New List(Of String)
            Dim idx As Integer = 0
            ' Each comma-separated piece becomes its own parameter, without the spaces around it.
            ' "101,202" gives IN (@campo0,@campo1) on the three id columns.
            For Each valor As String In campo.Split(","c)
                inParams.Add("@campo" & idx)
                MyCmd.Parameters.AddWithValue("@campo" & idx, valor.Trim())
                idx += 1
            Next
            Dim inList As String = String.Join(",", inParams)
            ' Wrapping the text in % makes the SKU, product name and tracking number match the
            ' text anywhere in the value.
            MyCmd.Parameters.AddWithValue("@campoLike", "%" + campo + "%")
            MyCmd.CommandText = MyCmd.CommandText + " AND (c.sale_order_id in (" + inList + ") OR c.purchase_order_id in (" + inList + ") OR c.reference_order_number in (" + inList + ") OR c.seller_sku like @campoLike OR c.product_name like @campoLike OR c.tracking_number like @campoLike)"
        End If

        ' When the date checkbox is clear, both strings become the sentinel "0". The date step
        ' below then falls back to a two-month window, and the range check is skipped.
        If chb_FilterByDate.Checked = True Then

            ' An inverted range resets both pickers to today and leaves the handler before any
            ' query runs. The grid has already been cleared at this point.
            If s1 > s2 Then
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                MsgBox("La fecha final debe ser posterior a la inicial.", vbOKOnly)
                Exit Sub
            End If

        Else
            s1 = "0"
            s2 = "0"
        End If

        If Len(lst_item_ids_status) > 0 And lst_item_ids_status <> "0" Then
            MyCmd.CommandText = MyCmd.CommandText + " AND (a.sale_order_status_id in (" + lst_item_ids_status + "))"
        End If


        If s1 <> "0" And s2 <> "0" Then
            ' A one-day range uses LIKE '%yyyy-MM-dd%', which matches rows whose date_created text
            ' contains that day. A longer range is inclusive at the start and exclusive at
            ' midnight after s2, so rows on the end day are kept.
            If s1 = s2 Then
                MyCmd.CommandText = MyCmd.CommandText + " AND (a.date_created like '%" + s1 + "%')"
            Else
                MyCmd.CommandText = MyCmd.CommandText + " AND (a.date_created >= '" + s1 + "' AND a.date_created < DATE_ADD('" + s2 + "', INTERVAL 1 DAY))"
            End If
        Else
            ' Reached only through the "0" sentinels, when the date checkbox is clear. It covers
            ' the two months up to today.
            MyCmd.CommandText = MyCmd.CommandText + " AND (a.date_created >= (DATE_SUB(CURDATE(), INTERVAL 2 MONTH)))"
        End If

        ' These exclusions of product 30100 and the warehouse restriction to 34 apply to every
        ' search, whatever the user chose.
        MyCmd.CommandText = MyCmd.CommandText + " AND (c.product_id <> 30100) AND (c.warehouse_id = 34)"

        MyCmd.CommandText = MyCmd.CommandText + " ORDER BY a.date_created"

        ds_orderlist = ModelMain._GetDataSet(MyCmd, "ds_orderlist")
        ' Any empty result, whether from filters or from the fixed exclusions, shows a zero count
        ' and an error box, and the grid stays empty.
        count_items = ds_orderlist.Tables(0).Rows.Count

        If count_items <= 0 Then

            GroupBox2.Text = "Resultado: 0"

            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Return

        End If

        GroupBox2.Text = "Resultado: " + CStr(count_items) + " registros"
        ' With AutoGenerateColumns off, only the configured columns appear. The query's extra
        ' fields, such as the cost and price columns, stay in the DataTable but are neither shown
        ' nor exported.
        DataGridView1.AutoGenerateColumns = False
        ' Creates 27 unbound text columns. Inserting the checkbox at index 0 shifts them to
        ' indexes 1 through 27, which is why the settings below start at 1 and why the export
        ' reads the check state from Cells(0).
        DataGridView1.ColumnCount = 27

        Dim chk As New DataGridViewCheckBoxColumn
        chk.HeaderText = ""
        chk.Width = 25
        chk.Name = "chk"
        DataGridView1.Columns.Insert(0, chk)


        DataGridView1.Columns(1).Name = "count_items"
        DataGridView1.Columns(1).HeaderText = "#Items"
        DataGridView1.Columns(1).DataPropertyName = "count_items"
        DataGridView1.Columns(1).Width = 10
        DataGridView1.Columns(1).ReadOnly = True
        DataGridView1.Columns(1).Visible = True

        ' The Name set on each column is the key that the print handler passes to Cells("..."), so
        ' it must stay equal to the name used there.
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
        ' Turning off autosizing without setting a Width leaves the default width, and the user
        ' can still drag it wider.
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

        DataGridView1.Columns(11).Name = "purchase_order_id"
        DataGridView1.Columns(11).HeaderText = "#PO_iD"
        DataGridView1.Columns(11).DataPropertyName = "purchase_order_id"
        DataGridView1.Columns(11).Width = 70
        DataGridView1.Columns(11).ReadOnly = True

        DataGridView1.Columns(12).Name = "purchase_line_status_id"
        DataGridView1.Columns(12).HeaderText = "#PO_Estatus"
        DataGridView1.Columns(12).DataPropertyName = "purchase_line_status_id"
        DataGridView1.Columns(12).Width = 70
        DataGridView1.Columns(12).ReadOnly = True

        DataGridView1.Columns(13).Name = "user_name"
        DataGridView1.Columns(13).HeaderText = "Usuario"
        DataGridView1.Columns(13).DataPropertyName = "user_name"
        DataGridView1.Columns(13).Width = 70
        DataGridView1.Columns(13).ReadOnly = True

        DataGridView1.Columns(14).Name = "date_created"
        DataGridView1.Columns(14).HeaderText = "FechaMovimiento"
        DataGridView1.Columns(14).DataPropertyName = "date_created"
        DataGridView1.Columns(14).Width = 70
        DataGridView1.Columns(14).ReadOnly = True

        DataGridView1.Columns(15).Name = "customer_name"
        DataGridView1.Columns(15).HeaderText = "Cliente"
        DataGridView1.Columns(15).DataPropertyName = "customer_name"
        DataGridView1.Columns(15).Width = 70
        DataGridView1.Columns(15).ReadOnly = True

        DataGridView1.Columns(16).Name = "carrier_name"
        DataGridView1.Columns(16).HeaderText = "Paqueteria"
        DataGridView1.Columns(16).DataPropertyName = "carrier_name"
        DataGridView1.Columns(16).Width = 70
        DataGridView1.Columns(16).ReadOnly = True

        DataGridView1.Columns(17).Name = "tracking_number"
        DataGridView1.Columns(17).HeaderText = "TrackingNumber"
        DataGridView1.Columns(17).DataPropertyName = "tracking_number"
        DataGridView1.Columns(17).Width = 70
        DataGridView1.Columns(17).ReadOnly = True

        DataGridView1.Columns(18).Name = "sale_order_detail_id"
        DataGridView1.Columns(18).HeaderText = "Linea"
        DataGridView1.Columns(18).DataPropertyName = "sale_order_detail_id"
        DataGridView1.Columns(18).Width = 70
        DataGridView1.Columns(18).ReadOnly = True

        DataGridView1.Columns(19).Name = "warehouse_name"
        DataGridView1.Columns(19).HeaderText = "Almacen"
        DataGridView1.Columns(19).DataPropertyName = "warehouse_name"
        DataGridView1.Columns(19).Width = 70
        DataGridView1.Columns(19).ReadOnly = True

        DataGridView1.Columns(20).Name = "customer_id"
        DataGridView1.Columns(20).HeaderText = "CustomerId"
        DataGridView1.Columns(20).DataPropertyName = "customer_id"
        DataGridView1.Columns(20).Width = 10
        DataGridView1.Columns(20).ReadOnly = True
        ' Hidden columns still hold their bound values. The print handler reads customer_id,
        ' shipping_recipient and is_kit from them, and the export loop writes them like visible
        ' columns.
        DataGridView1.Columns(20).Visible = False

        DataGridView1.Columns(21).Name = "shipping_recipient"
        DataGridView1.Columns(21).HeaderText = "ShippingRecipient"
        DataGridView1.Columns(21).DataPropertyName = "shipping_recipient"
        DataGridView1.Columns(21).Width = 10
        DataGridView1.Columns(21).ReadOnly = True
        DataGridView1.Columns(21).Visible = False

        DataGridView1.Columns(22).Name = "shipping_id_number"
        DataGridView1.Columns(22).HeaderText = "CartNo."
        DataGridView1.Columns(22).DataPropertyName = "shipping_id_number"
        DataGridView1.Columns(22).Width = 10
        DataGridView1.Columns(22).ReadOnly = True
        DataGridView1.Columns(22).Visible = True

        DataGridView1.Columns(23).Name = "codebar"
        DataGridView1.Columns(23).HeaderText = "Barcode"
        DataGridView1.Columns(23).DataPropertyName = "codebar"
        DataGridView1.Columns(23).Width = 10
        DataGridView1.Columns(23).ReadOnly = True
        DataGridView1.Columns(23).Visible = False

        DataGridView1.Columns(24).Name = "is_kit"
        DataGridView1.Columns(24).HeaderText = "is_kit"
        DataGridView1.Columns(24).DataPropertyName = "is_kit"
        DataGridView1.Columns(24).Width = 10
        DataGridView1.Columns(24).ReadOnly = True
        DataGridView1.Columns(24).Visible = False

        DataGridView1.Columns(25).Name = "sale_order_status_id"
        DataGridView1.Columns(25).HeaderText = "sale_order_status_id"
        DataGridView1.Columns(25).DataPropertyName = "sale_order_status_id"
        DataGridView1.Columns(25).Width = 10
        DataGridView1.Columns(25).ReadOnly = True
        DataGridView1.Columns(25).Visible = False

        DataGridView1.Columns(26).Name = "supplier_id"
        DataGridView1.Columns(26).HeaderText = "supplier_id"
        DataGridView1.Columns(26).DataPropertyName = "supplier_id"
        DataGridView1.Columns(26).Width = 10
        DataGridView1.Columns(26).ReadOnly = True
        DataGridView1.Columns(26).Visible = False

        DataGridView1.Columns(27).Name = "sale_order_type_name"
        DataGridView1.Columns(27).HeaderText = "TipoVenta"
        DataGridView1.Columns(27).DataPropertyName = "sale_order_type_name"
        DataGridView1.Columns(27).Width = 10
        DataGridView1.Columns(27).ReadOnly = True
        DataGridView1.Columns(27).Visible = False

        ' The binding is attached only after every column has its DataPropertyName, so each cell
        ' fills from the matching DataTable field.
        DataGridView1.DataSource = ds_orderlist.Tables(0)
        MDIParent1.MDIMessage_lbl.Text = "..."

    End Sub

    ''' <summary>
    ''' Sets the checkbox cell by name on every grid row, which marks all of them for export and
    ''' printing.
    ''' </summary>
    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        Dim row As Integer
        For row = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(row).Cells("chk").Value = True
        Next
    End Sub

    ''' <summary>
    ''' Clears the checkbox cell on every grid row, so export writes only the header and printing
    ''' does nothing.
    ''' </summary>
    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        Dim row As Integer
        For row = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(row).Cells("chk").Value = False
        Next
    End Sub

    'exportar
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        Dim myNow As Date, newpath As String, txtname As String
        Dim pathString As String
        Dim file As System.IO.StreamWriter

        Dim separador As String
        Dim tratamientotexto_1 As String
        Dim index As Integer
        Dim cadena_a_almacenar As String
        Dim usa_indice_cero As Boolean
        Dim ultimo_indice As Integer

        myNow = Date.Now
        newpath = "C:\MerchantExport"
        ' Creates the export folder when it is missing, so CreateText below has a directory to
        ' write into.
        If Not (Directory.Exists(newpath)) Then

            Directory.CreateDirectory(newpath)

        End If

        ' The name is the zero-padded year, month, day, hour, minute and second, for example
        ' bitacora_cti_20240112140503.txt.
        txtname = newpath + "\bitacora_cti_" + myNow.ToString("yyyyMMddHHmmss") + ".txt"

        pathString = txtname
        ' CreateText creates the file, or overwrites a file of the same name. Names have
        ' one-second resolution, so two exports in the same second share a file.
        file = System.IO.File.CreateText(pathString)

        'indice separador para columnas
        separador = ";"
        ' The last index covers every grid column, hidden ones included. Index 0 is the checkbox,
        ' so the header starts with "chk" and each data line starts with the check value.
        ultimo_indice = DataGridView1.Columns.Count - 1

        'encabezados
        cadena_a_almacenar = ""
        ' The flag is set just before it is tested, so the header line is always written.
        usa_indice_cero = True

        If usa_indice_cero = True Then

            For index = 0 To ultimo_indice
                ' Removes semicolons from each name and adds a separator after every field except
                ' the last. Columns named a, b and c give "a;b;c".
                cadena_a_almacenar = cadena_a_almacenar + ((Replace(DataGridView1.Columns(index).Name, separador, "")) & IIf(index < ultimo_indice, separador, ""))
            Next

            file.WriteLine(cadena_a_almacenar)

        End If
        'fin encabezado


        For fila As Integer = 0 To DataGridView1.Rows.Count - 1

            ' Cells(0) is the checkbox. A row that was never checked holds Nothing, which converts
            ' to False, so it is skipped.
            If DataGridView1.Rows(fila).Cells(0).Value Then
                cadena_a_almacenar = ""

                For columna As Integer = 0 To ultimo_indice

                    ' Empty cells, whether DBNull from the database or Nothing, are written as NA,
                    ' so every line keeps the same number of fields.
                    If (IsDBNull(DataGridView1.Rows(fila).Cells(columna).Value) = True Or IsNothing(DataGridView1.Rows(fila).Cells(columna).Value) = True) Then

                        cadena_a_almacenar = cadena_a_almacenar + ((Replace("NA", separador, "")) & IIf(columna < ultimo_indice, separador, ""))

                    Else

                        tratamientotexto_1 = DataGridView1.Rows(fila).Cells(columna).Value.ToString()
                        ' Carriage returns and line feeds are removed so that each record stays on
                        ' one line of the file.
                        tratamientotexto_1 = tratamientotexto_1.Replace(vbCr, "")
                        tratamientotexto_1 = tratamientotexto_1.Replace(vbLf, "")

                        ' The values are not quoted, so semicolons are removed from each value to
                        ' keep the field count per line fixed.
                        cadena_a_almacenar = cadena_a_almacenar + ((Replace(tratamientotexto_1, separador, "")) & IIf(columna < ultimo_indice, separador, ""))

                    End If

                Next

                file.WriteLine(cadena_a_almacenar)

            End If

        Next

        ' Closing the writer flushes the buffered lines to disk before the success message. The
        ' folder path is then passed to Process.Start.
        file.Close()

        MsgBox("Se exporto correctamente")
        Process.Start("C:\MerchantExport")


    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim customer_id As Integer
        Dim selected_row_id As Integer
        Dim sale_order_id As Integer
        Dim sale_order_detail_id As Integer
        Dim product_id As Integer
        Dim quantity As Integer
        Dim carrier_name As String
        Dim shipping_id_number As String

        Dim reference_order_number As String
        Dim seller_sku As String
        Dim product_name As String
        Dim supplier_name As String
        Dim tracking_number As String
        Dim shipping_recipient As String
        Dim is_kit As Integer


        For selected_row_id = 0 To DataGridView1.Rows.Count - 1

            If DataGridView1.Rows(selected_row_id).Cells("chk").Value Then

                ' CInt on these cells needs a numeric value in every checked row. A DBNull in one
                ' of them stops the loop with an exception.
                sale_order_id = CInt(DataGridView1.Rows(selected_row_id).Cells("sale_order_id").Value)
                sale_order_detail_id = CInt(DataGridView1.Rows(selected_row_id).Cells("sale_order_detail_id").Value)
                product_id = CInt(DataGridView1.Rows(selected_row_id).Cells("product_id").Value)
                quantity = CInt(DataGridView1.Rows(selected_row_id).Cells("quantity").Value)

                ' A null carrier becomes "". It then matches none of the carrier substrings below
                ' and gets the default layout.
                If IsDBNull(DataGridView1.Rows(selected_row_id).Cells("carrier_name").Value) = True Then
                    carrier_name = ""
                Else
                    carrier_name = (DataGridView1.Rows(selected_row_id).Cells("carrier_name").Value)
                End If

                customer_id = CInt(DataGridView1.Rows(selected_row_id).Cells("customer_id").Value)

                ' A null shipping id or tracking number becomes the string "0", and a null
                ' recipient becomes "NA". Later steps and helpers therefore always receive a
                ' string.
                If IsDBNull(DataGridView1.Rows(selected_row_id).Cells("shipping_id_number").Value) = True Then
                    shipping_id_number = CStr(0)
                Else
                    shipping_id_number = (DataGridView1.Rows(selected_row_id).Cells("shipping_id_number").Value)
                End If

                reference_order_number = CStr(DataGridView1.Rows(selected_row_id).Cells("reference_order_number").Value)
                seller_sku = CStr(DataGridView1.Rows(selected_row_id).Cells("seller_sku").Value)
                product_name = CStr(DataGridView1.Rows(selected_row_id).Cells("product_name").Value)
                supplier_name = CStr(DataGridView1.Rows(selected_row_id).Cells("supplier_name").Value)

                If IsDBNull(DataGridView1.Rows(selected_row_id).Cells("tracking_number").Value) = True Then
                    tracking_number = CStr(0)
                Else
                    tracking_number = CStr(DataGridView1.Rows(selected_row_id).Cells("tracking_number").Value)
                End If

                If IsDBNull(DataGridView1.Rows(selected_row_id).Cells("shipping_recipient").Value) = True Then
                    shipping_recipient = "NA"
                Else
                    shipping_recipient = CStr(DataGridView1.Rows(selected_row_id).Cells("shipping_recipient").Value)
                End If

                is_kit = CInt(DataGridView1.Rows(selected_row_id).Cells("is_kit").Value)

                ' These locals are declared inside the loop body, but VB keeps their values
                ' between iterations, because none of them is initialized in its declaration.
                Dim id_base64, zpl_return, size_order As String
                Dim ds_kititems As DataSet
                Dim label_rotation As String
                Dim labels_per_page As Integer

                ' Each customer id group uses its own download helper and its own page layout. Ids
                ' that are not listed take the tracking-number path under Case Else.
                Select Case customer_id

                    Case 27, 86, 87

                        'decodificador especial
                        id_base64 = ModelWarehouse._downloadB64_MLLabel_BETA(sale_order_id, shipping_id_number, product_id, seller_sku, quantity, carrier_name)

                        zpl_return = "0"

                        If (id_base64 = "0") Then

                            id_base64 = ModelWarehouse._getTrackingNumberBase64(CStr(sale_order_id), CStr(1), False)
                            zpl_return = "0"

                            If id_base64 = "0" Or IsNothing(id_base64) = True Then
                                id_base64 = "0"
                                zpl_return = "0"
                                ' When this message appears, id_base64 is "0". The branch below
                                ' therefore also reaches the final Else, and the same row shows a
                                ' second "No se pudo descargar" message.
                                MsgBox("Este pedido: " + CStr(sale_order_id) + " no tiene creada niguna guia. No se puede enviar sin guia.", MsgBoxStyle.Information, "Aviso")
                            End If

                        Else
                            zpl_return = "0"

                        End If

                        ' Sends zpl_return as a raw string to the current user's printer1 only
                        ' when it is longer than ten characters and not "0". Otherwise a usable
                        ' id_base64 goes through conversion and the laser print.
                        If zpl_return <> "0" And Len(zpl_return) > 10 Then

                            RAWPOSPrinter.SendStringToPrinter(CStr(ModelUser.ds_userinfo.Tables(0).Rows(0).Item("printer1")), zpl_return)

                        ElseIf id_base64 <> "0" And IsNothing(id_base64) = False Then

                            If is_kit = 1 Then

                                ' A kit row takes the first kit item's seller_sku and multiplies
                                ' that item's quantity by the ordered quantity, so a kit item
                                ' quantity of 2 with 3 ordered gives 6. Rows(0) requires
                                ' _getKitItems to return at least one row.
                                ds_kititems = ModelWarehouse._getKitItems(product_id)
                                id_base64 = ModelWarehouse._base64converter(id_base64, sale_order_id, product_id, ds_kititems.Tables(0).Rows(0).Item("seller_sku"), ds_kititems.Tables(0).Rows(0).Item("quantity") * quantity, carrier_name, customer_id, reference_order_number)

                            Else

                                ds_kititems = Nothing

                                id_base64 = ModelWarehouse._base64converter(id_base64, sale_order_id, product_id, seller_sku, quantity, carrier_name, customer_id, reference_order_number)

                            End If

                            ' Chooses the page size, rotation and labels per page from substrings
                            ' of the carrier name. The tests run in order and the first match
                            ' wins. InStr compares case-sensitively here, which is why two
                            ' spellings are tested for the first carrier.
                            If InStr(1, carrier_name, "Fedex") > 0 Or InStr(1, carrier_name, "FedEx") > 0 Then
                                size_order = "1-1"
                                label_rotation = True
                                labels_per_page = 2
                            ElseIf InStr(1, carrier_name, "Estafeta") > 0 Or InStr(1, carrier_name, "Estafeta") > 0 Then
                                size_order = "1-1"
                                label_rotation = False
                                labels_per_page = 2
                            ElseIf InStr(1, carrier_name, "DHL") > 0 Or InStr(1, carrier_name, "Express") > 0 Then
                                size_order = "1-2"
                                label_rotation = False
                                labels_per_page = 1
                            ElseIf InStr(1, carrier_name, "UPS") > 0 Or InStr(1, carrier_name, "UPS") > 0 Then
                                size_order = "1-1"
                                label_rotation = True
                                labels_per_page = 1
                            Else
                                size_order = "1-1"
                                label_rotation = False
                                labels_per_page = 2
                            End If

                            ' The print call receives only the sale order id and the layout
                            ' values, not the converted base64 string.
                            ModelWarehouse._printLabel_Laser(sale_order_id, labels_per_page, size_order, label_rotation)

                        Else
                            MsgBox("No se pudo descargar guia pedido: " + CStr(sale_order_id), MsgBoxStyle.Information, "Aviso")
                        End If

                    Case 23

                        ' This helper returns a Boolean. On success the label prints two per page
                        ' at 1-1 without rotation, and on failure the user sees the download
                        ' message.
                        If ModelWarehouse._download_LNLabel_BETA(sale_order_id, shipping_id_number, reference_order_number, product_id, seller_sku, quantity) Then
                            ModelWarehouse._printLabel_Laser(sale_order_id, 2, "1-1", False)
                        Else
                            MsgBox("No se pudo descargar guia pedido: " + CStr(sale_order_id), MsgBoxStyle.Information, "Aviso")
                        End If

                    Case 81

                        ' On success this customer's label prints one per page at 1-1, rotated.
                        If ModelWarehouse._download_WMLabel_BETA(sale_order_id, reference_order_number, product_id, seller_sku, quantity) Then
                            ModelWarehouse._printLabel_Laser(sale_order_id, 1, "1-1", True)
                        Else
                            MsgBox("No se pudo descargar guia pedido: " + CStr(sale_order_id), MsgBoxStyle.Information, "Aviso")
                        End If

                    Case 80, 103

                        ' The sale order id is passed as text along with an empty string argument.
                        ' On success the label prints two per page at 1-1, rotated.
                        If ModelWarehouse._download_CSLabel(CStr(sale_order_id), reference_order_number, product_id, seller_sku, quantity, "", customer_id, carrier_name) Then
                            ModelWarehouse._printLabel_Laser(sale_order_id, 2, "1-1", True)
                        Else
                            MsgBox("No se pudo descargar guia pedido: " + CStr(sale_order_id), MsgBoxStyle.Information, "Aviso")
                        End If

                    Case Else

                        ' The generic path asks only for the tracking-number label. A "0" or
                        ' Nothing result means there is no label and a message is shown.
                        id_base64 = ModelWarehouse._getTrackingNumberBase64(CStr(sale_order_id), CStr(1), False)

                        If id_base64 = "0" Or IsNothing(id_base64) = True Then

                            MsgBox("No se pudo descargar guia pedido: " + CStr(sale_order_id), MsgBoxStyle.Information, "Aviso")

                        Else

                            ' Unlike the first case group, this path has no kit branch, so kit
                            ' rows are converted with their own seller SKU and ordered quantity.
                            id_base64 = ModelWarehouse._base64converter(id_base64, sale_order_id, product_id, seller_sku, quantity, carrier_name, customer_id, reference_order_number)

                            ' Uses the same carrier substring table as the first case group, so a
                            ' change to one layout has to be made in both places.
                            If InStr(1, carrier_name, "Fedex") > 0 Or InStr(1, carrier_name, "FedEx") > 0 Then
                                size_order = "1-1"
                                label_rotation = True
                                labels_per_page = 2
                            ElseIf InStr(1, carrier_name, "Estafeta") > 0 Or InStr(1, carrier_name, "Estafeta") > 0 Then
                                size_order = "1-1"
                                label_rotation = False
                                labels_per_page = 2
                            ElseIf InStr(1, carrier_name, "DHL") > 0 Or InStr(1, carrier_name, "Express") > 0 Then
                                size_order = "1-2"
                                label_rotation = False
                                labels_per_page = 1
                            ElseIf InStr(1, carrier_name, "UPS") > 0 Or InStr(1, carrier_name, "UPS") > 0 Then
                                size_order = "1-1"
                                label_rotation = True
                                labels_per_page = 1
                            Else
                                size_order = "1-1"
                                label_rotation = False
                                labels_per_page = 2
                            End If

                            ModelWarehouse._printLabel_Laser(sale_order_id, labels_per_page, size_order, label_rotation)

                        End If

                End Select


            End If

        Next


        'revision final
        MsgBox("El proceso termino con exito", MsgBoxStyle.Information, "Aviso")


    End Sub
End Class
