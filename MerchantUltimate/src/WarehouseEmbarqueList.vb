''' <summary>
''' The shipment batches (manifests) scanned in WarehouseEmbarque, one row per batch of
''' shipment_manifest, with the export of the ticked rows and the reprint of a batch's manifest.
''' </summary>
Public Class WarehouseEmbarqueList

    ''' <summary>
    ''' Lists shipment batches from shipment_manifest, one row per batch, filtered by carrier,
    ''' warehouse, a batch or tracking number, and creation date. Load fills both filter combo
    ''' boxes, and each has a 0 entry that means no filter. _Search, run from Button3, rebuilds the
    ''' grid and puts an unbound check column in front. The export writes only the ticked rows to a
    ''' ';' separated file. A double-click on a batch cell reprints that batch's manifest through
    ''' _printManifest and ModelWarehouse._printShipmentManifest. _Search reads SelectedValue of
    ''' both combo boxes, so Load must fill them first.
    ''' </summary>
    Private Sub WarehouseEmbarqueList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim sqlCmd As New MySqlConnector.MySqlCommand
        ' The UNION puts a carrier_id 0 row first, and _Search skips the carrier filter for 0, so
        ' index 0 means all carriers.
        sqlCmd.CommandText = "SELECT 0 AS carrier_id, '--Todos--' AS carrier_name UNION SELECT carrier_id, carrier_name FROM carrier WHERE active = 1;"
        With CarrierListCB
            .DataSource = ModelMain._GetDataSet(sqlCmd, "ds_carrier_list").Tables(0)
            .DisplayMember = "carrier_name"
            .ValueMember = "carrier_id"
            .SelectedIndex = 0
        End With

        ' A user whose warehouse_id is 0 gets every active warehouse of type 1 plus the 0 entry.
        ' Any other user gets only their own warehouse, which then sits at index 0, so _Search
        ' always filters by it.
        If ModelUser.ds_userinfo.Tables(0).Rows(0)("warehouse_id") = 0 Then
            sqlCmd.CommandText = "SELECT 0 AS 'warehouse_id', '--Todos--' AS 'reference' UNION select warehouse_id, reference from warehouse where warehouse_type_id = 1 and active = 1;"
        Else
            sqlCmd.CommandText = "select warehouse_id, reference from warehouse where warehouse_id = @warehouse_id;"
            ' The same command is reused; the carrier query added no parameters, so this is its
            ' only one.
            sqlCmd.Parameters.AddWithValue("@warehouse_id", ModelUser.ds_userinfo.Tables(0).Rows(0)("warehouse_id"))
        End If
        With WarehouseIdCB
            .DataSource = ModelMain._GetDataSet(sqlCmd, "ds_warehouse_list").Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "warehouse_id"
            .SelectedIndex = 0
        End With

        DateTimePicker1.Value = Date.Now
        ' With these defaults one day apart, a checked date filter goes through the half-open
        ' range and covers today only.
        DateTimePicker2.Value = Date.Now.AddDays(1)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _Search()
    End Sub

    Public Sub _Search()
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim inicio As String = String.Format("{0:yyyy-MM-dd}", DateTimePicker1.Value)
        Dim final As String = String.Format("{0:yyyy-MM-dd}", DateTimePicker2.Value)

        ' Setting DataSource to Nothing does not remove the manually inserted check column, so
        ' both clears are needed; otherwise every search would add another check column.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        cmd.CommandText = "SELECT
                                sm.batch,
                                c.carrier_name,
                                w.reference AS warehouse,
                                COUNT(*) AS guias,
                                u.user_name,
                                MIN(sm.date_created) AS date_created,
                                MAX(sm.date_printed) AS date_printed,
                                MAX(sm.operator_name) AS operator_name,
                                MAX(sm.placas_unidad) AS placas_unidad
                            FROM shipment_manifest AS sm
                            INNER JOIN carrier AS c ON c.carrier_id = sm.carrier_id
                            INNER JOIN warehouse AS w ON w.warehouse_id = sm.warehouse_id
                            LEFT JOIN `user` AS u ON u.user_id = sm.user_id
                            WHERE 1=1"

        ' A term of four or more characters is a batch or a tracking number of the batch.
        If Len(SearchTxt.Text.Trim) > 3 Then
            ' The subquery turns a tracking number into its batch, so either kind of term brings
            ' back the whole batch with all its labels counted.
            cmd.CommandText += " AND (sm.batch = @search OR sm.batch IN (SELECT x.batch FROM shipment_manifest AS x WHERE x.tracking_number = @search))"
            cmd.Parameters.AddWithValue("@search", SearchTxt.Text.Trim)
        End If
        If CInt(CarrierListCB.SelectedValue) <> 0 Then
            cmd.CommandText += " AND sm.carrier_id = @carrier_id"
            cmd.Parameters.AddWithValue("@carrier_id", CarrierListCB.SelectedValue)
        End If
        If CInt(WarehouseIdCB.SelectedValue) <> 0 Then
            cmd.CommandText += " AND sm.warehouse_id = @warehouse_id"
            cmd.Parameters.AddWithValue("@warehouse_id", WarehouseIdCB.SelectedValue)
        End If

        ' Same date rule as the other lists: one day, a half-open range, or the last two months.
        If chb_FilterByDate.Checked Then
            ' Both dates are yyyy-MM-dd strings, so comparing them as strings orders them as
            ' dates.
            If inicio > final Then
                MsgBox("La fecha final debe ser posterior a la inicial.")
                Exit Sub
            End If
            If inicio = final Then
                cmd.CommandText += " AND DATE(sm.date_created) = @inicio"
            Else
                ' The end date is excluded: picking day D and day D+2 lists batches created on D
                ' and D+1.
                cmd.CommandText += " AND sm.date_created >= @inicio AND sm.date_created < @final"
            End If
            ' Both parameters are added in either branch; the one-day query does not use @final.
            cmd.Parameters.AddWithValue("@inicio", inicio)
            cmd.Parameters.AddWithValue("@final", final)
        Else
            cmd.CommandText += " AND sm.date_created >= DATE_SUB(CURDATE(), INTERVAL 2 MONTH)"
        End If
        ' guias counts the batch's manifest rows, date_created is its first creation and
        ' date_printed its latest print; the ORDER BY sorts on the MIN alias.
        cmd.CommandText += " GROUP BY sm.batch, c.carrier_name, w.reference ORDER BY date_created DESC"

        Dim ds As DataSet = ModelMain._GetDataSet(cmd, "ds_embarques")
        Dim rows As Integer = ds.Tables(0).Rows.Count
        ' With no results, the grid stays empty from the clearing above, and the method leaves
        ' before the check column is added.
        If rows <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Exit Sub
        End If

        GroupBox2.Text = "Resultado: " & rows & " registros"
        DataGridView1.DataSource = ds.Tables(0)
        Dim chk As New DataGridViewCheckBoxColumn
        chk.HeaderText = ""
        chk.Width = 25
        chk.Name = "chk"
        ' The check column goes at index 0 and every bound column after it is made read-only, so
        ' the tick is the only editable cell.
        DataGridView1.Columns.Insert(0, chk)
        For i As Integer = 1 To DataGridView1.Columns.Count - 1
            DataGridView1.Columns(i).ReadOnly = True
        Next
        ' These names are the aliases of the SELECT above, so renaming one there breaks the lookup
        ' here.
        DataGridView1.Columns("batch").HeaderText = "Batch"
        DataGridView1.Columns("carrier_name").HeaderText = "Paqueteria"
        DataGridView1.Columns("warehouse").HeaderText = "Almacen"
        DataGridView1.Columns("guias").HeaderText = "#Guias"
        DataGridView1.Columns("user_name").HeaderText = "Usuario"
        DataGridView1.Columns("date_created").HeaderText = "FechaCreacion"
        DataGridView1.Columns("date_printed").HeaderText = "FechaCierre"
        DataGridView1.Columns("operator_name").HeaderText = "Operador"
        DataGridView1.Columns("placas_unidad").HeaderText = "Placas"
    End Sub

    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        For y As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(y).Cells("chk").Value = True
        Next y
    End Sub

    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        For y As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(y).Cells("chk").Value = False
        Next y
    End Sub

    ' Ticked rows, ';' separated, as the other lists export.
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim strDate As DateTime = DateTime.Now
        ' Fixed export folder, created on the first export.
        Dim dir As String = "C:\MerchantExport"
        If Not System.IO.Directory.Exists(dir) Then
            System.IO.Directory.CreateDirectory(dir)
        End If

        ' n is the last column index, and the columns include the check column at 0. Each line
        ' therefore starts with its tick, and the header line starts with 'chk'.
        Dim n As Integer = DataGridView1.Columns.Count - 1
        ' The name carries the time to the second, which keeps successive exports apart.
        Using objStreamWriter As System.IO.StreamWriter = System.IO.File.CreateText(dir & "\embarques_" & strDate.ToString("yyyyMMddHHmmss") & ".txt")
            Dim s_row As String = ""
            For i As Integer = 0 To n
                ' The header uses the column names, not the Spanish header texts, with ';'
                ' stripped so the separator stays unambiguous.
                s_row += Replace(DataGridView1.Columns(i).Name, ";", "") & IIf(i < n, ";", "")
            Next
            objStreamWriter.WriteLine(s_row)
            For x As Integer = 0 To DataGridView1.Rows.Count - 1
                ' A check cell never touched holds Nothing, and CBool turns that into False, so
                ' only ticked rows are written.
                If CBool(DataGridView1.Rows(x).Cells("chk").Value) Then
                    s_row = ""
                    For y As Integer = 0 To n
                        Dim value As Object = DataGridView1.Rows(x).Cells(y).Value
                        ' Null values become 'NA' and any ';' inside a value is removed, so every
                        ' line keeps n+1 fields.
                        s_row += Replace(If(IsDBNull(value) Or IsNothing(value), "NA", value.ToString), ";", "") & IIf(y < n, ";", "")
                    Next
                    objStreamWriter.WriteLine(s_row)
                End If
            Next
        End Using

        MsgBox("Se exporto correctamente", MsgBoxStyle.Information, "Aviso")
        ' Opens the export folder in the Windows shell.
        Process.Start(dir)
    End Sub

    ' A double-click on the batch prints its manifest again.
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' RowIndex below 0 is the header row; only a double-click on the batch cell reprints.
        If e.RowIndex < 0 OrElse DataGridView1.Columns(e.ColumnIndex).Name <> "batch" Then Exit Sub
        Dim batch As String = DataGridView1.Rows(e.RowIndex).Cells("batch").Value.ToString
        If MsgBox("¿Reimprimir el manifiesto del batch " & batch & "?", MsgBoxStyle.YesNo, "Aviso") <> MsgBoxResult.Yes Then Exit Sub
        ' The carrier name is taken from the grid row, not from the query in _printManifest.
        _printManifest(batch, DataGridView1.Rows(e.RowIndex).Cells("carrier_name").Value.ToString)
    End Sub

    ''' <summary>
    ''' Loads every manifest row of the batch with its carrier, warehouse and user, then passes the
    ''' set to ModelWarehouse._printShipmentManifest along with the carrier name and batch.
    ''' </summary>
    Sub _printManifest(batch As String, carrier_name As String)
        Dim cmd As New MySqlConnector.MySqlCommand
        ' The columns WarehouseEmbarque prints when it closes a batch.
        cmd.CommandText = "SELECT
            a.tracking_number,
            a.carrier_id,
            b.carrier_name,
            a.batch,
            c.reference,
            d.user_name,
            a.date_created,
            a.date_printed
            FROM
            shipment_manifest AS a
            INNER JOIN carrier AS b ON a.carrier_id = b.carrier_id
            INNER JOIN warehouse AS c ON a.warehouse_id = c.warehouse_id
            INNER JOIN `user` AS d ON a.user_id = d.user_id WHERE a.batch = @batch;"
        ' Because of the INNER JOIN on user, only rows with a matching user reach the print.
        cmd.Parameters.AddWithValue("@batch", batch)
        ModelWarehouse._printShipmentManifest(carrier_name, batch, ModelMain._GetDataSet(cmd, "batch_ds"))
    End Sub
End Class
