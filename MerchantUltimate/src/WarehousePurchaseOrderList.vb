' Searches purchase orders and lists them in a grid, and lets the user export, print or update the
' rows they check. The load handler fills the supplier and status combos and the date pickers.
' Search builds its filters from those controls onto the base SELECT from ObtieneQuery, then
' rebuilds the grid with a leading checkbox column named chk. The select-all, export and
' mass-action handlers all act on rows whose chk cell is ticked, so a search must have built the
' grid first. The mass action runs the search again afterwards, which rebuilds every column and so
' clears all ticks.
Imports MySqlConnector
Imports System
Imports System.Math
Imports System.IO
Imports Telerik.WinControls
Public Class WarehousePurchaseOrderList

    ''' <summary>
    ''' Read by the "En Ruta" action after WarehouseOperadorEnRuta closes. Nothing in this class
    ''' sets it beyond its initial 0, and the action takes 0 to mean that no operator was chosen.
    ''' </summary>
    Public operator_id As Integer = 0
    Private Sub WarehouseOCReception_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim cmd As New MySqlConnector.MySqlCommand
        ' The literal row with id 0 is the placeholder that the search treats as no supplier
        ' filter. ORDER BY 2 sorts the whole UNION by name, placeholder included, so SelectedIndex
        ' 0 picks whichever row sorts first.
        cmd.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        Dim ds1 As DataSet = _GetDataSet(cmd, "ds_supplier_list")
        With CBSupplier_id
            .DataSource = ds1.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        Dim cmd2 As New MySqlConnector.MySqlCommand
        ' Same pattern as the supplier list: status id 0 stands for all statuses, and the search
        ' adds no status clause for it.
        cmd2.CommandText = "SELECT 0 AS 'purchase_order_status_id', '--Todos--' AS 'status_name' UNION SELECT purchase_order_status_id,status_name FROM purchase_order_status ORDER BY 2;"
        Dim ds2 As DataSet = _GetDataSet(cmd2, "ds_status_list")
        With StatusIdCB
            .DataSource = ds2.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "purchase_order_status_id"
            .SelectedIndex = 0
        End With

        ' The default range is today through tomorrow. The search only uses it when
        ' chb_FilterByDate is checked.
        DateTimePicker1.Value = DateTime.Now.AddDays(0)
        DateTimePicker2.Value = DateTime.Now.AddDays(1)

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        _SearchPuchaseOrderList()
        Return
    End Sub

    ''' <summary>
    ''' Clears the grid, checks the date range and then builds one parameterised query from the base
    ''' SELECT plus every active filter. It binds the result to a grid whose columns are rebuilt on
    ''' each run, or stops with a message when the range is reversed or nothing matches.
    ''' </summary>
    Sub _SearchPuchaseOrderList()

        ' The pickers' text is reformatted as year-first, zero-padded yyyy-MM-dd, so the strings
        ' compare in date order and can go straight into the SQL.
        Dim dt1 As Date = Convert.ToDateTime(DateTimePicker1.Text)
        Dim d1 As String = String.Format("{0:yyyy-MM-dd}", dt1)

        Dim dt2 As Date = Convert.ToDateTime(DateTimePicker2.Text)
        Dim d2 As String = String.Format("{0:yyyy-MM-dd}", dt2)

        ' SelectedValue is turned into a string and then converted implicitly to Integer. The
        ' combos' value columns hold ids, with 0 for their placeholder rows.
        Dim sup_id As Integer = CBSupplier_id.SelectedValue.ToString()
        Dim statusid As Integer = StatusIdCB.SelectedValue.ToString()
        Dim searchstring As String = SearchTxt.Text

        Dim cmd As New MySqlCommand

        ' The previous result is cleared before any check, so a rejected range or an empty result
        ' leaves an empty grid.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        If chb_FilterByDate.Checked = True Then
            ' A plain string comparison works here only because both values share the fixed
            ' yyyy-MM-dd layout.
            If d1 > d2 Then
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today

                MsgBox("La fecha final debe ser posterior a la inicial.")
                Return
            End If
        Else
            ' "0" is a sentinel that the date block below checks, so no date clause is added when
            ' the box is unchecked.
            d1 = "0"
            d2 = "0"
        End If

        ' WHERE 1=1 lets every filter below be appended the same way with AND, whether or not an
        ' earlier one was added.
        cmd.CommandText = ObtieneQuery() & " WHERE 1=1"
        ' Text of four or more characters is searched both as a comma-separated list of order ids
        ' and as a substring of the reference. For "1001,1002" the clause becomes in (@po0,@po1),
        ' with the values "1001" and "1002", and @reference becomes "%1001,1002%". A row that
        ' matches either part is kept, while shorter text adds no filter at all.
        If Len(searchstring) > 3 Then
            Dim ids As String() = searchstring.Split(","c)
            Dim idParams As New List(Of String)
            For k As Integer = 0 To ids.Length - 1
                idParams.Add("@po" & k)
                cmd.Parameters.AddWithValue("@po" & k, ids(k))
            Next
            cmd.CommandText &= " AND (a.purchase_order_id in (" & String.Join(",", idParams) & ")  OR a.reference like @reference)"
            cmd.Parameters.AddWithValue("@reference", "%" & searchstring & "%")
        End If
        ' sup_id and statusid are Integers, so only digits are concatenated into these two
        ' clauses. The placeholder value 0 adds no clause.
        If sup_id <> "0" Then
            cmd.CommandText &= " AND (a.supplier_id = " & sup_id & ")"
        End If
        If statusid <> 0 Then
            cmd.CommandText &= " AND (a.purchase_order_status_id = " & statusid & ")"
        End If

        ' This is reached with real dates only when the date filter is checked, because otherwise
        ' both values are "0".
        If d1 <> "0" And d2 <> "0" Then

            ' Equal dates use LIKE to match the whole day. A range ends before the day after its end
            ' date, so it takes in all of the end day.
            If d1 = d2 Then
                cmd.CommandText &= " AND a.date_add like '%" & d1 & "%'"
            Else
                cmd.CommandText &= " AND a.date_add >= '" & d1 & "' AND a.date_add < DATE_ADD('" & d2 & "', INTERVAL 1 DAY)"
            End If

        End If
        cmd.CommandText &= " ORDER BY a.date_add DESC"
        ' The rows come back in the first table of the DataSet, newest date_add first.
        Dim ds As DataSet = _GetDataSet(cmd, "ds_orderlist")
        Dim itemCount As Integer = ds.Tables(0).Rows.Count

        If itemCount <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Return
        End If

        GroupBox2.Text = "Resultado: " & itemCount & " registros"
        ' With auto-generation off, only the columns set up below are shown, although the query
        ' returns many more fields.
        DataGridView1.AutoGenerateColumns = False
        ' Twelve unbound text columns are created at indexes 0 to 11. Inserting the checkbox at
        ' index 0 shifts them to 1 to 12, which is why the setup runs from Columns(1) to
        ' Columns(12).
        DataGridView1.ColumnCount = 12

        Dim chk As New DataGridViewCheckBoxColumn
        chk.HeaderText = ""
        chk.Width = 25
        chk.Name = "chk"
        ' The select-all links and the mass action find this column by the name "chk", while the
        ' export reads it as Cells(0).
        DataGridView1.Columns.Insert(0, chk)

        ' Each DataPropertyName must match a column alias in ObtieneQuery, or that column stays
        ' empty after binding.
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

        ' The column is named total_tax_inc but binds total_line_tax_inc, the per-order sum from
        ' the pod join. The export header uses Name, so it prints total_tax_inc.
        DataGridView1.Columns(3).Name = "total_tax_inc"
        DataGridView1.Columns(3).HeaderText = "Total(c/IVA)"
        DataGridView1.Columns(3).DataPropertyName = "total_line_tax_inc"
        DataGridView1.Columns(3).DefaultCellStyle.Format = "n2"
        DataGridView1.Columns(3).ReadOnly = True
        DataGridView1.Columns(3).Width = 50

        DataGridView1.Columns(4).Name = "received_total_cost_tax_inc"
        DataGridView1.Columns(4).HeaderText = "Recibido(c/IVA)"
        DataGridView1.Columns(4).DataPropertyName = "received_total_cost_tax_inc"
        DataGridView1.Columns(4).ReadOnly = True
        DataGridView1.Columns(4).Width = 50

        ' balance_due is null for an order with no detail rows in status 2 or 3, as worked out in
        ' ObtieneQuery.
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
        DataGridView1.Columns(8).HeaderText = "Fecha"
        DataGridView1.Columns(8).DataPropertyName = "date_add"
        DataGridView1.Columns(8).Width = 50
        DataGridView1.Columns(8).ReadOnly = True


        DataGridView1.Columns(9).Name = "appointment_date"
        DataGridView1.Columns(9).HeaderText = "FechaRecoleccion"
        DataGridView1.Columns(9).DataPropertyName = "appointment_date"
        DataGridView1.Columns(9).Width = 50
        DataGridView1.Columns(9).ReadOnly = True

        DataGridView1.Columns(10).Name = "purchase_type_name"
        DataGridView1.Columns(10).HeaderText = "TipoCompra"
        DataGridView1.Columns(10).DataPropertyName = "purchase_type_name"
        DataGridView1.Columns(10).Width = 50
        DataGridView1.Columns(10).ReadOnly = True

        DataGridView1.Columns(11).Name = "reference"
        DataGridView1.Columns(11).HeaderText = "ReferenciaOC"
        DataGridView1.Columns(11).DataPropertyName = "reference"
        DataGridView1.Columns(11).Width = 50
        DataGridView1.Columns(11).ReadOnly = True

        DataGridView1.Columns(12).Name = "fullname"
        DataGridView1.Columns(12).HeaderText = "Operador"
        DataGridView1.Columns(12).DataPropertyName = "fullname"
        DataGridView1.Columns(12).Width = 50
        DataGridView1.Columns(12).ReadOnly = True

        ' Binding comes only after every column has its DataPropertyName, so the rows fill the
        ' configured columns.
        DataGridView1.DataSource = ds.Tables(0)
        MDIParent1.MDIMessage_lbl.Text = "..."

    End Sub

    ''' <summary>
    ''' Despite its name, this handles CellDoubleClick, so a double click on any cell opens the
    ''' order of the current row.
    ''' </summary>
    Private Sub DataGridView1_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick

        Dim po_id As Integer = DataGridView1.CurrentRow.Cells("purchase_order_id").Value

        ' Values are passed through controls on the form's default instance before it is shown,
        ' and that instance is reused across calls.
        WarehousePurchaseOrderForm.SourceLBL.Text = 0
        WarehousePurchaseOrderForm.PurchaseOrderIdTXT.Text = po_id
        WarehousePurchaseOrderForm.Show()
        Return

    End Sub

    ''' <summary>
    ''' Ticks are kept only in the grid cells, so the next search, which rebuilds the columns,
    ''' clears them.
    ''' </summary>
    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked

        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = True
        Next
    End Sub

    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked

        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = False
        Next
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' The timestamp is taken once, so the whole export goes to a single file name.
        Dim strDate As DateTime = DateTime.Now
        Dim dir As String = "C:\MerchantExport"

        If Not System.IO.Directory.Exists(dir) Then
            System.IO.Directory.CreateDirectory(dir)
        End If

        Dim objStreamWriter As StreamWriter
        ' The name is the date and time down to the second, padded, so 12 March 2024 at 10:05:09
        ' gives purchaselist_20240312100509.txt. CreateText overwrites any existing file with that
        ' name.
        objStreamWriter = File.CreateText(dir & "\purchaselist_" & strDate.ToString("yyyyMMddHHmmss") & ".txt")

        Dim strSeparator As String
        strSeparator = ";"

        Dim n As Integer
        ' n is the last column index, and it counts the checkbox column at index 0.
        n = DataGridView1.Columns.Count - 1

        Dim s_row As String = ""
        Dim writeHeaders As Boolean = True

        ' writeHeaders is always True, so the header line is always written.
        If writeHeaders Then
            For i As Integer = 0 To n
                ' The header uses column Names rather than HeaderText, with semicolons stripped.
                ' The separator goes only between fields, never after the last one.
                s_row += Replace(DataGridView1.Columns(i).Name, strSeparator, "") & IIf(i < n, strSeparator, "")
            Next
            objStreamWriter.WriteLine(s_row)
        End If

        For x As Integer = 0 To DataGridView1.Rows.Count - 1
            ' Cell 0 is the checkbox. A cell that was never ticked holds Nothing, which converts
            ' to False, so only ticked rows are written, and each starts with the field True.
            If DataGridView1.Rows(x).Cells(0).Value Then
                s_row = ""
                For y As Integer = 0 To n
                    ' Null or empty cells become NA, and semicolons are stripped from values, so
                    ' each line keeps exactly n + 1 fields.
                    If IsDBNull(DataGridView1.Rows(x).Cells(y).Value) Or IsNothing(DataGridView1.Rows(x).Cells(y).Value) Then
                        s_row += Replace("NA", strSeparator, "") & IIf(y < n, strSeparator, "")
                    Else
                        s_row += Replace(DataGridView1.Rows(x).Cells(y).Value.ToString, strSeparator, "") & IIf(y < n, strSeparator, "")
                    End If
                Next
                objStreamWriter.WriteLine(s_row)
            End If
        Next
        objStreamWriter.Close()
        MsgBox("Se exporto correctamente")
        ' Opening the folder path starts the shell on that directory so the new file can be seen.
        System.Diagnostics.Process.Start("C:\MerchantExport")

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Try
            ' Declining the prompt returns before any action runs, so no refresh and no message
            ' follow.
            Dim MsgRes As Integer = RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)
            If MsgRes = Windows.Forms.DialogResult.No Then Return

            Dim po_id As Integer

            ' The item text picks the action. Text other than the two matched here skips both
            ' branches and goes straight to the refresh and the confirmation.
            Dim option_text As String = ActionMerchantCB.SelectedItem.Text
            If option_text = "Imprimir" Then
                For i As Integer = 0 To DataGridView1.Rows.Count - 1
                    If DataGridView1.Rows(i).Cells("chk").Value Then
                        po_id = DataGridView1.Rows(i).Cells("purchase_order_id").Value
                        ' One browser process is started per ticked order, each with that order's
                        ' id appended to the query string.
                        System.Diagnostics.Process.Start("C:\WaterfoxPortable\WaterfoxPortable.exe", "https://dashboard.example/_dashboard/go/print_purchase_order.html?poid=" & po_id)
                    End If
                Next
            ElseIf option_text = "En Ruta" Then
                ' ShowDialog blocks until the dialog closes, so operator_id is read only after the
                ' user has finished with it.
                WarehouseOperadorEnRuta.ShowDialog()
                If operator_id = 0 Then
                    MsgBox("No se selecciono ningun Operador", MsgBoxStyle.Critical, "Error")
                    Return
                End If

                ' Each ticked order gets status 6 on its header and on its rows, then the chosen
                ' operator, through three separate calls. An exception partway through leaves the
                ' earlier orders already updated and jumps to the Catch.
                For Each row As DataGridViewRow In DataGridView1.Rows
                    If row.Cells("chk").Value Then
                        po_id = row.Cells("purchase_order_id").Value
                        _updPurchaseOrderHeaderStatus(po_id, 6)
                        _updPurchaseOrderRowStatus(po_id, 6)
                        _updPurchaseOrderOperator(po_id, operator_id)

                    End If
                Next

            End If

            ' The refresh reruns the search with the current filters, so the grid shows the new
            ' statuses and every tick is cleared.
            _SearchPuchaseOrderList()
            RadMessageBox.Show("Se aplicaron los cambios correctamente", "Cambios aplicados", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Info)
        Catch ex As Exception
            ' Any exception from the actions or from the refresh is shown with its message and
            ' stack trace, and the confirmation message is skipped.
            RadMessageBox.Show(ex.Message & Environment.NewLine & ex.StackTrace, "Error", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)
        End Try
        Return

    End Sub

    ''' <summary>
    ''' Returns the base SELECT with no WHERE or ORDER BY, and the caller appends both. The filters
    ''' rely on the alias a for purchase_order_header. Every join is LEFT, so an order with no
    ''' matching company, supplier, status, operator or detail rows still appears, with those fields
    ''' null.
    ''' </summary>
    Function ObtieneQuery() As String
        ' pod sums purchase_order_detail per order: total_line_tax_inc is quantity times
        ' unit_cost_tax_inc, total_tax_exc is that sum divided by 1.16, and reception_date is the
        ' latest one. Lines of 2 at 29 and 1 at 58 give 116 and 100. pod1 sums
        ' total_cost_discount_tax_inc from view rows in status 2 or 3. balance_due subtracts a
        ' separate sum of total_cost_tax_inc over those statuses from the header total, so with no
        ' such rows it is null.
        Return "SELECT
                `a`.`purchase_order_id` AS `purchase_order_id`,
                `b`.`company_name` AS `company_name`,
                `c`.`status_name` AS `status_name`,
                `d`.`user_name` AS `user_name`,
                /*
                (
                SELECT
                               sum((
                                                               `x`.`quantity` * `x`.`unit_cost_tax_inc`
                                               )) AS `total_line_tax_inc`
                FROM
                               `purchase_order_detail` `x`
                WHERE
                               ( `x`.`purchase_order_id` = `a`.`purchase_order_id` )) AS `total_tax_inc`,

                               */
                               pod.total_line_tax_inc,
                               /*
                               (
                SELECT
                               ( sum(( `x`.`quantity` * `x`.`unit_cost_tax_inc` )) / 1.16 ) AS `total_line_tax_inc`
                FROM
                               `purchase_order_detail` `x`
                WHERE
                               ( `x`.`purchase_order_id` = `a`.`purchase_order_id` )) AS `total_tax_exc`,
*/
                pod.total_tax_exc,
                /*
                               (
                SELECT
                               sum( `x1`.`total_cost_discount_tax_inc` )
                FROM
                               `v_getPurchaseOrderDetailByPOID2` `x1`
                WHERE
                               ((
                                                               `x1`.`purchase_order_id` = `a`.`purchase_order_id`
                                                               )
                                               AND (
                                               `x1`.`purchase_order_status_id` IN ( 2, 3 )))) AS `received_total_cost_tax_inc`,
                */
                pod1.received_total_cost_tax_inc,
                                               (
                               `a`.`total_tax_inc` - (
                               SELECT
                                               sum( `x2`.`total_cost_tax_inc` )
                               FROM
                                               `v_getPurchaseOrderDetailByPOID2` `x2`
                               WHERE
                                               ((
                                                                               `x2`.`purchase_order_id` = `a`.`purchase_order_id`
                                                                               )
                                                               AND (
                                                               `x2`.`purchase_order_status_id` IN ( 2, 3 ))))) AS `balance_due`,
                `a`.`date_add` AS `date_add`,
                /*
                (
                SELECT
                               `z`.`reception_date`
                FROM
                               `purchase_order_detail` `z`
                WHERE
                               ( `z`.`purchase_order_id` = `a`.`purchase_order_id` )
                ORDER BY
                               `z`.`date_add` DESC
                               LIMIT 1
                ) AS `reception_date`,
                */
                pod.reception_date,
                `a`.`company_id` AS `company_id`,
                `a`.`purchase_order_status_id` AS `purchase_order_status_id`,
                `a`.`user_id` AS `user_id`,
                `a`.`supplier_id` AS `supplier_id`,
                `r`.`supplier_name` AS `supplier_name`,
                `r`.`supplier_fiscal_name` AS `supplier_fiscal_name`,
                `r`.`supplier_address1` AS `supplier_address1`,
                `r`.`supplier_address2` AS `supplier_address2`,
                `r`.`supplier_address3` AS `supplier_address3`,
                `r`.`supplier_zipcode` AS `supplier_zipcode`,
                `r`.`supplier_phone` AS `supplier_phone`,
                `r`.`supplier_tax_id` AS `supplier_tax_id`,
                `r`.`contact_name` AS `contact_name`,
                `r`.`contact_phone` AS `contact_phone`,
                `r`.`contact_phone_2` AS `contact_phone_2`,
                `r`.`contact_email` AS `contact_email`,
                `r`.`zone` AS `zone`,
                `r`.`supplier_category` AS `supplier_category`,
                `r`.`type` AS `type`,
                `a`.`cancel_type` AS `cancel_type`,
                `a`.`comments` AS `comments`,
                `a`.`canceled_by` AS `canceled_by`,
                `a`.`completed_date` AS `completed_date`,
                `a`.`purchase_type_id` AS `purchase_type_id`,
                `d`.`user_fullname` AS `user_fullname`,
                `f`.`purchase_type_name` AS `purchase_type_name`,
                `a`.`reference` AS `reference`,
                `a`.`cancel_reason` AS `cancel_reason`,
                `a`.`payment_form` AS `payment_form`,
                `a`.`appointment_date` AS `appointment_date`,
                `a`.`appointment_contact` AS `appointment_contact`,
                `a`.`payment_status_id` AS `payment_status_id`,
                `g`.`purchase_payment_status_name` AS `purchase_payment_status_name`,
                `a`.`operator_id` AS `operator_id`,
                `h`.`fullname` AS `fullname`,
                `a`.`zoho_container_id` AS `zoho_container_id`,
                `es`.`substatus_name` AS `substatus_name`
FROM `purchase_order_header` `a`
LEFT JOIN `company` `b` ON (`b`.`company_id` = `a`.`company_id`)
LEFT JOIN `purchase_order_status` `c` ON (`a`.`purchase_order_status_id` = `c`.`purchase_order_status_id`)
LEFT JOIN `user` `d` ON (`a`.`user_id` = `d`.`user_id`)
LEFT JOIN `supplier` `r` ON (`r`.`supplier_id` = `a`.`supplier_id`)
LEFT JOIN `purchase_type` `f` ON (`a`.`purchase_type_id` = `f`.`id_purchase_type`)
LEFT JOIN `purchase_payment_status` `g` ON (`a`.`payment_status_id` = `g`.`purchase_payment_status_id`)
LEFT JOIN `operator` `h` ON (`a`.`operator_id` = `h`.`operador_id`)
LEFT JOIN `purchase_order_substatus` `es` ON (`a`.`purchase_order_substatus_id` = `es`.`purchase_order_substatus_id`)
LEFT JOIN (SELECT
                               x.purchase_order_id,
                               sum(`x`.`quantity` * `x`.`unit_cost_tax_inc`) AS `total_line_tax_inc`,
                               ( sum(( `x`.`quantity` * `x`.`unit_cost_tax_inc` )) / 1.16 ) AS `total_tax_exc` ,
                               MAX(x.`reception_date`) as 'reception_date'
                FROM
                               `purchase_order_detail` `x`
                GROUP BY x.purchase_order_id) as pod on (pod.purchase_order_id = a.purchase_order_id)
LEFT JOIN (
                SELECT
                               `x1`.`purchase_order_id`,
                               sum( `x1`.`total_cost_discount_tax_inc` )  as received_total_cost_tax_inc
                FROM
                               `v_getPurchaseOrderDetailByPOID2` `x1`
                WHERE
                               `x1`.`purchase_order_status_id` IN ( 2, 3 )
                GROUP BY `x1`.`purchase_order_id`
                ) as pod1 on (pod1.purchase_order_id = a.purchase_order_id)"
    End Function


End Class
