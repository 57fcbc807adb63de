' Searches product returns in a MySQL view, shows them in a grid with a leading checkbox column,
' and acts on the checked rows. Filters cover supplier, channel, status, reason, merchandise
' state, free text, and creation or processing dates. ReturnList_Load fills the five filter lists,
' each with a 0 placeholder row, and enables or disables the action controls from the user's
' warehouse_returns flag. _Search turns the current selections into a WHERE clause, rebuilds the
' 27 grid columns and binds the result. The export, select-all and bulk-action handlers read the
' "chk" column and other cells by the names _Search gives them, so they work only after a search
' has built the grid. A bulk action ends by calling _Search again, and double-clicking a cell
' opens either the return form or a sale order detail dialog.
Imports MerchantBLLWinForm
Imports MySqlConnector
Imports System.IO
Imports System.ComponentModel

Public Class ReturnList
    ''' <summary>
    ''' Zero means no location has been chosen. Button2_Click resets it to 0 before showing the
    ''' location dialog and rejects the action if it is still 0. A nonzero value is written into
    ''' `return`.location_id and passed to the stock update for each checked row.
    ''' </summary>
    Public selected_location_id As Integer = 0
    ''' <summary>
    ''' This form only ever sets it to 0: after an Eliminar run and on an unrecognised action. It
    ''' never reads it.
    ''' </summary>
    Public alpha_level As Integer = 0

    ''' <summary>
    ''' Each of the five lists comes from a UNION whose first part is a synthetic row with id 0 and
    ''' a placeholder label, so _Search can treat a lone selection of 0 as no filter. DataSource is
    ''' set before DisplayMember and ValueMember, and SelectedIndex = 0 then selects the first row
    ''' of the query result.
    ''' </summary>
    Private Sub ReturnList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmd As New MySqlCommand
        ' ORDER BY 2 sorts both halves of the UNION together by supplier_name, so the
        ' placeholder's position depends on how its label sorts, not on being written first.
        ' DISTINCT keeps one row per supplier pair found in the returns view.
        cmd.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT DISTINCT supplier_id, supplier_name FROM mu_v_returninfo ORDER BY 2"

        Dim ds_supplier_list = _GetDataSet(cmd, "ds_supplier_list")

        With LBSupplierId
            .DataSource = ds_supplier_list.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        ' This command is reused for the remaining four lists by replacing only CommandText. That
        ' works because none of these queries adds parameters.
        Dim cmd_1 As New MySqlCommand
        ' There is no ORDER BY here, so channels come in whatever order the server returns. UNION
        ' also drops duplicate rows.
        cmd_1.CommandText = "SELECT 0 AS 'channel_id', '--Todos--' AS 'channel_name' UNION SELECT channel_id, channel_name FROM channel;"

        Dim ds_channel_list = _GetDataSet(cmd_1, "ds_channel_list")

        With LBCustomerId
            .DataSource = ds_channel_list.Tables(0)
            .DisplayMember = "channel_name"
            .ValueMember = "channel_id"
            .SelectedIndex = 0
        End With

        ' Only return_status ids 1, 2 and 5 are offered as filters, plus the 0 placeholder.
        cmd_1.CommandText = "SELECT 0 AS 'id', '--Todos--' AS 'return_status_name' UNION SELECT id,return_status_name FROM return_status WHERE id IN (1,2,5) ORDER BY 2;"

        Dim ds_status_list = _GetDataSet(cmd_1, "ds_status_list")

        With LBReturnStatusId
            .DataSource = ds_status_list.Tables(0)
            .DisplayMember = "return_status_name"
            .ValueMember = "id"
            .SelectedIndex = 0
        End With

        cmd_1.CommandText = "SELECT 0 AS 'id', '--Todos--' AS 'reason_name' UNION SELECT id,reason_name FROM return_reason ORDER BY 2;"

        Dim ds_reason_list = _GetDataSet(cmd_1, "ds_reason_list")

        With LBReason
            .DataSource = ds_reason_list.Tables(0)
            .DisplayMember = "reason_name"
            .ValueMember = "id"
            .SelectedIndex = 0
        End With

        ' Unlike the other lists, this one is ordered by id (column 1) rather than by name.
        cmd_1.CommandText = "SELECT 0 AS 'id', '--Todos--' AS 'merchandise_state_name' UNION SELECT id,merchandise_state_name FROM return_merchandise_state ORDER BY 1;"
        Dim ds_merchandise_list = _GetDataSet(cmd_1, "ds_merchandise_list")

        With LBMerchandiseStatus
            .DataSource = ds_merchandise_list.Tables(0)
            .DisplayMember = "merchandise_state_name"
            .ValueMember = "id"
            .SelectedIndex = 0
        End With

        ' The default range runs from today to tomorrow. AddDays(0) leaves the current date and
        ' time as they are.
        DateTimePicker1.Value = Date.Now.AddDays(0)
        DateTimePicker2.Value = Date.Now.AddDays(1)

        ' Row 0 of ds_userinfo holds the logged-in user's flags. warehouse_returns = 1 enables
        ' Button1, the action selector and Button2 together; any other value disables all three.
        If ds_userinfo.Tables(0).Rows(0)("warehouse_returns") = 1 Then
            Button1.Enabled = True
            ActionMerchantCB.Enabled = True
            Button2.Enabled = True
        Else
            Button1.Enabled = False
            ActionMerchantCB.Enabled = False
            Button2.Enabled = False
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _Search()
    End Sub

    ''' <summary>
    ''' Public so it can be re-run, as Button2_Click does after a bulk change. The WHERE clause
    ''' starts as 1=1 so every filter can be appended the same way, as " AND (...)".
    ''' </summary>
    Public Sub _Search()
        Dim numRows As Integer

        ' Each picker's Text is parsed back to a date and rewritten as yyyy-MM-dd. In this
        ' fixed-width year-month-day form, the plain string comparisons below order dates
        ' correctly, because year, then month, then day decide the comparison in turn.
        Dim dateParse1 As DateTime = Convert.ToDateTime(DateTimePicker1.Text)
        Dim dateParse1Str As String = String.Format("{0:yyyy-MM-dd}", dateParse1)

        Dim dateParse2 As DateTime = Convert.ToDateTime(DateTimePicker2.Text)
        Dim dateParse2Str As String = String.Format("{0:yyyy-MM-dd}", dateParse2)

        ' SelectedItems holds DataRowView items from the bound table, so each is indexed by column
        ' name. Aggregate appends every id plus a comma, and the next line trims the last comma:
        ' ids 3 and 7 give "3,7," and then "3,7". With nothing selected the chain stays empty and
        ' the trim is skipped.
        Dim SelectedListItemsCustomer = LBCustomerId.SelectedItems
        Dim CustomerChain As String = SelectedListItemsCustomer.Aggregate("", Function(current, SelectItems) current + (SelectItems("channel_id") & ","))
        If CustomerChain.Length > 0 Then CustomerChain = CustomerChain.Substring(0, CustomerChain.Length - 1)

        ' The same join is repeated for suppliers, statuses, reasons and merchandise states. Each
        ' reads the value column its list is bound to.
        Dim SelectedListItemsSupplier = LBSupplierId.SelectedItems
        Dim SupplierChain As String = SelectedListItemsSupplier.Aggregate("", Function(current, SelectItems) current + (SelectItems("supplier_id") & ","))
        If SupplierChain.Length > 0 Then SupplierChain = SupplierChain.Substring(0, SupplierChain.Length - 1)

        Dim SelectedListItemsStatus = LBReturnStatusId.SelectedItems
        Dim ReturnStatusIdChain As String = SelectedListItemsStatus.Aggregate("", Function(current, SelectItems) current + (SelectItems("id") & ","))
        If ReturnStatusIdChain.Length > 0 Then ReturnStatusIdChain = ReturnStatusIdChain.Substring(0, ReturnStatusIdChain.Length - 1)

        Dim SelectedListItemsReason = LBReason.SelectedItems
        Dim ReasonChain As String = SelectedListItemsReason.Aggregate("", Function(current, SelectItems) current + (SelectItems("id") & ","))
        If ReasonChain.Length > 0 Then ReasonChain = ReasonChain.Substring(0, ReasonChain.Length - 1)

        Dim SelectedListItemsMerchandiseStatus = LBMerchandiseStatus.SelectedItems
        Dim MerchandiseStatusChain As String = SelectedListItemsMerchandiseStatus.Aggregate("", Function(current, SelectItems) current + (SelectItems("id") & ","))
        If MerchandiseStatusChain.Length > 0 Then MerchandiseStatusChain = MerchandiseStatusChain.Substring(0, MerchandiseStatusChain.Length - 1)

        Dim search_chain As String = SearchTxt.Text

        Dim cmd As New MySqlCommand

        ' The grid is emptied before the date check, so an early exit below leaves it blank.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        ' The status label on MDIParent1 shows progress. It goes back to "..." only at the end of
        ' a search that returns rows; the early exits leave this text in place.
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."
        cmd.CommandText = "SELECT * FROM mu_v_returninfo WHERE 1=1"


        ' Free text applies only from four characters up. It must equal one of the id, SKU, order
        ' or tracking columns exactly, or appear anywhere in product_name. product_id is cast to
        ' CHAR so it compares against the same string parameter.
        If Len(search_chain) > 3 Then
            cmd.CommandText = cmd.CommandText & " AND (id_return = @search OR CAST(product_id AS CHAR) = @search OR seller_sku = @search OR reference_order_number = @search OR tracking_number = @search OR product_name like @search_like )"
            cmd.Parameters.AddWithValue("@search", search_chain)
            cmd.Parameters.AddWithValue("@search_like", "%" & search_chain & "%")
        End If

        ' RadioButton1 filters on date_created and RadioButton2 on date_processing. With neither
        ' checked, both strings become "0", which the date block below reads as no date filter. A
        ' start later than the end resets both pickers to today, shows a warning and stops.
        If RadioButton1.IsChecked Then
            If dateParse1Str > dateParse2Str Then
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                MsgBox("La fecha final debe ser posterior a la inicial.")
                Exit Sub
            End If
        ElseIf RadioButton2.IsChecked Then
            If dateParse1Str > dateParse2Str Then
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                MsgBox("La fecha final debe ser posterior a la inicial.")
                Exit Sub
            End If
        Else
            dateParse1Str = "0"
            dateParse2Str = "0"
        End If

        ' A filter is skipped when nothing is selected or when the only selection is the 0
        ' placeholder. A chain such as "0,3" is still applied, as IN (0,3). The ids come from the
        ' bound lists and go into the IN list as text.
        If Len(CustomerChain) > 0 And CustomerChain <> "0" Then
            cmd.CommandText = cmd.CommandText & " AND (channel_id in (" & CustomerChain & "))"
        End If

        If Len(SupplierChain) > 0 And SupplierChain <> "0" Then
            cmd.CommandText = cmd.CommandText & " AND (supplier_id in (" & SupplierChain & "))"
        End If

        If Len(ReturnStatusIdChain) > 0 And ReturnStatusIdChain <> "0" Then
            cmd.CommandText = cmd.CommandText & " AND (current_status in (" & ReturnStatusIdChain & "))"
        End If

        If Len(ReasonChain) > 0 And ReasonChain <> "0" Then
            cmd.CommandText = cmd.CommandText & " AND (reason_id in (" & ReasonChain & "))"
        End If

        If Len(MerchandiseStatusChain) > 0 And MerchandiseStatusChain <> "0" Then
            cmd.CommandText = cmd.CommandText & " AND (merchandise_state_id in (" & MerchandiseStatusChain & "))"
        End If

        ' When both ends fall on the same day, LIKE matches that day's text anywhere in the
        ' column, which covers any time on that day. Otherwise BETWEEN compares against the two
        ' date strings. Both radio branches above already stopped on a reversed range, so start <=
        ' end here.
        If RadioButton1.IsChecked Then
            If dateParse1Str <> "0" And dateParse2Str <> "0" Then
                If dateParse1Str = dateParse2Str Then
                    cmd.CommandText = cmd.CommandText & " AND (date_created like '%" & dateParse1Str & "%')"
                Else
                    cmd.CommandText = cmd.CommandText & " AND (date_created between '" & dateParse1Str & "' AND '" & dateParse2Str & "')"
                End If
            End If
        ElseIf RadioButton2.IsChecked Then
            If dateParse1Str <> "0" And dateParse2Str <> "0" Then
                If dateParse1Str = dateParse2Str Then
                    cmd.CommandText = cmd.CommandText & " AND (date_processing like '%" & dateParse1Str & "%')"
                Else
                    cmd.CommandText = cmd.CommandText & " AND (date_processing between '" & dateParse1Str & "' AND '" & dateParse2Str & "')"
                End If
            End If

        End If

        cmd.CommandText = cmd.CommandText & " ORDER BY date_created"

        ' _GetDataSet runs the finished command; the first table of the returned DataSet is what
        ' the grid binds to.
        Dim ds_list = _GetDataSet(cmd, "ds_list")

        numRows = ds_list.Tables(0).Rows.Count

        ' With zero rows the grid stays cleared, the counter shows 0 and the method stops before
        ' any column is built.
        If numRows <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Exit Sub
        End If

        GroupBox2.Text = "Resultado: " & numRows & " registros"
        ' AutoGenerateColumns is off, so only the columns defined here appear. ColumnCount = 26
        ' creates indices 0-25, and inserting the checkbox at 0 shifts them to 1-26. That gives 27
        ' columns, which is why the named columns below run from 1 to 26.
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.ColumnCount = 26
        ' The unbound "chk" column holds the user's row selection. The select-all links and
        ' Button2_Click read it by name, and the export reads it as cell 0.
        Dim checkColumn As New DataGridViewCheckBoxColumn()
        checkColumn.HeaderText = ""
        checkColumn.Width = 25
        checkColumn.Name = "chk"
        DataGridView1.Columns.Insert(0, checkColumn)

        ' These names matter beyond display: Button2_Click and the double-click handler read cells
        ' by them. DataPropertyName binds each column to the view column of the same name.
        DataGridView1.Columns(1).Name = "id_return"
        DataGridView1.Columns(1).HeaderText = "#Id"
        DataGridView1.Columns(1).DataPropertyName = "id_return"
        DataGridView1.Columns(1).Width = 30
        DataGridView1.Columns(1).ReadOnly = True

        DataGridView1.Columns(2).Name = "return_status_name"
        DataGridView1.Columns(2).HeaderText = "Estatus"
        DataGridView1.Columns(2).DataPropertyName = "return_status_name"
        DataGridView1.Columns(2).ReadOnly = True
        DataGridView1.Columns(2).Width = 70

        DataGridView1.Columns(3).Name = "reason_name"
        DataGridView1.Columns(3).HeaderText = "Motivo"
        DataGridView1.Columns(3).DataPropertyName = "reason_name"
        DataGridView1.Columns(3).ReadOnly = True
        DataGridView1.Columns(3).Width = 50

        DataGridView1.Columns(4).Name = "merchandise_state_name"
        DataGridView1.Columns(4).HeaderText = "EstadoProducto"
        DataGridView1.Columns(4).DataPropertyName = "merchandise_state_name"
        DataGridView1.Columns(4).Width = 70
        DataGridView1.Columns(4).ReadOnly = True
        DataGridView1.Columns(5).Name = "product_id"
        DataGridView1.Columns(5).HeaderText = "SKU"
        DataGridView1.Columns(5).DataPropertyName = "product_id"
        DataGridView1.Columns(5).Width = 50
        DataGridView1.Columns(5).ReadOnly = True

        DataGridView1.Columns(6).Name = "seller_sku"
        DataGridView1.Columns(6).HeaderText = "SellerSku"
        DataGridView1.Columns(6).DataPropertyName = "seller_sku"
        DataGridView1.Columns(6).Width = 70
        DataGridView1.Columns(6).ReadOnly = True

        DataGridView1.Columns(7).Name = "product_name"
        DataGridView1.Columns(7).HeaderText = "Item"
        DataGridView1.Columns(7).DataPropertyName = "product_name"
        DataGridView1.Columns(7).ReadOnly = True
        DataGridView1.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(7).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(8).Name = "supplier_name"
        DataGridView1.Columns(8).HeaderText = "Proveedor"
        DataGridView1.Columns(8).DataPropertyName = "supplier_name"
        DataGridView1.Columns(8).ReadOnly = True
        DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(8).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(9).Name = "quantity"
        DataGridView1.Columns(9).HeaderText = "Cant"
        DataGridView1.Columns(9).DataPropertyName = "quantity"
        DataGridView1.Columns(9).Width = 30
        DataGridView1.Columns(9).ReadOnly = True

        DataGridView1.Columns(10).Name = "date_created"
        DataGridView1.Columns(10).HeaderText = "FechaCreacion"
        DataGridView1.Columns(10).DataPropertyName = "date_created"
        DataGridView1.Columns(10).Width = 70
        DataGridView1.Columns(10).ReadOnly = True

        DataGridView1.Columns(11).Name = "date_processing"
        DataGridView1.Columns(11).HeaderText = "FechaProcesamiento"
        DataGridView1.Columns(11).DataPropertyName = "date_processing"
        DataGridView1.Columns(11).Width = 70
        DataGridView1.Columns(11).ReadOnly = True

        DataGridView1.Columns(12).Name = "reference_order_number"
        DataGridView1.Columns(12).HeaderText = "OrdenCanal"
        DataGridView1.Columns(12).DataPropertyName = "reference_order_number"
        DataGridView1.Columns(12).Width = 70
        DataGridView1.Columns(12).ReadOnly = True

        DataGridView1.Columns(13).Name = "location_reference_name"
        DataGridView1.Columns(13).HeaderText = "Almacen/Ubicacion"
        DataGridView1.Columns(13).DataPropertyName = "location_reference_name"
        DataGridView1.Columns(13).Width = 70
        DataGridView1.Columns(13).ReadOnly = True

        DataGridView1.Columns(14).Name = "channel_name"
        DataGridView1.Columns(14).HeaderText = "Canal"
        DataGridView1.Columns(14).DataPropertyName = "channel_name"
        DataGridView1.Columns(14).Width = 70
        DataGridView1.Columns(14).ReadOnly = True

        DataGridView1.Columns(15).Name = "tracking_number"
        DataGridView1.Columns(15).HeaderText = "TrackingNumber"
        DataGridView1.Columns(15).DataPropertyName = "tracking_number"
        DataGridView1.Columns(15).Width = 70
        DataGridView1.Columns(15).ReadOnly = True
        ' customer_id, merchandise_state_id, channel_id and sale_order_id are hidden but still
        ' bound, so code can read them from a row. merchandise_state_id drives the skip check in
        ' Button2_Click, and sale_order_id drives the detail lookup.
        DataGridView1.Columns(16).Name = "customer_id"
        DataGridView1.Columns(16).HeaderText = "CustomerId"
        DataGridView1.Columns(16).DataPropertyName = "customer_id"
        DataGridView1.Columns(16).Width = 10
        DataGridView1.Columns(16).ReadOnly = True
        DataGridView1.Columns(16).Visible = False
        DataGridView1.Columns(17).Name = "merchandise_state_id"
        DataGridView1.Columns(17).HeaderText = "merchandise_state_id"
        DataGridView1.Columns(17).DataPropertyName = "merchandise_state_id"
        DataGridView1.Columns(17).Width = 10
        DataGridView1.Columns(17).ReadOnly = True
        DataGridView1.Columns(17).Visible = False
        DataGridView1.Columns(18).Name = "comments"
        DataGridView1.Columns(18).HeaderText = "Comentarios"
        DataGridView1.Columns(18).DataPropertyName = "comments"
        DataGridView1.Columns(18).Width = 70
        DataGridView1.Columns(18).ReadOnly = True
        DataGridView1.Columns(18).Visible = True
        DataGridView1.Columns(19).Name = "channel_id"
        DataGridView1.Columns(19).HeaderText = "channel_id"
        DataGridView1.Columns(19).DataPropertyName = "channel_id"
        DataGridView1.Columns(19).Width = 70
        DataGridView1.Columns(19).ReadOnly = True
        DataGridView1.Columns(19).Visible = False
        DataGridView1.Columns(20).Name = "carrier_name"
        DataGridView1.Columns(20).HeaderText = "Paqueteria"
        DataGridView1.Columns(20).DataPropertyName = "carrier_name"
        DataGridView1.Columns(20).Width = 70
        DataGridView1.Columns(20).ReadOnly = True
        DataGridView1.Columns(20).Visible = True
        DataGridView1.Columns(21).Name = "user_fullname"
        DataGridView1.Columns(21).HeaderText = "CreadoPor"
        DataGridView1.Columns(21).DataPropertyName = "user_fullname"
        DataGridView1.Columns(21).Width = 70
        DataGridView1.Columns(21).ReadOnly = True
        DataGridView1.Columns(21).Visible = True
        DataGridView1.Columns(22).Name = "processing_by"
        DataGridView1.Columns(22).HeaderText = "ProcesadoPor"
        DataGridView1.Columns(22).DataPropertyName = "processing_by"
        DataGridView1.Columns(22).Width = 70
        DataGridView1.Columns(22).ReadOnly = True
        DataGridView1.Columns(22).Visible = True
        DataGridView1.Columns(23).Name = "receiver_name"
        DataGridView1.Columns(23).HeaderText = "NombreCliente"
        DataGridView1.Columns(23).DataPropertyName = "receiver_name"
        DataGridView1.Columns(23).Width = 70
        DataGridView1.Columns(23).ReadOnly = True
        DataGridView1.Columns(23).Visible = True
        DataGridView1.Columns(24).Name = "receiver_phone"
        DataGridView1.Columns(24).HeaderText = "Telefono"
        DataGridView1.Columns(24).DataPropertyName = "receiver_phone"
        DataGridView1.Columns(24).Width = 70
        DataGridView1.Columns(24).ReadOnly = True
        DataGridView1.Columns(24).Visible = True
        DataGridView1.Columns(25).Name = "receiver_state"
        DataGridView1.Columns(25).HeaderText = "Estado"
        DataGridView1.Columns(25).DataPropertyName = "receiver_state"
        DataGridView1.Columns(25).Width = 70
        DataGridView1.Columns(25).ReadOnly = True
        DataGridView1.Columns(25).Visible = True
        DataGridView1.Columns(26).Name = "sale_order_id"
        DataGridView1.Columns(26).HeaderText = "SOiD"
        DataGridView1.Columns(26).DataPropertyName = "sale_order_id"
        DataGridView1.Columns(26).Width = 70
        DataGridView1.Columns(26).ReadOnly = True
        DataGridView1.Columns(26).Visible = False

        ' Binding after the columns exist fills them by DataPropertyName. Each rebind creates
        ' fresh rows, so every checkbox starts unset.
        DataGridView1.DataSource = ds_list.Tables(0)

        MDIParent1.MDIMessage_lbl.Text = "..."
    End Sub

    ''' <summary>
    ''' Ticks every grid row. The export and Button2_Click then treat every row as selected.
    ''' </summary>
    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        For index = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(index).Cells("chk").Value = True
        Next
    End Sub

    ''' <summary>
    ''' Clears every tick, whether set by hand or by the select-all link.
    ''' </summary>
    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        For index = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(index).Cells("chk").Value = False
        Next
    End Sub

    ''' <summary>
    ''' Writes the checked rows to a semicolon-separated text file in a fixed folder, then opens
    ''' that folder through the shell.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim current_time As Date = Date.Now

        '-- creo el directorio de exportacion
        Dim TempFolder As String = "C:\MerchantExport\return"

        ' CreateDirectory also creates any missing parent folders.
        If Not System.IO.Directory.Exists(TempFolder) Then
            System.IO.Directory.CreateDirectory(TempFolder)
        End If

        '-- creo el archivo
        Dim file As System.IO.StreamWriter

        ' The name holds the full date and time, down to the millisecond. CreateText
        ' overwrites an existing file of the same name.
        file = System.IO.File.CreateText(TempFolder & "\returns_" & current_time.ToString("yyyyMMdd_HHmmss_fff") & ".txt")

        '-- variables
        Dim csv_separator As String = ";"
        ' no_of_cols is the last column index, not the count. With the 27 columns _Search builds
        ' it is 26, so each line gets 27 fields and 26 separators; IIf leaves the separator off
        ' after the last field.
        Dim no_of_cols As Integer = DataGridView1.Columns.Count - 1
        Dim myString As String = ""
        Dim mywrite As Boolean = True

        ' mywrite is always True, so the header line of column names, starting with "chk", is
        ' always written. Any ";" inside a name is removed so it cannot split a field.
        If mywrite = True Then
            For inx As Integer = 0 To no_of_cols Step 1
                myString = myString & Replace(DataGridView1.Columns.Item(inx).Name, csv_separator, "", 1, -1, CompareMethod.Binary) & IIf(inx < no_of_cols, csv_separator, "")
            Next
            file.WriteLine(myString)
        End If

        'begin writing rows
        Dim myString_1 As String = ""
        Dim append As String

        For iny As Integer = 0 To DataGridView1.Rows.Count - 1 Step 1
            ' Cell 0 is the checkbox. An untouched cell holds Nothing, which VB converts to False,
            ' so only rows ticked by hand or by the select-all link are written.
            If DataGridView1.Rows(iny).Cells(0).Value Then
                myString_1 = ""
                For inx As Integer = 0 To no_of_cols Step 1
                    ' Nothing and DBNull cells are written as "NA". Other values are turned into
                    ' text, with CR and LF stripped so a record stays on one line and ";" removed
                    ' so it cannot shift later fields. The checkbox cell itself is written as its
                    ' Boolean text.
                    If IsDBNull(DataGridView1.Rows(iny).Cells(inx).Value) Or IsNothing(DataGridView1.Rows(iny).Cells(inx).Value) Then
                        myString_1 = myString_1 & Replace("NA", csv_separator, "", 1, -1, CompareMethod.Binary) & IIf(inx < no_of_cols, csv_separator, "")
                    Else
                        append = DataGridView1.Rows(iny).Cells(inx).Value.ToString()
                        append = append.Replace(vbCr, "")
                        append = append.Replace(vbLf, "")
                        myString_1 = myString_1 & Replace(append, csv_separator, "", 1, -1, CompareMethod.Binary) & IIf(inx < no_of_cols, csv_separator, "")
                    End If
                Next
                file.WriteLine(myString_1)
            End If
        Next

        ' Closing flushes the writer. With no checked rows, the file holds only the header line.
        file.Close()
        MsgBox("Se exporto correctamente")
        System.Diagnostics.Process.Start(TempFolder)
    End Sub

    ''' <summary>
    ''' Disposing the default ReturnsForm instance means the next reference builds a fresh form, so
    ''' nothing entered earlier carries over. SourceLBL is "1" here and "0" when opened from the
    ''' grid double-click; that is the only difference between the two openings.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ReturnsForm.Dispose()
        ReturnsForm.MdiParent = Me.MdiParent
        ReturnsForm.SourceLBL.Text = "1"
        ReturnsForm.Show()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        ' Every action needs a Yes here first; No leaves without changing anything.
        Dim response As Integer = Telerik.WinControls.RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", MessageBoxButtons.YesNo)
        If response = DialogResult.No Then
            Exit Sub
        End If

        Dim operacion As String
        ' The action is chosen by the text of the selected item, so the strings compared below
        ' must match the selector's item texts exactly.
        operacion = ActionMerchantCB.SelectedItem.Text

        If operacion = "IngresarInventario" Then
            ' ReturnsLocationList is expected to set selected_location_id. The field is reset
            ' here, so closing the dialog without a choice leaves it at 0.
            selected_location_id = 0
            ' ShowDialog blocks until the dialog closes, so the check below sees whatever value it
            ' left in selected_location_id.
            ReturnsLocationList.ShowDialog()

            If selected_location_id = 0 Then
                MsgBox("No se selecciono ningun almacen", MsgBoxStyle.Critical, "Error")
                Exit Sub
            End If

            Dim return_id As Integer
            Dim merchandise_state_id As Integer
            Dim seller_sku As String
            Dim reference_order_number As String
            Dim product_id As Integer
            Dim channel_id As Integer
            Dim quantity As Integer
            Dim tracking_number As String

            ' Each checked row is handled on its own. A row whose merchandise_state_id is 7 is
            ' reported and skipped. Every other row gets the chosen location written to its
            ' `return` record, a stock movement through _ProductStockUpdate for its product and
            ' quantity, and then status 5 through _updReturnStatus.
            For index = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Rows(index).Cells("chk").Value Then

                    ' Values are read by column name; the hidden channel_id and
                    ' merchandise_state_id columns make these reads possible.
                    return_id = CInt(DataGridView1.Rows(index).Cells("id_return").Value)
                    product_id = CInt(DataGridView1.Rows(index).Cells("product_id").Value)
                    seller_sku = CStr(DataGridView1.Rows(index).Cells("seller_sku").Value)
                    reference_order_number = CStr(DataGridView1.Rows(index).Cells("reference_order_number").Value)
                    channel_id = CInt(DataGridView1.Rows(index).Cells("channel_id").Value)
                    quantity = CInt(DataGridView1.Rows(index).Cells("quantity").Value)
                    tracking_number = CStr(DataGridView1.Rows(index).Cells("tracking_number").Value)
                    merchandise_state_id = CInt(DataGridView1.Rows(index).Cells("merchandise_state_id").Value)

                    ' The message names the return and says its merchandise state has not been
                    ' reviewed. Continue For moves on to the next checked row instead of ending
                    ' the run.
                    If merchandise_state_id = 7 Then
                        MsgBox("Esta devoucion: " & return_id & " no se puede procesar porque el estatus de la mercancia no se ha revisado.", MsgBoxStyle.Information, "Error")
                        Continue For
                    End If

                    Dim cmd_1 As New MySqlCommand
                    cmd_1.CommandText = "UPDATE `return` SET location_id = " & selected_location_id & " WHERE id_return = " & return_id
                    _InsertUpdateData(cmd_1)

                    ' The literal 5, the fixed text and 18 go to _ProductStockUpdate unchanged.
                    ' Status 5, set on the next line, is one of the three ids the status filter
                    ' offers.
                    _ProductStockUpdate(product_id, quantity, 5, return_id, "Ingreso por devolucion", 18, selected_location_id)
                    _updReturnStatus(5, return_id)
                End If
            Next

        ElseIf operacion = "DevProveedor" Then
            ' DevProveedor and Refurbish differ only in the status code sent to _updReturnStatus
            ' for each checked row: 3 here and 4 below. Neither touches stock or location.
            Dim return_id As Integer

            For index = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Rows(index).Cells("chk").Value Then

                    return_id = CInt(DataGridView1.Rows(index).Cells("id_return").Value)

                    _updReturnStatus(3, return_id)
                End If
            Next

        ElseIf operacion = "Refurbish" Then
            Dim return_id As Integer

            For index = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Rows(index).Cells("chk").Value Then

                    return_id = CInt(DataGridView1.Rows(index).Cells("id_return").Value)

                    _updReturnStatus(4, return_id)
                End If
            Next

        ElseIf operacion = "Eliminar" Then

            ' Eliminar asks a second question and then shows LoginAlphaLevel. Deletion runs only
            ' if MDIParent1.AlphaLevelLBL holds anything other than "0" afterwards. Declining
            ' either step exits with no success message and no refresh.
            response = Telerik.WinControls.RadMessageBox.Show("Requiere autorizacion nivel alfa para desbloquear, ¿desea continuar?", "Atención", MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)
            If response = System.Windows.Forms.DialogResult.Yes Then
                LoginAlphaLevel.ShowDialog()
                If MDIParent1.AlphaLevelLBL.Text <> "0" Then
                    ' One command object serves every delete by replacing its CommandText each
                    ' time. A row whose id reads as 0 is skipped.
                    Dim cmd As New MySqlCommand
                    Dim return_id As Integer

                    For index = 0 To DataGridView1.Rows.Count - 1
                        If DataGridView1.Rows(index).Cells("chk").Value Then

                            return_id = CInt(DataGridView1.Rows(index).Cells("id_return").Value)
                            If return_id <> 0 Then
                                cmd.CommandText = "DELETE FROM `return` WHERE id_return = " & return_id
                                _InsertUpdateData(cmd)
                            End If

                        End If
                    Next
                    ' Only this form's field is reset here; AlphaLevelLBL on MDIParent1 is left as
                    ' the login dialog set it.
                    alpha_level = 0
                Else
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        Else
            ' Any other selector text shows a message and exits, so nothing changes and no refresh
            ' runs.
            MsgBox("Donde esta tu honor.... basura!!!", MsgBoxStyle.Information, "Aviso")
            alpha_level = 0
            Exit Sub
        End If


        MsgBox("Se aplicaron los cambios correctamente")

        ' Re-running the search reloads the grid with the current filters. This shows the new
        ' statuses and clears every checkbox.
        _Search()

    End Sub

    ''' <summary>
    ''' Index 1 is the "#Id" column and index 11 is date_processing, as built in _Search.
    ''' Double-clicks on other columns do nothing.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick

        If e.ColumnIndex = 1 Then
            ' Unlike Button1_Click, MdiParent is not set, so the fresh form opens as a top-level
            ' window. SourceLBL "0" and ReturnIdTXT tell it which return to show.
            ReturnsForm.Dispose()
            Dim ReturnId As Integer = DataGridView1.CurrentRow.Cells("id_return").Value
            ReturnsForm.SourceLBL.Text = 0
            ReturnsForm.ReturnIdTXT.Text = ReturnId
            ReturnsForm.Show()
        ElseIf e.ColumnIndex = 11 Then

            Dim cmd_1 As New MySqlCommand

            Dim sale_order_id As Integer
            ' The hidden sale_order_id column supplies the key for the detail view. Rows(0) below
            ' is the first row of that result.
            sale_order_id = CInt(DataGridView1.CurrentRow.Cells("sale_order_id").Value)
            cmd_1.CommandText = "SELECT * FROM mu_v_bitacoraventas_light WHERE sale_order_id = " & sale_order_id

            Dim ds_sale_order_detail_info As DataSet
            ds_sale_order_detail_info = _GetDataSet(cmd_1, "sale_order_detail_info")

            ' Fields are copied from the first result row into the dialog. Nullable ones are
            ' replaced with "NA", 0 or empty text, because converting DBNull to a string throws.
            SaleOrderDetailForm.SaleOrderDetailIdLBL.Text = ds_sale_order_detail_info.Tables(0).Rows(0)("sale_order_detail_id")
            SaleOrderDetailForm.CustomerIdLBL.Text = ds_sale_order_detail_info.Tables(0).Rows(0)("customer_id")
            SaleOrderDetailForm.ProductNameTxt.Text = ds_sale_order_detail_info.Tables(0).Rows(0)("product_name")
            SaleOrderDetailForm.SaleOrderStatusIdTxt.Text = ds_sale_order_detail_info.Tables(0).Rows(0)("sale_order_status_id")
            SaleOrderDetailForm.SaleOrderStatusNameTxt.Text = ds_sale_order_detail_info.Tables(0).Rows(0)("status_name")

            If IsDBNull(ds_sale_order_detail_info.Tables(0).Rows(0)("shipping_recipient")) Then
                SaleOrderDetailForm.PaymentNameTxt.Text = "NA"
            Else
                SaleOrderDetailForm.PaymentNameTxt.Text = ds_sale_order_detail_info.Tables(0).Rows(0)("shipping_recipient")
            End If

            If IsDBNull(ds_sale_order_detail_info.Tables(0).Rows(0)("shipping_id_number")) Then
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = 0
            Else
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = ds_sale_order_detail_info.Tables(0).Rows(0)("shipping_id_number")
            End If

            SaleOrderDetailForm.SODateAddTxt.Text = ds_sale_order_detail_info.Tables(0).Rows(0)("date_add").ToString
            SaleOrderDetailForm.ProductIdTXT.Text = ds_sale_order_detail_info.Tables(0).Rows(0)("product_id")
            SaleOrderDetailForm.SellerSkuTxt.Text = ds_sale_order_detail_info.Tables(0).Rows(0)("seller_sku")
            SaleOrderDetailForm.SupplierNameTxt.Text = ds_sale_order_detail_info.Tables(0).Rows(0)("supplier_name")
            SaleOrderDetailForm.QuantityTxt.Text = ds_sale_order_detail_info.Tables(0).Rows(0)("quantity")
            SaleOrderDetailForm.SupplierIdTxt.Text = ds_sale_order_detail_info.Tables(0).Rows(0)("supplier_id")

            ' Both cost fields are always shown as 0 when the dialog is opened from this screen.
            SaleOrderDetailForm.CostTaxExcTxt.Text = 0
            SaleOrderDetailForm.CostTaxIncTxt.Text = 0

            If IsDBNull(ds_sale_order_detail_info.Tables(0).Rows(0)("reference_order_number")) Then
                SaleOrderDetailForm.ReferenceOrderTxt.Text = ""
            Else
                SaleOrderDetailForm.ReferenceOrderTxt.Text = ds_sale_order_detail_info.Tables(0).Rows(0)("reference_order_number")
            End If

            SaleOrderDetailForm.ChannelTxt.Text = ds_sale_order_detail_info.Tables(0).Rows(0)("customer_name")

            If IsDBNull(ds_sale_order_detail_info.Tables(0).Rows(0)("carrier_name")) Then
                SaleOrderDetailForm.CarrierTxt.Text = ""
            Else
                SaleOrderDetailForm.CarrierTxt.Text = ds_sale_order_detail_info.Tables(0).Rows(0)("carrier_name")
            End If


            If IsDBNull(ds_sale_order_detail_info.Tables(0).Rows(0)("tracking_number")) Then
                SaleOrderDetailForm.TrackingNumberTxt.Text = ""
            Else
                SaleOrderDetailForm.TrackingNumberTxt.Text = ds_sale_order_detail_info.Tables(0).Rows(0)("tracking_number")
            End If

            If IsDBNull(ds_sale_order_detail_info.Tables(0).Rows(0)("ml_shipping_status")) Then
                SaleOrderDetailForm.ShippingStatus.Text = ""
            Else
                SaleOrderDetailForm.ShippingStatus.Text = ds_sale_order_detail_info.Tables(0).Rows(0)("ml_shipping_status")
            End If

            ' When is_kit is null or 0, the "TabPage2" tab is removed and isKitLBL is set to 0.
            ' Any other value keeps the tab and sets 1.
            If IsDBNull(ds_sale_order_detail_info.Tables(0).Rows(0)("is_kit")) Then
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage2")
                SaleOrderDetailForm.isKitLBL.Text = 0
            ElseIf ds_sale_order_detail_info.Tables(0).Rows(0)("is_kit") = 0 Then
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage2")
                SaleOrderDetailForm.isKitLBL.Text = 0
            Else
                SaleOrderDetailForm.isKitLBL.Text = 1
            End If

            ' When count_items is null or at most 1, the "TabPage3" tab is removed and isCartLBL
            ' is set to 0. From 2 items up, the tab stays and isCartLBL is 1.
            If IsDBNull(ds_sale_order_detail_info.Tables(0).Rows(0)("count_items")) Then
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                SaleOrderDetailForm.isCartLBL.Text = 0
            ElseIf ds_sale_order_detail_info.Tables(0).Rows(0)("count_items") <= 1 Then
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                SaleOrderDetailForm.isCartLBL.Text = 0
            Else
                SaleOrderDetailForm.isCartLBL.Text = 1
            End If

            SaleOrderDetailForm.SaleOrderIdTxt.Text = sale_order_id
            ' ShowDialog keeps this form waiting until the detail dialog is closed.
            SaleOrderDetailForm.ShowDialog()

        End If
    End Sub


End Class
