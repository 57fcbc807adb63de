' Lists purchase orders in a grid filtered by supplier, status, date range and free text, and
' applies bulk actions to the rows ticked in the grid. The load handler fills the supplier and
' status combo boxes, and each later search rebuilds the grid's columns before binding the
' results. The export, select-all and bulk-action handlers all read the "chk" checkbox column and
' the "purchase_order_id" column, so they only work after a search has created those columns.
' After a bulk action the search runs again so the grid shows the new statuses. Cancellation
' details reach this form through two public fields that the cancel dialog fills before it closes.
Imports MySqlConnector
Public Class PurchaseOrderList

    ''' <summary>
    ''' Cancellation type chosen in PurchaseOrderCancelList, read right after ShowDialog returns; 0
    ''' makes the cancel action stop before touching any row.
    ''' </summary>
    Public ex_cancel_type_id As Integer = 0
    ''' <summary>
    ''' Free-text cancellation reason from the same dialog, stored with each cancelled order.
    ''' </summary>
    Public ex_cancel_reason As String

    ''' <summary>
    ''' Binds both filter combo boxes to DataSets and sets a default date range of today to
    ''' tomorrow.
    ''' </summary>
    Private Sub PurchaseOrderList_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        'Cargar proveedores

        Dim _sqlCmd As New MySqlCommand

        ' The UNION adds a row with id 0, which the search treats as "any supplier". Only active
        ' suppliers are listed, and ORDER BY 2 sorts by name.
        _sqlCmd.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        Dim ds As DataSet = _GetDataSet(_sqlCmd, "ds_supplier_list")

        With CBSupplier_id
            .DataSource = ds.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        '
        'cargar estatus de orden de compra
        Dim _sqlCmdST As New MySqlCommand

        _sqlCmdST.CommandText = "SELECT 0 AS 'purchase_order_status_id', '--Todos--' AS 'status_name' UNION SELECT purchase_order_status_id,status_name FROM purchase_order_status ORDER BY 2;"
        Dim ds_ST As DataSet = _GetDataSet(_sqlCmdST, "ds_status_list")

        With StatusIdCB
            .DataSource = ds_ST.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "purchase_order_status_id"
            .SelectedIndex = 0
        End With

        DateTimePicker1.Value = DateTime.Now.AddDays(0)
        DateTimePicker2.Value = DateTime.Now.AddDays(1)

    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click

        _SearchPuchaseOrderList()

    End Sub

    ''' <summary>
    ''' Builds a parameterised-plus-concatenated SELECT against the order header view from the
    ''' current filters, then rebuilds the grid's 16 columns and binds the result. It is called by
    ''' the search button and again after every bulk action.
    ''' </summary>
    Sub _SearchPuchaseOrderList()

        Dim _fromDate As New Date
        ' Both dates are reduced to yyyy-MM-dd strings, so the time part of the pickers is dropped
        ' and comparisons below are text comparisons.
        _fromDate = Convert.ToDateTime(DateTimePicker1.Text)
        Dim _fecha1 As String = String.Format("{0:yyyy-MM-dd}", _fromDate)

        Dim _endDate As New Date
        _endDate = Convert.ToDateTime(DateTimePicker2.Text)
        Dim _fecha2 As String = String.Format("{0:yyyy-MM-dd}", _endDate)

        ' SelectedValue is turned into a string and then implicitly into an Integer, so the
        ' sentinel row yields 0.
        Dim _supplier_id As Integer = CBSupplier_id.SelectedValue.ToString
        Dim _status_id As Integer = StatusIdCB.SelectedValue.ToString
        Dim _strSearch As String = SearchTxt.Text
        Dim _counter As Integer
        Dim _sqlCmd As New MySqlCommand

        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        If chb_FilterByDate.Checked = True Then
            ' Text comparison works here because yyyy-MM-dd strings order the same way as dates,
            ' e.g. "2024-03-10" > "2024-03-09". On a reversed range both pickers reset to today
            ' and no query runs.
            If _fecha1 > _fecha2 Then
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today

                MsgBox("La fecha final debe ser posterior a la inicial.")
                Exit Sub
            End If
        Else
            ' "0" marks the date filter as off, and the date block further down checks for it.
            _fecha1 = "0"
            _fecha2 = "0"
        End If

        ' "WHERE 1=1" lets every later condition be appended with a leading AND, whichever filters
        ' are active.
        _sqlCmd.CommandText = "SELECT * FROM mu_v_getPurchaseOrderHeaderByID " & _
                            "WHERE 1=1"

        ' Text of 3 characters or fewer is ignored. Longer text is split on commas, and each piece
        ' is matched against the order id and the whole text against the reference.
        If Len(_strSearch) > 3 Then
            Dim _ids As String() = _strSearch.Split(","c)
            Dim _strSearch2 As String = ""
            For p As Integer = 0 To _ids.Length - 1
                ' Builds one placeholder per piece. For "1201,1305" the clause becomes
                ' "purchase_order_id in (@po_id0,@po_id1) OR reference like @reference", with
                ' @reference set to "%1201,1305%".
                _strSearch2 = _strSearch2 & If(p > 0, ",", "") & "@po_id" & p
                _sqlCmd.Parameters.AddWithValue("@po_id" & p, _ids(p))
            Next
            _sqlCmd.Parameters.AddWithValue("@reference", "%" & _strSearch & "%")
            _sqlCmd.CommandText = _sqlCmd.CommandText & " AND (purchase_order_id in (" & _strSearch2 & ") " & _
            " OR reference like @reference)"
        End If

        ' Supplier and status ids are appended directly as numbers, and 0 from either sentinel row
        ' skips the condition.
        If _supplier_id <> "0" Then
            _sqlCmd.CommandText = _sqlCmd.CommandText & " AND (supplier_id = " & _supplier_id & ")"
        End If

        If _status_id <> 0 Then
            _sqlCmd.CommandText = _sqlCmd.CommandText & " AND (purchase_order_status_id = " & _status_id & ")"
        End If

        ' Only runs when the date checkbox is ticked, because otherwise both strings were set to
        ' "0".
        If _fecha1 <> "0" And _fecha2 <> "0" Then
            If _fecha1 = _fecha2 Then
                ' A single day is matched as a substring of date_add, e.g. '%2024-03-09%' matches
                ' any time on that day.
                _sqlCmd.CommandText = _sqlCmd.CommandText & " AND date_add like '%" & _fecha1 & "%'"
            Else
                ' The end date gets one day added so the whole last day is included. For
                ' 2024-03-09 to 2024-03-11 the condition is date_add >= '2024-03-09' AND date_add
                ' < '2024-03-12'.
                _sqlCmd.CommandText = _sqlCmd.CommandText & " AND date_add >= '" & _fecha1 & "' AND date_add < DATE_ADD('" & _fecha2 & "', INTERVAL 1 DAY)"
            End If
        End If

        _sqlCmd.CommandText = _sqlCmd.CommandText & " ORDER BY date_add DESC"

        Dim ds As DataSet = _GetDataSet(_sqlCmd, "ds_orderlist")
        ' Zero rows leave the grid empty with no columns, which the formatting handler guards
        ' against.
        _counter = ds.Tables(0).Rows.Count

        If _counter <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
            Exit Sub
        Else
            GroupBox2.Text = "Resultado: " & _counter & " registros"
        End If

        DataGridView1.AutoGenerateColumns = False
        ' AutoGenerateColumns is off, so only the columns set up here appear. ColumnCount creates
        ' 15 text columns, and inserting the checkbox at index 0 shifts them to indices 1 to 15.
        DataGridView1.ColumnCount = 15

        Dim newColumn As New DataGridViewCheckBoxColumn()
        newColumn.HeaderText = ""
        newColumn.Width = 25
        newColumn.Name = "chk"

        ' The checkbox column is the only editable one and is not data-bound, so ticks are lost on
        ' every new search.
        DataGridView1.Columns.Insert(0, newColumn)

        DataGridView1.Columns(1).Name = "purchase_order_id"
        DataGridView1.Columns(1).HeaderText = "#PO_iD"
        DataGridView1.Columns(1).DataPropertyName = "purchase_order_id"
        DataGridView1.Columns(1).Width = 60
        DataGridView1.Columns(1).ReadOnly = True

        DataGridView1.Columns(2).Name = "supplier_name"
        DataGridView1.Columns(2).HeaderText = "Proveedor"
        DataGridView1.Columns(2).DataPropertyName = "supplier_name"
        DataGridView1.Columns(2).ReadOnly = True
        DataGridView1.Columns(2).Width = 50

        DataGridView1.Columns(3).Name = "total_tax_inc"
        DataGridView1.Columns(3).HeaderText = "Total(c/IVA)"
        DataGridView1.Columns(3).DataPropertyName = "total_tax_inc"
        ' Only this money column gets two-decimal formatting. The received and balance columns
        ' show values as returned.
        DataGridView1.Columns(3).DefaultCellStyle.Format = "n2"
        DataGridView1.Columns(3).ReadOnly = True
        DataGridView1.Columns(3).Width = 50

        DataGridView1.Columns(4).Name = "received_total_cost_tax_inc"
        DataGridView1.Columns(4).HeaderText = "Recibido(c/IVA)"
        DataGridView1.Columns(4).DataPropertyName = "received_total_cost_tax_inc"
        DataGridView1.Columns(4).ReadOnly = True
        DataGridView1.Columns(4).Width = 50

        DataGridView1.Columns(5).Name = "balance_due"
        DataGridView1.Columns(5).HeaderText = "Saldo"
        DataGridView1.Columns(5).DataPropertyName = "balance_due"
        DataGridView1.Columns(5).ReadOnly = True
        DataGridView1.Columns(5).Width = 50

        DataGridView1.Columns(6).Name = "status_name"
        DataGridView1.Columns(6).HeaderText = "Estatus"
        DataGridView1.Columns(6).DataPropertyName = "status_name"
        DataGridView1.Columns(6).Width = 70
        DataGridView1.Columns(6).ReadOnly = True

        DataGridView1.Columns(7).Name = "user_name"
        DataGridView1.Columns(7).HeaderText = "Comprador"
        DataGridView1.Columns(7).DataPropertyName = "user_name"
        DataGridView1.Columns(7).Width = 50
        DataGridView1.Columns(7).ReadOnly = True

        DataGridView1.Columns(8).Name = "date_add"
        DataGridView1.Columns(8).HeaderText = "FechaCreacion"
        DataGridView1.Columns(8).DataPropertyName = "date_add"
        DataGridView1.Columns(8).Width = 50
        DataGridView1.Columns(8).ReadOnly = True

        DataGridView1.Columns(9).Name = "reception_date"
        DataGridView1.Columns(9).HeaderText = "FechaRecibo"
        DataGridView1.Columns(9).DataPropertyName = "reception_date"
        DataGridView1.Columns(9).Width = 50
        DataGridView1.Columns(9).ReadOnly = True

        DataGridView1.Columns(10).Name = "purchase_type_name"
        DataGridView1.Columns(10).HeaderText = "TipoCompra"
        DataGridView1.Columns(10).DataPropertyName = "purchase_type_name"
        DataGridView1.Columns(10).Width = 50
        DataGridView1.Columns(10).ReadOnly = True

        DataGridView1.Columns(11).Name = "purchase_payment_status_name"
        DataGridView1.Columns(11).HeaderText = "EstatusPago"
        DataGridView1.Columns(11).DataPropertyName = "purchase_payment_status_name"
        DataGridView1.Columns(11).Width = 50
        DataGridView1.Columns(11).ReadOnly = True

        DataGridView1.Columns(12).Name = "comments"
        DataGridView1.Columns(12).HeaderText = "Comentarios"
        DataGridView1.Columns(12).DataPropertyName = "comments"
        DataGridView1.Columns(12).Width = 50
        DataGridView1.Columns(12).ReadOnly = True

        DataGridView1.Columns(13).Name = "reference"
        DataGridView1.Columns(13).HeaderText = "ReferenciaOC"
        DataGridView1.Columns(13).DataPropertyName = "reference"
        DataGridView1.Columns(13).Width = 50
        DataGridView1.Columns(13).ReadOnly = True

        DataGridView1.Columns(14).Name = "fullname"
        DataGridView1.Columns(14).HeaderText = "Operador"
        DataGridView1.Columns(14).DataPropertyName = "fullname"
        DataGridView1.Columns(14).Width = 50
        DataGridView1.Columns(14).ReadOnly = True

        DataGridView1.Columns(15).Name = "substatus_name"
        DataGridView1.Columns(15).HeaderText = "substatus"
        DataGridView1.Columns(15).DataPropertyName = "substatus_name"
        DataGridView1.Columns(15).Width = 120
        DataGridView1.Columns(15).ReadOnly = True

        ' Binding comes after the columns are defined so each DataPropertyName picks up its field
        ' from the view.
        DataGridView1.DataSource = ds.Tables(0)
        MDIParent1.MDIMessage_lbl.Text = "..."

    End Sub

    ''' <summary>
    ''' Writes the ticked grid rows to a semicolon-separated text file in a fixed folder, then opens
    ''' that folder.
    ''' </summary>
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        '
        Dim _fecha As DateTime = DateTime.Now
        Dim pathCustomFolder As String = "C:\MerchantExport"

        If Not System.IO.Directory.Exists(pathCustomFolder) Then
            System.IO.Directory.CreateDirectory(pathCustomFolder)
        End If

        ' The name is built from the date and time down to the second, each part padded. For
        ' example March 9 2024 at 14:05:02 gives purchaselist_20240309140502.txt. CreateText
        ' overwrites a file that already has that name.
        Dim SW As System.IO.StreamWriter = System.IO.File.CreateText(pathCustomFolder & "\" & "purchaselist_" & _fecha.ToString("yyyyMMddHHmmss") & ".txt")
        'Write Headers
        Dim delimiter As String = ";"
        ' Loops run over every grid column including "chk", so the header starts with "chk" and
        ' each data line starts with the checkbox value.
        Dim TotalColsMinus As Integer = DataGridView1.Columns.Count - 1
        Dim colsHeadersCSV As String = ""
        With DataGridView1
            'Write CSV Headers
            Dim headers As Boolean = True
            If headers Then
                Dim x As Integer
                For x = 0 To TotalColsMinus
                    ' Semicolons are removed from names and values rather than quoted, so a
                    ' comment "a;b" is written as "ab" and the column count per line stays the
                    ' same.
                    colsHeadersCSV += Replace(.Columns(x).Name, delimiter, "") & IIf(x < TotalColsMinus, delimiter, "")
                Next
                SW.WriteLine(colsHeadersCSV)
            End If

            'Write CSV Data
            For y As Integer = 0 To .Rows.Count - 1
                'Validamos si Imprime solo checked 
                Dim rowCSV As String = ""
                ' Only rows whose checkbox is True are written. If nothing is ticked the file
                ' holds only the header line.
                If .Rows(y).Cells(0).Value Then
                    For x As Integer = 0 To TotalColsMinus
                        Dim _celdaValue As String = .Rows(y).Cells(x).Value.ToString
                        rowCSV += Replace(_celdaValue, delimiter, "") & IIf(x < TotalColsMinus, delimiter, "")
                    Next
                    SW.WriteLine(rowCSV)
                End If
            Next
        End With

        SW.Close()
        MsgBox("Se exporto correctamente")
        ' Opens the same export folder in the shell so the user can find the new file.
        Process.Start("C:\MerchantExport")
    End Sub


    ''' <summary>
    ''' Ticks every row so the export and bulk actions apply to the whole result.
    ''' </summary>
    Private Sub LinkSelectAll_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked

        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = True
        Next

    End Sub

    Private Sub LinkUnselectAll_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked

        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = False
        Next

    End Sub

    ''' <summary>
    ''' Colours the status cell by its text: Completa green, Incompleta yellow, Cancelada red,
    ''' anything else white. A non-empty substatus is coloured light green.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(sender As Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        If e.RowIndex >= 0 Then
            ' Before the first search with results the grid has no such column, so the lookup by
            ' name returns Nothing and the cell is left alone.
            If DataGridView1.Columns("status_name") Is Nothing Then
                'Do Nothing 
            Else
                If DataGridView1.Rows(e.RowIndex).Cells("status_name").Value = "Completa" Then
                    DataGridView1.Rows(e.RowIndex).Cells("status_name").Style.BackColor = Color.LightGreen
                ElseIf DataGridView1.Rows(e.RowIndex).Cells("status_name").Value = "Incompleta" Then
                    DataGridView1.Rows(e.RowIndex).Cells("status_name").Style.BackColor = Color.Yellow
                ElseIf DataGridView1.Rows(e.RowIndex).Cells("status_name").Value = "Cancelada" Then
                    DataGridView1.Rows(e.RowIndex).Cells("status_name").Style.BackColor = Color.Red
                Else
                    DataGridView1.Rows(e.RowIndex).Cells("status_name").Style.BackColor = Color.White
                End If
            End If

            If DataGridView1.Columns("substatus_name") Is Nothing Then
                'Do Nothing 
            Else
                ' The substatus comes from the database and can be DBNull, which is checked before
                ' the text comparison. An empty string keeps whatever colour the cell already has.
                If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("substatus_name").Value) Then
                    DataGridView1.Rows(e.RowIndex).Cells("substatus_name").Style.BackColor = Color.White
                Else
                    If DataGridView1.Rows(e.RowIndex).Cells("substatus_name").Value <> "" Then
                        DataGridView1.Rows(e.RowIndex).Cells("substatus_name").Style.BackColor = Color.LightGreen
                    End If
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Opens the order editor for the current row. The id is passed through the editor's text box
    ''' before Show, so the editor reads it when it loads.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick

        Dim rowIndex As Integer = DataGridView1.CurrentRow.Cells("purchase_order_id").Value
        ' The editor gets 0 as its source value.
        PurchaseOrderForm.SourceLBL.Text = 0
        PurchaseOrderForm.PurchaseOrderIdTXT.Text = rowIndex
        PurchaseOrderForm.Show()

    End Sub

    ''' <summary>
    ''' Applies the action chosen in ActionMerchantCB to every ticked row after a yes/no
    ''' confirmation, then reloads the list.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click

        Dim ConfirmarCambio As Integer = Telerik.WinControls.RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)
        Dim MiComando As New MySqlCommand
        Dim result As New DataSet

        Dim _purchase_order_id As Integer
        ' The dialog result is stored as an Integer and compared with vbNo, which has the same
        ' value as DialogResult.No.
        If ConfirmarCambio = vbNo Then
            Exit Sub
        End If

        ' The chosen text decides the branch. Text that matches no branch changes nothing but
        ' still reloads the list and shows the success message.
        Dim _optionSTR As String = ActionMerchantCB.SelectedItem.Text
        If _optionSTR = "Cancelar" Then
            ' The dialog is modal, so the public fields above are filled before the check below.
            ' Closing it without a choice leaves ex_cancel_type_id at its current value.
            PurchaseOrderCancelList.ShowDialog()
            'Validamos tipo de cancelation
            If ex_cancel_type_id = 0 Then
                MsgBox("Seleccione la razon de la cancelacion", vbCritical, "Error")
                Exit Sub
            End If

            ' Each ticked order gets four steps in order: header status, row status, the saved
            ' cancellation reason with the logged-in user id from the MDI parent, then the
            ' sale-row reset.
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Rows(i).Cells("chk").Value Then

                    _purchase_order_id = DataGridView1.Rows(i).Cells("purchase_order_id").Value

                    'Cancelamos orden de compra
                    _updPurchaseOrderHeaderStatus(_purchase_order_id, 4)
                    _updPurchaseOrderRowStatus(_purchase_order_id, 4)

                    'Guardar razon de cancelacion de la orden de compra
                    _cancelPurchaseOrderHeaderStatus(_purchase_order_id, ex_cancel_type_id, MDIParent1.UserID_lbl.Text, ex_cancel_reason)

                    ' reiniciamos cantidad para proveedor original 
                    _updSaleRowtoPurchase(_purchase_order_id, 1, True) 'onlywithoutstock:true

                End If
            Next

        ElseIf _optionSTR = "Imprimir" Then
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Rows(i).Cells("chk").Value Then

                    _purchase_order_id = DataGridView1.Rows(i).Cells("purchase_order_id").Value
                    Process.Start("C:\WaterfoxPortable\WaterfoxPortable.exe", "https://www.tienda.example/_dashboard/go/print_purchase_order.html?poid=" & _purchase_order_id)

                End If
            Next
        ElseIf _optionSTR = "Programar" Then
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Rows(i).Cells("chk").Value Then

                    _purchase_order_id = DataGridView1.Rows(i).Cells("purchase_order_id").Value
                    ' Each of the Programar, En Ruta and Proveedor Entrega branches passes its own
                    ' status code to both the header and the detail rows, in the same order.
                    _updPurchaseOrderHeaderStatus(_purchase_order_id, 5)
                    _updPurchaseOrderRowStatus(_purchase_order_id, 5)

                End If
            Next
        ElseIf _optionSTR = "En Ruta" Then
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Rows(i).Cells("chk").Value Then

                    _purchase_order_id = DataGridView1.Rows(i).Cells("purchase_order_id").Value
                    _updPurchaseOrderHeaderStatus(_purchase_order_id, 6)
                    _updPurchaseOrderRowStatus(_purchase_order_id, 6)

                End If
            Next
        ElseIf _optionSTR = "Proveedor Entrega" Then
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Rows(i).Cells("chk").Value Then

                    _purchase_order_id = DataGridView1.Rows(i).Cells("purchase_order_id").Value
                    _updPurchaseOrderHeaderStatus(_purchase_order_id, 7)
                    _updPurchaseOrderRowStatus(_purchase_order_id, 7)

                End If
            Next
        ElseIf _optionSTR = "Enviar a CTI-CW" Then
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Rows(i).Cells("chk").Value Then

                    _purchase_order_id = DataGridView1.Rows(i).Cells("purchase_order_id").Value

                    ' Substatus and reference are read with DBNull checks, because direct
                    ' assignment of DBNull to a String would throw.
                    Dim _substatus_po As String
                    If IsDBNull(DataGridView1.Rows(i).Cells("substatus_name").Value) Then
                        _substatus_po = ""
                    Else
                        _substatus_po = DataGridView1.Rows(i).Cells("substatus_name").Value
                    End If

                    Dim _reference As String
                    If IsDBNull(DataGridView1.Rows(i).Cells("reference").Value) Then
                        _reference = ""
                    Else
                        _reference = DataGridView1.Rows(i).Cells("reference").Value
                    End If
                    _reference = _purchase_order_id

                    ' An empty substatus is taken to mean the order has not been sent yet. Orders
                    ' that already have one are reported and skipped.
                    If _substatus_po = "" Then
                        ' The order's product lines are loaded first, because an order with none
                        ' is rejected and the send call needs them.
                        MiComando.CommandText = "select product_id, quantity from purchase_order_detail where purchase_order_id=" & _purchase_order_id
                        result = _GetDataSet(MiComando, "ds_productoslist")
                        'cargamos la OC en el sistema PO.
                        If _reference <> "" Then

                            If result.Tables(0).Rows.Count > 0 Then

                                'estatus de request de OC a warehouse

                                Dim ENDPOINT_CTIGROUP_ACTIVE As String

                                ' The configuration value is read again for each ticked order, so
                                ' all orders in one run use the current setting.
                                Dim checkActivan As New MySqlCommand
                                checkActivan.CommandText = "SELECT value FROM m_configuration WHERE name ='ENDPOINT_CTIGROUP_ACTIVE'"
                                ENDPOINT_CTIGROUP_ACTIVE = _execScalar(checkActivan)

                                '0=No, 1=Prod, 2=Sandbox
                                If ENDPOINT_CTIGROUP_ACTIVE = "0" Then
                                    ' With the endpoint switched off the order is still marked as
                                    ' sent, with send-status code 2, and a manual tracking request
                                    ' is logged instead of calling the service.
                                    _updPurchaseOrderHeaderStatusSendWS(_purchase_order_id, 2)
                                    _updPurchaseOrderRowStatusSendWS(_purchase_order_id, 2)
                                    'agregar peticion en ws_tracking table 
                                    _addRequestTrack("Merchant-MX", "CTI-MX-Asginacion Manual OC", _purchase_order_id, "0", "CTI-Manual-Contingencia")
                                Else
                                    ' Header and rows are marked only when the send call returns
                                    ' True. On failure the order keeps its state, so it can be
                                    ' sent again later.
                                    If ModelDropshippingCtiGroup._sendCtiCargowiseOC(result, _reference, "Por Definir", _purchase_order_id) Then
                                        'Actualizamos cabecera y detalle
                                        _updPurchaseOrderHeaderStatusSendWS(_purchase_order_id, 2)
                                        _updPurchaseOrderRowStatusSendWS(_purchase_order_id, 2)
                                    Else
                                        MsgBox("No se pudo enviar a CTI - CW: " & _purchase_order_id.ToString, vbCritical, "Error")
                                    End If

                                End If

                            Else
                                MsgBox("La OC no tiene productos: " & _purchase_order_id.ToString, vbCritical, "Error")
                            End If
                        Else
                            MsgBox("La OC requiere numero de referencia o contenedor: " & _purchase_order_id.ToString, vbCritical, "Error")
                        End If

                    Else
                        MsgBox("La OC ya fue enviada anteriormente: " & _purchase_order_id.ToString, vbCritical, "Error")

                    End If


                End If
            Next

        End If

        ' Reloading rebuilds the grid, so the new statuses and substatus colours show and all
        ' ticks are cleared.
        _SearchPuchaseOrderList()
        MsgBox("Se aplicaron los cambios correctamente", vbInformation, "Aviso")

    End Sub

End Class
