' Lists picking-list batches from the database and runs bulk actions on the batches the user
' ticks. On load, the warehouse combo is filled according to the user's warehouse_id. The search
' button builds a grouped SQL query from the search text, warehouse and date filters, lays out
' fixed grid columns and binds the result. The click handlers and the bulk-action button read grid
' columns by the names created there (chk, batch, adittional_batch, warehouse_name, warehouse_id
' and the two button columns), so a search has to run before they find anything. Row buttons and a
' double-click on the batch column open validation and detail forms for that batch.
Imports System.Data
Imports Telerik.WinControls
Imports System.ComponentModel

Public Class WarehousePickingList

    Private Sub WarehousePickingList_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim bigCmd As MySqlConnector.MySqlCommand = New MySqlConnector.MySqlCommand()
        ' A user whose warehouse_id is 0 gets every active warehouse of type 1, plus a leading row
        ' with id 0 labelled as all. Any other user gets only their own warehouse. The search
        ' later treats the id 0 row as no warehouse filter.
        If ds_userinfo.Tables(0).Rows(0).Item("warehouse_id") = 0 Then
            bigCmd.CommandText = "SELECT 0 AS 'warehouse_id', '--Todos--' AS 'reference' UNION select warehouse_id, reference from warehouse where warehouse_type_id = 1 and active = 1;"
        Else
            bigCmd.CommandText = "select warehouse_id, reference from warehouse where warehouse_id = " & ds_userinfo.Tables(0).Rows(0).Item("warehouse_id") & ";"
        End If

        'region combobox
        Dim dsWarehouses As DataSet = _GetDataSet(bigCmd, "ds_warehouse_list")

        With WarehouseIdCB
            .DataSource = dsWarehouses.Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "warehouse_id"
            ' Index 0 is the all row for a user whose warehouse_id is 0, and the user's own
            ' warehouse otherwise.
            .SelectedIndex = 0 ' Seleccionamos valor por defecto
        End With
        ' The end date defaults to tomorrow, so a range starting today also covers today's
        ' batches.
        DateTimePicker1.Value = Date.Now.AddDays(+0)
        DateTimePicker2.Value = Date.Now.AddDays(+1)


    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch on each search. It clears the columns, builds the query text
    ''' step by step, runs it, then recreates the columns in a fixed order before binding.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Dim dsBatches As DataSet
        ' The pickers' display text is parsed back into a date and reformatted as yyyy-MM-dd,
        ' which is the text form the SQL date filters below compare against.
        Dim fechaInicial = System.Convert.ToDateTime(Me.DateTimePicker1.Text)
        Dim inicio = String.Format("{0:yyyy-MM-dd}", fechaInicial)
        Dim fechaFinal = System.Convert.ToDateTime(Me.DateTimePicker2.Text)
        Dim final = String.Format("{0:yyyy-MM-dd}", fechaFinal)

        Dim MyCmd As MySqlConnector.MySqlCommand = New MySqlConnector.MySqlCommand()
        ' A value of 0 comes from the all row added on load and skips the warehouse condition
        ' further down.
        Dim warehouse_id As Integer = CInt(WarehouseIdCB.SelectedValue.ToString())
        Dim searchFor As String = SearchTxt.Text
        Dim cont As Integer


        ' Clearing the columns first keeps repeated searches from stacking the checkbox and button
        ' columns that are added again below.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        ' cont counts distinct orders. The status columns count joined detail rows, not orders.
        ' avance is the number of detail rows in Empacado, Embarcado, Cancelado, Devuelto or
        ' Garantia, divided by all detail rows, times 100. FORMAT returns it as text with 2 decimals,
        ' e.g. 3 such rows out of 4 gives "75.00". Because the joins are inner joins, an order with
        ' no matching customer, product, supplier, warehouse or user row is left out.
        MyCmd.CommandText = "SELECT
	                            pl.batch,
	                            count( DISTINCT sod.sale_order_id ) AS cont,
	                            w.warehouse_name,
	                            w.warehouse_id,
	                            pl.date_created,
	                            u.user_name,
	                            pl.adittional_batch,
	                            COUNT( CASE WHEN sos.status_name = 'Asignado' THEN 1 ELSE NULL END ) AS 'Asignados',
	                            COUNT( CASE WHEN sos.status_name = 'Cancelado' THEN 1 ELSE NULL END ) AS 'Cancelados',
	                            COUNT( CASE WHEN sos.status_name = 'Impresa' THEN 1 ELSE NULL END ) AS 'Impresos',
	                            COUNT( CASE WHEN sos.status_name = 'Empacado' THEN 1 ELSE NULL END ) AS 'Empacados',
	                            COUNT( CASE WHEN sos.status_name = 'Embarcado' THEN 1 ELSE NULL END ) AS 'Embarcados',
	                            format((COUNT( CASE WHEN sos.status_name = 'Empacado' OR sos.status_name = 'Embarcado' OR sos.status_name = 'Cancelado' OR sos.status_name = 'Devuelto' OR sos.status_name = 'Garantia'  THEN 1 ELSE NULL END ) / COUNT(*)) * 100,2) as 'avance'
                            FROM
	                            picking_list AS pl
	                            INNER JOIN sale_order_detail AS sod ON ( sod.sale_order_id = pl.sale_order_id )
	                            INNER JOIN sale_order_header AS soh ON ( soh.sale_order_id = pl.sale_order_id )
	                            INNER JOIN sale_order_status AS sos ON ( sod.sale_order_status_id = sos.sale_order_status_id )
	                            INNER JOIN customer AS c ON ( c.customer_id = soh.customer_id )
	                            INNER JOIN product AS p ON ( p.product_id = sod.product_id )
	                            INNER JOIN supplier AS s ON ( s.supplier_id = p.supplier_id ) 
	                            INNER JOIN warehouse as w on (w.warehouse_id = pl.warehouse_id)
	                            INNER JOIN `user` as u on (u.user_id = pl.user_id)
                            WHERE 1=1 "

        ' Search text of three characters or fewer is ignored. Longer text is passed as a
        ' parameter wrapped in % on both sides, so "1234" matches any batch or additional batch
        ' that contains 1234.
        If Len(searchFor) > 3 Then
            MyCmd.CommandText = MyCmd.CommandText + " AND (pl.batch like @searchFor  OR pl.adittional_batch like @searchFor )"
            MyCmd.Parameters.AddWithValue("@searchFor", "%" & searchFor & "%")
        End If

        If warehouse_id <> 0 Then
            MyCmd.CommandText = MyCmd.CommandText + " AND (w.warehouse_id = " & warehouse_id & ")"
        End If

        ' With the date filter on, a reversed range resets both pickers to today and leaves before
        ' the query runs. The check compares text, which works because zero-padded year-month-day
        ' text sorts in calendar order.
        If chb_FilterByDate.Checked Then
            If inicio > final Then
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                MsgBox("La fecha final debe ser posterior a la inicial.")
                Exit Sub
            End If
        Else
            ' "0" marks that no date filter is wanted. It sends the query into the branch that
            ' keeps only rows whose date_created falls in the last two months.
            inicio = "0"
            final = "0"
        End If

        If inicio <> "0" And final <> "0" Then
            ' A single day is matched with LIKE against the text of date_created. Otherwise the
            ' range ends before the day after the end date, so both end days are included.
            If inicio = final Then 'si es el mismo dia

                MyCmd.CommandText = MyCmd.CommandText + " AND (pl.date_created like '%" & inicio & "%')"
            Else
                MyCmd.CommandText = MyCmd.CommandText + " AND (pl.date_created>= '" & inicio & "' AND pl.date_created < DATE_ADD('" & final & "', INTERVAL 1 DAY))"
            End If
        Else
            MyCmd.CommandText = MyCmd.CommandText + " AND (pl.date_created >= (DATE_SUB(CURDATE(), INTERVAL 2 MONTH)))"
        End If

        ' Grouping by batch gives one grid row per batch, with the counts and avance worked out
        ' over all of that batch's joined rows.
        MyCmd.CommandText = MyCmd.CommandText + " GROUP BY pl.batch "

        MyCmd.CommandText = MyCmd.CommandText + " ORDER BY pl.date_created DESC"

        dsBatches = _GetDataSet(MyCmd, "ds_orderlist")
        ' Here cont is reused for the number of batch rows returned, not the per-batch order count
        ' from the SQL cont column.
        cont = dsBatches.Tables(0).Rows.Count

        If cont <= 0 Then 'not found
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Exit Sub
        Else
            GroupBox2.Text = "Resultado: " & cont & " registros"
            ' With AutoGenerateColumns off, only the columns defined here appear, and each one is
            ' filled from the result column named in its DataPropertyName.
            DataGridView1.AutoGenerateColumns = False
            ' Thirteen plain columns are created first. Inserting the checkbox at position 0
            ' shifts them to indexes 1 through 13, which is why the named setup below runs from 1
            ' to 13.
            DataGridView1.ColumnCount = 13


            Dim ColCheckbox1 As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn()
            ColCheckbox1.HeaderText = ""
            ColCheckbox1.Width = 25
            ColCheckbox1.Name = "chk"
            DataGridView1.Columns.Insert(0, ColCheckbox1)


            DataGridView1.Columns(1).Name = "batch"
            DataGridView1.Columns(1).HeaderText = "Batch Merch"
            DataGridView1.Columns(1).DataPropertyName = "batch"
            DataGridView1.Columns(1).Width = 10
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(1).Visible = True

            DataGridView1.Columns(2).Name = "adittional_batch"
            DataGridView1.Columns(2).HeaderText = "Batch CW"
            DataGridView1.Columns(2).DataPropertyName = "adittional_batch"
            DataGridView1.Columns(2).Width = 10
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.Columns(2).Visible = True


            DataGridView1.Columns(3).Name = "warehouse_name"
            DataGridView1.Columns(3).HeaderText = "Almacen"
            DataGridView1.Columns(3).DataPropertyName = "warehouse_name"
            DataGridView1.Columns(3).Width = 10
            DataGridView1.Columns(3).ReadOnly = True
            DataGridView1.Columns(3).Visible = True

            DataGridView1.Columns(4).Name = "cont"
            DataGridView1.Columns(4).HeaderText = "#Pedidos"
            DataGridView1.Columns(4).DataPropertyName = "cont"
            DataGridView1.Columns(4).Width = 10
            DataGridView1.Columns(4).ReadOnly = True
            DataGridView1.Columns(4).Visible = True

            DataGridView1.Columns(5).Name = "user_name"
            DataGridView1.Columns(5).HeaderText = "Usuario"
            DataGridView1.Columns(5).DataPropertyName = "user_name"
            DataGridView1.Columns(5).Width = 10
            DataGridView1.Columns(5).ReadOnly = True
            DataGridView1.Columns(5).Visible = True

            DataGridView1.Columns(6).Name = "date_created"
            DataGridView1.Columns(6).HeaderText = "FechaCreacion"
            DataGridView1.Columns(6).DataPropertyName = "date_created"
            DataGridView1.Columns(6).Width = 10
            DataGridView1.Columns(6).ReadOnly = True
            DataGridView1.Columns(6).Visible = True

            DataGridView1.Columns(7).Name = "Asignados"
            DataGridView1.Columns(7).HeaderText = "Asignados"
            DataGridView1.Columns(7).DataPropertyName = "Asignados"
            DataGridView1.Columns(7).Width = 10
            DataGridView1.Columns(7).ReadOnly = True
            DataGridView1.Columns(7).Visible = True

            DataGridView1.Columns(8).Name = "Cancelados"
            DataGridView1.Columns(8).HeaderText = "Cancelados"
            DataGridView1.Columns(8).DataPropertyName = "Cancelados"
            DataGridView1.Columns(8).Width = 10
            DataGridView1.Columns(8).ReadOnly = True
            DataGridView1.Columns(8).Visible = True

            DataGridView1.Columns(9).Name = "Impresos"
            DataGridView1.Columns(9).HeaderText = "Impresos"
            DataGridView1.Columns(9).DataPropertyName = "Impresos"
            DataGridView1.Columns(9).Width = 10
            DataGridView1.Columns(9).ReadOnly = True
            DataGridView1.Columns(9).Visible = True

            DataGridView1.Columns(10).Name = "Empacados"
            DataGridView1.Columns(10).HeaderText = "Empacados"
            DataGridView1.Columns(10).DataPropertyName = "Empacados"
            DataGridView1.Columns(10).Width = 10
            DataGridView1.Columns(10).ReadOnly = True
            DataGridView1.Columns(10).Visible = True


            DataGridView1.Columns(11).Name = "Embarcados"
            DataGridView1.Columns(11).HeaderText = "Embarcados"
            DataGridView1.Columns(11).DataPropertyName = "Embarcados"
            DataGridView1.Columns(11).Width = 10
            DataGridView1.Columns(11).ReadOnly = True
            DataGridView1.Columns(11).Visible = True


            DataGridView1.Columns(12).Name = "avance"
            DataGridView1.Columns(12).HeaderText = "Avance"
            DataGridView1.Columns(12).DataPropertyName = "avance"
            DataGridView1.Columns(12).Width = 10
            DataGridView1.Columns(12).ReadOnly = True
            DataGridView1.Columns(12).Visible = True

            ' warehouse_id is hidden but kept in the grid because the double-click handler reads
            ' it by name.
            DataGridView1.Columns(13).Name = "warehouse_id"
            DataGridView1.Columns(13).HeaderText = "warehouse_id"
            DataGridView1.Columns(13).DataPropertyName = "warehouse_id"
            DataGridView1.Columns(13).Width = 10
            DataGridView1.Columns(13).ReadOnly = True
            DataGridView1.Columns(13).Visible = False


            Dim ButtonCell As New DataGridViewButtonColumn
            ButtonCell.HeaderText = "Accion"
            ButtonCell.Text = "Validacion"
            ButtonCell.Name = "btnValidate"
            ButtonCell.UseColumnTextForButtonValue = True
            ButtonCell.Width = 100
            ' The two button columns go after the 14 data columns, at 14 and 15. With
            ' UseColumnTextForButtonValue, the button in every row shows the column's Text.
            Me.DataGridView1.Columns.Insert(14, ButtonCell)

            Dim ButtonCell2 As New DataGridViewButtonColumn
            ButtonCell2.HeaderText = "Detalle"
            ButtonCell2.Text = "DetalleValidacion"
            ButtonCell2.Name = "btnValidateDetail"
            ButtonCell2.UseColumnTextForButtonValue = True
            ButtonCell2.Width = 150
            Me.DataGridView1.Columns.Insert(15, ButtonCell2)


            ' Binding comes last, so the predefined columns take their values by DataPropertyName
            ' instead of being generated.
            DataGridView1.DataSource = dsBatches.Tables(0)
            MDIParent1.MDIMessage_lbl.Text = "..."

        End If
    End Sub

    ''' <summary>
    ''' Reacts only to the two button columns, and RowIndex &gt;= 0 rules out header clicks. Each
    ''' click creates a new form instance, so several validation or detail windows can be open at
    ''' once. ToString on a DBNull cell gives empty text, so a batch with no additional batch sends
    ''' empty text to the opened form.
    ''' </summary>
    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If e.ColumnIndex = DataGridView1.Columns("btnValidate").Index AndAlso e.RowIndex >= 0 Then
            Dim DispatchValidate As WarehousePickingValidation = New WarehousePickingValidation
            DispatchValidate.SearchBatchTxt.Text = DataGridView1.Rows(e.RowIndex).Cells("adittional_batch").Value.ToString()

            DispatchValidate.Show()
        ElseIf e.ColumnIndex = DataGridView1.Columns("btnValidateDetail").Index AndAlso e.RowIndex >= 0 Then
            Dim dps As WarehousePickingValidationDetail = New WarehousePickingValidationDetail
            ' The detail form gets both the Merchant batch and the additional batch, while the
            ' validation form above gets only the additional batch.
            dps.BatchMerchTxt.Text = DataGridView1.Rows(e.RowIndex).Cells("batch").Value.ToString()
            dps.BatchCWTxt.Text = DataGridView1.Rows(e.RowIndex).Cells("adittional_batch").Value.ToString()
            dps.Show()
        End If

    End Sub

    ''' <summary>
    ''' Applies the action chosen in ActionMerchantCB to each ticked row, after a yes/no
    ''' confirmation. Each case walks all rows and acts on those whose chk cell converts to True.
    ''' CBool of an empty cell gives False, so rows never ticked are skipped. Text matching no case
    ''' falls to Case Else and does nothing. The success message appears whether or not any row was
    ''' ticked.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Dim response As Integer
        Dim pickingSelect As String
        Dim Whname As String


        response = RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", MessageBoxButtons.YesNo, RadMessageIcon.Question)
        If response = DialogResult.No Then
            Exit Sub
        End If


        Select Case ActionMerchantCB.SelectedItem.Text
            Case "Imprimir"
                ' Each ticked batch is printed by its own call, one after another in grid order.
                For i As Integer = 0 To DataGridView1.Rows.Count - 1
                    If CBool(DataGridView1.Rows(i).Cells("chk").Value) Then
                        pickingSelect = CStr(DataGridView1.Rows(i).Cells("batch").Value)
                        Whname = CStr(DataGridView1.Rows(i).Cells("warehouse_name").Value)
                        _printPickingListNew(pickingSelect)
                    End If
                Next
                MsgBox("El proceso termino con exito", MsgBoxStyle.Information, "Aviso")

            Case "ImprimirRetail"

                For i As Integer = 0 To DataGridView1.Rows.Count - 1
                    If CBool(DataGridView1.Rows(i).Cells("chk").Value) Then
                        pickingSelect = CStr(DataGridView1.Rows(i).Cells("batch").Value)
                        _PrintPickingListRetail(pickingSelect)
                    End If
                Next
                MsgBox("El proceso termino con exito", MsgBoxStyle.Information, "Aviso")

            Case "Exportar"

                For i As Integer = 0 To DataGridView1.Rows.Count - 1
                    If CBool(DataGridView1.Rows(i).Cells("chk").Value) Then
                        pickingSelect = CStr(DataGridView1.Rows(i).Cells("batch").Value)
                        Whname = CStr(DataGridView1.Rows(i).Cells("warehouse_name").Value)
                        _PickingListExcel(pickingSelect)
                    End If
                Next
                MsgBox("El proceso termino con exito", MsgBoxStyle.Information, "Aviso")

            Case "ExportarDetalle"

                ' The ticked batches are joined into one comma-separated string for a single
                ' export call. For example, ticked batches A and B give "A,B,", which becomes
                ' "A,B" after the trailing comma is trimmed.
                Dim pickingsCsv As String = ""


                For i As Integer = 0 To DataGridView1.Rows.Count - 1
                    If CBool(DataGridView1.Rows(i).Cells("chk").Value) Then
                        pickingsCsv = pickingsCsv & DataGridView1.Rows(i).Cells("batch").Value & ","
                        Whname = CStr(DataGridView1.Rows(i).Cells("warehouse_name").Value)

                    End If
                Next


                ' With no ticked rows the export call is skipped, though the success message still
                ' shows.
                If pickingsCsv.Length > 0 Then
                    pickingsCsv = pickingsCsv.Substring(0, pickingsCsv.Length - 1)

                    _PickingListDetailCSV(pickingsCsv)
                End If

                MsgBox("El proceso termino con exito", MsgBoxStyle.Information, "Aviso")

            Case "Asignar Batch Adicional"


                Dim batchA As String = ""
                ' InputBox returns empty text when cancelled, so cancelling lands in the same
                ' blank check as typing nothing, and no batch is updated.
                batchA = InputBox("Introduce el Batch Adicional")

                If batchA.Trim() = "" Then
                    MsgBox("Debe introducir el Batch Adicional")
                Else
                    ' The same additional batch value is written to every ticked batch.
                    For i As Integer = 0 To DataGridView1.Rows.Count - 1
                        If CBool(DataGridView1.Rows(i).Cells("chk").Value) Then
                            pickingSelect = CStr(DataGridView1.Rows(i).Cells("batch").Value)
                            Whname = CStr(DataGridView1.Rows(i).Cells("warehouse_name").Value)
                            _updBatchAdicional(pickingSelect, batchA)
                        End If
                    Next
                    MsgBox("El proceso termino con exito", MsgBoxStyle.Information, "Aviso")
                End If

            Case Else

        End Select


    End Sub

    ''' <summary>
    ''' Only double-clicks in column 1 open the detail; after the checkbox insert, that is the batch
    ''' column. Values are read from CurrentRow, and a missing additional batch is sent as "0".
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.ColumnIndex = 1 Then
            Dim merchBatch As String = CStr(DataGridView1.CurrentRow.Cells("batch").Value)

            Dim auxBatch As String
            Dim warehouse_id As Integer = CInt(DataGridView1.CurrentRow.Cells("warehouse_id").Value)

            If IsNothing(DataGridView1.CurrentRow.Cells("adittional_batch").Value) _
                Or IsDBNull(DataGridView1.CurrentRow.Cells("adittional_batch").Value) Then
                auxBatch = "0"
            Else
                auxBatch = CStr(DataGridView1.CurrentRow.Cells("adittional_batch").Value)
            End If

            ' WarehousePickingDetail is used through its default form instance. Each double-click
            ' therefore refills and reshows the same window instead of opening a new one, and that
            ' window becomes a child of this form's MDI parent.
            WarehousePickingDetail.MerchBatchTxt.Text = merchBatch
            WarehousePickingDetail.AdditionalBatchTxt.Text = auxBatch
            WarehousePickingDetail.MdiParent = Me.MdiParent
            WarehousePickingDetail.Show()

        End If
    End Sub
End Class
