' Lists shipping plans from MySQL in a grid and lets the user open or cancel them. Button1 runs
' _Search, which builds one query joining each plan header with per-plan detail totals, status,
' source and destination locations, user and received quantities, then defines fixed grid columns
' and binds the result table. The grid event handlers read bound cells by position: column 1 opens
' the detail form, and columns 17 and 18 (the date-change flag and the new appointment date) drive
' the colouring and tooltip on column 8. Button2 cancels every checked row, so it relies on the
' checkbox column that _Search adds.
Imports MerchantBLLWinForm
Imports MySqlConnector
Public Class WarehouseShippingPlanList

    Private Sub WarehouseShippingPlanList_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' The search runs only on this click; loading the form leaves the grid empty.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        _Search()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch on every call: it clears it, queries, and returns early on an
    ''' empty result; otherwise it defines the columns and binds the table last.
    ''' </summary>
    Private Sub _Search()
        'Crear los parametros para enviar y buscar movimientos a la funcion en la clase
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        Dim search As String = SearchTxt.Text
        Dim cmd As New MySqlCommand

        ' Because the detail totals, status, both locations and the user are INNER JOINs, a plan
        ' with no detail rows or no matching status, location or user is left out. Received and
        ' in-case sums come from a LEFT JOIN and become 0 when the shipment has no items.
        ' fulfillment_status takes the first matching inbound shipment status only when
        ' workflow_id is set, and otherwise "---". The trailing WHERE 1=1 lets optional filters
        ' start with AND.
        cmd.CommandText = "SELECT
	                            sph.shipping_plan_id,
	                            sph.shipment_id,
	                            CONCAT(lis.reference,'/',lis.location_name)  as 'source_location_reference',
	                            CONCAT(lid.reference,'/',lid.location_name)  as 'destination_location_reference',
	                            gspd.count_items,
	                            gspd.qty_shipped,
	                            IFNULL(items.quantity_received,0) as 'quantity_received',
	                            IFNULL(items.quantity_in_case,0) as 'quantity_in_case',
	                            sph.date_created, 
	                            sph.date_appointment,
	                            sph.date_load,
	                            sph.transport_name,
	                            sph.destination_final,
	                            sps.status_name,
	                            CASE WHEN sph.workflow_id IS NOT NULL THEN
		                            (SELECT x1.`status` FROM m_amazon_inbound_shipments as x1 WHERE x1.shipment_id = sph.shipment_id LIMIT 1)
	                            ELSE
		                            '---'
	                            END as 'fulfillment_status',
	                            u.user_fullname,
	                            sph.external_reference,
	                            CASE WHEN DATEDIFF(sph.date_appointment, sph.date_appointment_change) <0 THEN 
	                            'Changed'
	                            ELSE	
	                            'Ok'
	                            END AS 'flag_date_change',
	                            DATEDIFF(sph.date_appointment, sph.date_appointment_change) as 'day_diff',
	                            sph.date_appointment_change
                            FROM
	                            shipping_plan_header AS sph
                            INNER JOIN (
	                            SELECT 
	                            x.shipping_plan_id,
	                            COUNT(x.product_id) as 'count_items',
	                            SUM(x.quantity_shipped) as 'qty_shipped'
	                            FROM shipping_plan_detail as x 
	                            GROUP BY shipping_plan_id
                            ) as gspd on gspd.shipping_plan_id = sph.shipping_plan_id
                            INNER JOIN shipping_plan_status as sps on sps.shipping_plan_status_id = sph.shipping_plan_status_id
                            INNER JOIN mu_v_locationinfo as lid on lid.location_id = sph.destination_location_id
                            INNER JOIN mu_v_locationinfo as lis on lis.location_id = sph.source_location_id
                            INNER JOIN `user` as u on u.user_id = sph.user_id
                            LEFT JOIN (
	                            SELECT 
	                            x.shipment_id,
	                            SUM(x.quantity_received) as 'quantity_received',
	                            SUM(x.quantity_in_case) as 'quantity_in_case'

                            FROM m_amazon_shipmentitems as x
                            GROUP BY x.shipment_id
                            ) as items on items.shipment_id = sph.shipment_id WHERE 1=1 "

        ' Holds the comma-separated placeholder names, for example "@sid0,@sid1" for two search
        ' terms.
        Dim idPlaceholders As String = ""

        ' Text of 3 characters or fewer, including an empty box, adds no filter, so every plan is
        ' listed. For "A1, B2" (6 characters) the parts "A1" and "B2" are trimmed and bound as
        ' @sid0 and @sid1.
        If Len(search) > 3 Then
            Dim searchParts() As String = search.Split(","c)
            For p = 0 To searchParts.Length - 1
                If p > 0 Then idPlaceholders &= ","
                idPlaceholders &= "@sid" & p
                cmd.Parameters.AddWithValue("@sid" & p, searchParts(p).Trim())
            Next
            ' The same placeholder list appears in both IN lists, so each @sidN parameter is bound
            ' once and used twice.
            cmd.CommandText += " AND (sph.shipment_id IN (" & idPlaceholders & ")) "
            cmd.CommandText += " OR (sph.shipment_id IN (" & idPlaceholders & ")) "
        End If

        ' Newest plans come first.
        cmd.CommandText += " ORDER BY sph.date_created DESC"

        ' Only the first table of the returned DataSet is used below.
        Dim ds As DataSet = ModelMain._GetDataSet(cmd, "ds_list")
        Dim count As Integer = ds.Tables(0).Rows.Count
        ' An empty result returns before any column is defined, so the grid stays cleared from the
        ' start of the method.
        If count <= 0 Then
            GroupBox2.Text = "Resultados: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Return
        End If

        GroupBox2.Text = "Resultado: " & count & " registros"

        ' With auto-generation off, only the columns mapped below are shown; day_diff and
        ' date_load are in the result but get no column.
        DataGridView1.AutoGenerateColumns = False
        ' This creates 18 text columns; inserting the checkbox at position 0 next gives 19
        ' columns, numbered 0 to 18, which the indexes below and in the event handlers assume.
        DataGridView1.ColumnCount = 18

        'Definir columnas
        Dim chk As New DataGridViewCheckBoxColumn
        chk.HeaderText = ""
        chk.Width = 25
        chk.Name = "chk"

        ' Insert puts the checkbox before the 18 columns, so the first data column moves to index
        ' 1.
        DataGridView1.Columns.Insert(0, chk)

        DataGridView1.Columns(1).Name = "shipping_plan_id"
        DataGridView1.Columns(1).HeaderText = "#PlanID"
        DataGridView1.Columns(1).DataPropertyName = "shipping_plan_id"
        DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(1).ReadOnly = True
        DataGridView1.Columns(1).Visible = True

        DataGridView1.Columns(2).Name = "shipment_id"
        DataGridView1.Columns(2).HeaderText = "IDCita"
        DataGridView1.Columns(2).DataPropertyName = "shipment_id"
        DataGridView1.Columns(2).ReadOnly = True
        DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

        DataGridView1.Columns(3).Name = "source_location_reference"
        DataGridView1.Columns(3).HeaderText = "AlmacenSalida"
        DataGridView1.Columns(3).DataPropertyName = "source_location_reference"
        DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(3).ReadOnly = True

        DataGridView1.Columns(4).Name = "destination_location_reference"
        DataGridView1.Columns(4).HeaderText = "AlmacenDestino"
        DataGridView1.Columns(4).DataPropertyName = "destination_location_reference"
        DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(4).ReadOnly = True

        DataGridView1.Columns(5).Name = "count_items"
        DataGridView1.Columns(5).HeaderText = "Items"
        DataGridView1.Columns(5).DataPropertyName = "count_items"
        DataGridView1.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(5).ReadOnly = True

        DataGridView1.Columns(6).Name = "qty_shipped"
        DataGridView1.Columns(6).HeaderText = "TotalPiezas"
        DataGridView1.Columns(6).DataPropertyName = "qty_shipped"
        DataGridView1.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(6).ReadOnly = True
        DataGridView1.Columns(6).Visible = True

        DataGridView1.Columns(7).Name = "quantity_received"
        DataGridView1.Columns(7).HeaderText = "Recibidas"
        DataGridView1.Columns(7).DataPropertyName = "quantity_received"
        DataGridView1.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(7).ReadOnly = True
        DataGridView1.Columns(7).Visible = True

        DataGridView1.Columns(8).Name = "quantity_in_case"
        DataGridView1.Columns(8).HeaderText = "EnRevision"
        DataGridView1.Columns(8).DataPropertyName = "quantity_in_case"
        DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(8).ReadOnly = True
        DataGridView1.Columns(8).Visible = True

        DataGridView1.Columns(9).Name = "date_created"
        DataGridView1.Columns(9).HeaderText = "FechaCreacion"
        DataGridView1.Columns(9).DataPropertyName = "date_created"
        DataGridView1.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(9).ReadOnly = True

        DataGridView1.Columns(10).Name = "date_appointment"
        DataGridView1.Columns(10).HeaderText = "FechaCita"
        DataGridView1.Columns(10).DataPropertyName = "date_appointment"
        DataGridView1.Columns(10).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(10).ReadOnly = True

        DataGridView1.Columns(11).Name = "transport_name"
        DataGridView1.Columns(11).HeaderText = "LineaTransporte"
        DataGridView1.Columns(11).DataPropertyName = "transport_name"
        DataGridView1.Columns(11).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(11).ReadOnly = True

        DataGridView1.Columns(12).Name = "destination_final"
        DataGridView1.Columns(12).HeaderText = "DestinoFinal"
        DataGridView1.Columns(12).DataPropertyName = "destination_final"
        DataGridView1.Columns(12).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(12).ReadOnly = True

        DataGridView1.Columns(13).Name = "status_name"
        DataGridView1.Columns(13).HeaderText = "Estatus"
        DataGridView1.Columns(13).DataPropertyName = "status_name"
        DataGridView1.Columns(13).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(13).ReadOnly = True

        DataGridView1.Columns(14).Name = "fulfillment_status"
        DataGridView1.Columns(14).HeaderText = "FulfillmentStatus"
        DataGridView1.Columns(14).DataPropertyName = "fulfillment_status"
        DataGridView1.Columns(14).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(14).ReadOnly = True

        DataGridView1.Columns(15).Name = "external_reference"
        DataGridView1.Columns(15).HeaderText = "ReferenciaExterna"
        DataGridView1.Columns(15).DataPropertyName = "external_reference"
        DataGridView1.Columns(15).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(15).ReadOnly = True

        DataGridView1.Columns(16).Name = "user_fullname"
        DataGridView1.Columns(16).HeaderText = "Usuario"
        DataGridView1.Columns(16).DataPropertyName = "user_fullname"
        DataGridView1.Columns(16).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(16).ReadOnly = True

        ' The query sets "Changed" when DATEDIFF(date_appointment, date_appointment_change) is
        ' negative. An appointment two days before the change date gives -2, which is "Changed". A
        ' null change date makes DATEDIFF null, so the comparison fails and the value is "Ok".
        DataGridView1.Columns(17).Name = "flag_date_change"
        DataGridView1.Columns(17).HeaderText = "EstatusFechaCita"
        DataGridView1.Columns(17).DataPropertyName = "flag_date_change"
        DataGridView1.Columns(17).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(17).ReadOnly = True

        ' This column is hidden, but its value is still bound and is read by the tooltip handler
        ' through index 18.
        DataGridView1.Columns(18).Name = "date_appointment_change"
        DataGridView1.Columns(18).HeaderText = "NevaFechaCita"
        DataGridView1.Columns(18).DataPropertyName = "date_appointment_change"
        DataGridView1.Columns(18).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(18).ReadOnly = True
        DataGridView1.Columns(18).Visible = False
        ' Binding happens after every column has a DataPropertyName, so each cell is filled from
        ' the matching result field.
        DataGridView1.DataSource = ds.Tables(0)

    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Only a double-click on the #PlanID column opens the detail.
        If e.ColumnIndex = 1 Then
            ' The id is read from the current row, which the grid sets on click, not from
            ' e.RowIndex.
            Dim id As Integer = CInt(DataGridView1.CurrentRow.Cells("shipping_plan_id").Value)
            ' The default instance of the detail form receives the id through its label, and is
            ' then shown inside the same MDI parent as this list.
            WarehouseShippingPlanDetail.ShippingPlanIDLbl.Text = id
            WarehouseShippingPlanDetail.MdiParent = Me.MdiParent
            WarehouseShippingPlanDetail.Show()
        End If
    End Sub

    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        ' Column 8 (EnRevision) is coloured by the date-change flag of its row: red with white
        ' text when the flag is "Changed", and white with black text otherwise.
        If e.ColumnIndex = 8 Then
            Dim row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
            ' Index 17 is flag_date_change, counted with the checkbox column at 0.
            Dim valor1 As String = row.Cells(17).Value.ToString()

            If valor1 = "Changed" Then
                ' Aplica el formato que necesitas aquí
                e.CellStyle.BackColor = Color.Red
                e.CellStyle.ForeColor = Color.White
            Else
                e.CellStyle.BackColor = Color.White
                e.CellStyle.ForeColor = Color.Black
            End If
        End If
    End Sub

    Private Sub DataGridView1_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellMouseEnter
        ' RowIndex >= 0 skips the header row, which has no bound values.
        If e.ColumnIndex = 8 AndAlso e.RowIndex >= 0 Then
            Dim status As String = DataGridView1.Rows(e.RowIndex).Cells(17).Value.ToString()
            If status = "Changed" Then
                ' Index 18 is the hidden date_appointment_change column.
                Dim newDate As String = DataGridView1.Rows(e.RowIndex).Cells(18).Value.ToString()
                Dim cellRect As Rectangle = DataGridView1.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False)
                ' Converting to screen coordinates and back to grid coordinates returns the cell's
                ' own corner, so the tooltip X is the cell's middle and Y is 120 pixels below its
                ' bottom edge.
                Dim tooltipPosition As Point = DataGridView1.PointToScreen(New Point(cellRect.X, cellRect.Y))
                Const displayMilliseconds As Integer = 2000
                ' The tip is positioned relative to the form (Me) and disappears after 2000 ms.
                ToolTip1.Show("Nueva Fecha de Cita: " & newDate, Me, DataGridView1.PointToClient(tooltipPosition).X + (cellRect.Width / 2), DataGridView1.PointToClient(tooltipPosition).Y + cellRect.Height + 120, displayMilliseconds)
            Else
                ' Any other cell clears the grid's static tooltip text.
                ToolTip1.SetToolTip(DataGridView1, "")
            End If
        Else
            ToolTip1.SetToolTip(DataGridView1, "")
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Only the "Cancelar" action does anything, and only after a Yes to the confirmation.
        Dim selItem As String = ActionCB.SelectedItem
        If selItem = "Cancelar" Then
            If MsgBox("¿Esta seguro que desea cancelar este plan de envio?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                'Continuar con la cancelacion del plan
                Dim plan As Integer
                Dim cmd As New MySqlCommand
                ' Every row is scanned. A checkbox cell the user never touched holds Nothing,
                ' which CBool turns into False, so that row is skipped.
                For i = 0 To DataGridView1.Rows.Count - 1
                    If CBool(DataGridView1.Rows(i).Cells("chk").Value) = True Then
                        plan = CInt(DataGridView1.Rows(i).Cells("shipping_plan_id").Value)
                        ' Each checked plan gets its own UPDATE that sets status id 7. The single
                        ' command object is reused, and only its text changes per row. The grid is
                        ' not searched again here, so the status column keeps its old text until
                        ' the next search.
                        cmd.CommandText = "UPDATE shipping_plan_header SET shipping_plan_status_id = 7 WHERE shipping_plan_id = '" & plan & "';"
                        ModelMain._InsertUpdateData(cmd)
                    End If
                Next
            End If
        End If
    End Sub
End Class
