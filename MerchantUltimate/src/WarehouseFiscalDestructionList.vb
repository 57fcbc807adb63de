' A Windows Forms screen that lists fiscal destruction records from MySQL, filters them, exports
' the pallet lines of chosen records and opens one record in a detail form. Load fills the action
' combo and the status list, then sets a default date range. The search button builds a SELECT
' from the search text, the selected statuses and the dates, runs it through _GetDataSet and lays
' out the grid with a leading checkbox column. Export and double click both read cells from that
' grid by column name, so they depend on a search having run first.
Imports MerchantUltimate.ModelMain
Imports MySqlConnector

Public Class WarehouseFiscalDestructionList

    Private Sub WarehouseFiscalDestructionList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim myCommand As New MySqlCommand
        Dim myCommandStatus As New MySqlCommand
        Dim myDataSetActionCB As DataSet
        Dim myDataSetDFStatus As DataSet

        ' The action combo is bound to the stored procedure's rows; its text comes from
        ' status_name and its value from id_status_df.
        myCommand.CommandText = "CALL SP_SelectEstatusDF();"
        myDataSetActionCB = _GetDataSet(myCommand, "ds_actions")

        With ActionCB
            .DataSource = myDataSetActionCB.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "id_status_df"
            .SelectedIndex = 0
        End With

        ' The extra row with id 0 is the "all statuses" choice. _Search skips the status filter
        ' only when this row is the sole selection.
        myCommandStatus.CommandText = "SELECT 0 as id_status_df, '--Todos--' as status_name UNION
                            SELECT
	                            id_status_df,
	                            status_name
                            FROM
	                            destruccion_fiscal_status;"

        myDataSetDFStatus = _GetDataSet(myCommandStatus, "ds_df_status")

        With DFStatusLB
            .DataSource = myDataSetDFStatus.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "id_status_df"
            .SelectedIndex = 0
        End With

        ' The default range is today to tomorrow. _Search uses an exclusive upper bound, so this
        ' range covers exactly today's records.
        DateTimePicker1.Value = DateTime.Now.AddDays(0)
        DateTimePicker2.Value = DateTime.Now.AddDays(1)

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        _Search()
    End Sub


    Private Sub _Search()
        Dim FDesde, FHasta As String
        Dim dtFDesde As Date
        Dim dtFHasta As Date
        Dim InClause As String
        Dim FindDF As String
        FindDF = SearchTxt.Text
        InClause = ""
        Dim MyGoSearch As MySqlCommand
        Dim myDataSet As DataSet
        Dim Registros As Integer
        Dim ListFiltered As String
        dtFDesde = Convert.ToDateTime(DateTimePicker1.Text)
        dtFHasta = Convert.ToDateTime(DateTimePicker2.Text)

        ' The yyyy-MM-dd form makes plain string comparison follow date order, which the FDesde >
        ' FHasta check below relies on.
        FDesde = String.Format("{0:yyyy-MM-dd}", dtFDesde)
        FHasta = String.Format("{0:yyyy-MM-dd}", dtFHasta)

        ' Each selected item is a bound row whose first column is id_status_df. Selecting ids 1
        ' and 3 builds "1,3,".
        For Each row In DFStatusLB.SelectedItems
            InClause = InClause + (row.Row.ItemArray(0) & ",")
        Next


        ' This drops the trailing comma, so "1,3," becomes "1,3". With no status selected it stays
        ' empty and, as with --Todos--, no status filter is added.
        If InClause.Length > 0 Then InClause = InClause.Substring(0, InClause.Length - 1)
        MyGoSearch = New MySqlCommand
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        MyGoSearch.CommandText = "SELECT
	                            dfh.id_df,
                                dfh.status_id,
	                            dfs.status_name,
	                            dfh.referencia_interna,
	                            dfh.referencia_externa,
	                            dfh.fecha_creacion,
	                            u.user_name,
	                            dfh.date_adjusted,
	                            (
	                            SELECT
		                            COUNT( id_df ) 
	                            FROM
		                            destruccion_fiscal_detail dfd 
	                            WHERE
		                            dfd.id_df = dfh.id_df 
	                            ) AS 'Pallets' 
                            FROM
	                            destruccion_fiscal_header dfh
	                            LEFT JOIN `user` u ON dfh.user_id = u.user_id
	                            LEFT JOIN destruccion_fiscal_status dfs ON dfh.status_id = dfs.id_status_df
                            WHERE 1=1 "

        ' Search text shorter than 5 characters is ignored. Longer text is split on commas, and
        ' each piece becomes its own @id_dfN parameter for the id match. The whole text also goes
        ' into one LIKE pattern for both references. "12345,67890" gives id IN (@id_df0,@id_df1)
        ' or a reference containing "12345,67890".
        If Len(FindDF) >= 5 Then
            Dim IdValues As String() = FindDF.Split(","c)
            ListFiltered = ""
            For i As Integer = 0 To IdValues.Length - 1
                If i > 0 Then ListFiltered = ListFiltered & ","
                ListFiltered = ListFiltered & "@id_df" & i
                MyGoSearch.Parameters.AddWithValue("@id_df" & i, IdValues(i))
            Next
            MyGoSearch.Parameters.AddWithValue("@find", "%" & FindDF & "%")
            MyGoSearch.CommandText = MyGoSearch.CommandText & " AND (dfh.id_df IN (" & ListFiltered & ") OR dfh.referencia_interna like @find OR dfh.referencia_externa like @find)"
        End If

        If (InClause <> "0" And InClause <> "") Then
            MyGoSearch.CommandText = MyGoSearch.CommandText & " AND (dfh.status_id in (" & InClause & "))"
        End If

        ' On an inverted range, both pickers are reset to today and the search stops. The grid was
        ' already cleared above, so it stays empty.
        If chb_FilterByDate.Checked Then
            If FDesde > FHasta Then
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                MsgBox("La fecha final debe ser posterior a la inicial.")
                Exit Sub
            End If
        Else
            ' "0" is a marker meaning no date filter, which the next check recognises.
            FDesde = "0"
            FHasta = "0"
        End If

        If FDesde <> "0" And FHasta <> "0" Then
            ' Equal dates match the whole day by text pattern on fecha_creacion. Different dates
            ' form a half-open range: from the 10th to the 12th returns the 10th and 11th but not
            ' the 12th.
            If FDesde = FHasta Then
                MyGoSearch.CommandText = MyGoSearch.CommandText & " AND (dfh.fecha_creacion like '%" & FDesde & "%')"
            Else
                MyGoSearch.CommandText = MyGoSearch.CommandText & " AND (dfh.fecha_creacion >= '" & FDesde & "' AND dfh.fecha_creacion < '" & FHasta & "')"
            End If
        Else
            ' With the date filter off, only records created in the last two months from the
            ' current date are returned.
            MyGoSearch.CommandText = MyGoSearch.CommandText & " AND (dfh.fecha_creacion >= (DATE_SUB(CURDATE(), INTERVAL 2 MONTH)))"
        End If

        MyGoSearch.CommandText = MyGoSearch.CommandText & " ORDER BY dfh.fecha_creacion DESC"

        myDataSet = _GetDataSet(MyGoSearch, "ds_orderlist")
        Registros = myDataSet.Tables(0).Rows.Count

        If Registros <= 0 Then
            GroupBox2.Text = "Resultados: 0"
            MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
        Else
            GroupBox2.Text = "Resultado: " + CStr(Registros) + " registros"

            ' ColumnCount = 9 creates text columns 0 to 8. Inserting the checkbox at 0 shifts them
            ' to 1 to 9, which is why the mapping below uses indexes 1 through 9. Turning off auto
            ' generation keeps the extra query fields from adding columns of their own.
            DataGridView1.AutoGenerateColumns = False
            DataGridView1.ColumnCount = 9

            Dim SelectChk As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn()
            SelectChk.HeaderText = ""
            SelectChk.Width = 25
            ' Button2_Click finds ticked rows by this "chk" name.
            SelectChk.Name = "chk"
            DataGridView1.Columns.Insert(0, SelectChk)

            DataGridView1.Columns(1).Name = "id_df"
            DataGridView1.Columns(1).HeaderText = "#IDDf"
            DataGridView1.Columns(1).DataPropertyName = "id_df"
            DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(1).Visible = True

            DataGridView1.Columns(2).Name = "status_name"
            DataGridView1.Columns(2).HeaderText = "Estatus"
            DataGridView1.Columns(2).DataPropertyName = "status_name"
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

            DataGridView1.Columns(3).Name = "referencia_interna"
            DataGridView1.Columns(3).HeaderText = "RefInterna"
            DataGridView1.Columns(3).DataPropertyName = "referencia_interna"
            DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(3).ReadOnly = True

            DataGridView1.Columns(4).Name = "referencia_externa"
            DataGridView1.Columns(4).HeaderText = "RefExterna"
            DataGridView1.Columns(4).DataPropertyName = "referencia_externa"
            DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(4).ReadOnly = True

            DataGridView1.Columns(5).Name = "Pallets"
            DataGridView1.Columns(5).HeaderText = "Pallets"
            DataGridView1.Columns(5).DataPropertyName = "Pallets"
            DataGridView1.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(5).ReadOnly = True

            DataGridView1.Columns(6).Name = "fecha_creacion"
            DataGridView1.Columns(6).HeaderText = "FechaCreacion"
            DataGridView1.Columns(6).DataPropertyName = "fecha_creacion"
            DataGridView1.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(6).ReadOnly = True
            ' Creation date stays bound but hidden.
            DataGridView1.Columns(6).Visible = False

            ' This column is headed as a modification date but is bound to date_adjusted.
            DataGridView1.Columns(7).Name = "fecha_modificacion"
            DataGridView1.Columns(7).HeaderText = "FechaModificacion"
            DataGridView1.Columns(7).DataPropertyName = "date_adjusted"
            DataGridView1.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(7).ReadOnly = True

            DataGridView1.Columns(8).Name = "user_name"
            DataGridView1.Columns(8).HeaderText = "Usuario"
            DataGridView1.Columns(8).DataPropertyName = "user_name"
            DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(8).ReadOnly = True

            ' status_id is hidden but kept so the double click handler can pass it to the detail
            ' form.
            DataGridView1.Columns(9).Name = "status_id"
            DataGridView1.Columns(9).HeaderText = "status_id"
            DataGridView1.Columns(9).DataPropertyName = "status_id"
            DataGridView1.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(9).ReadOnly = True
            DataGridView1.Columns(9).Visible = False


            ' The data source is set after the columns are defined, so binding follows each
            ' column's DataPropertyName.
            DataGridView1.DataSource = myDataSet.Tables(0)

        End If

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' ExportarDetalle, the list's one action: the pallet lines of the ticked destructions.
        Dim cmd As New MySqlCommand
        Dim id_df_list As String = ""
        ' Parameter names use the row index, so each one is unique. A checkbox never ticked holds
        ' Nothing, and CBool turns it into False. The list is built with a leading comma: ticked
        ' rows 0 and 2 give ",@id_df0,@id_df2", and Substring(1) later turns that into
        ' "@id_df0,@id_df2".
        For i = 0 To DataGridView1.Rows.Count - 1
            If CBool(DataGridView1.Rows(i).Cells("chk").Value) Then
                id_df_list = id_df_list & ",@id_df" & i
                cmd.Parameters.AddWithValue("@id_df" & i, DataGridView1.Rows(i).Cells("id_df").Value)
            End If
        Next
        If id_df_list = "" Then
            MsgBox("Seleccione al menos una destruccion", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        ' The inner joins return one row per pallet_detail line, so a destruction whose pallets
        ' have no lines contributes no rows. The output is ordered by destruction, then pallet,
        ' then line.
        cmd.CommandText = "SELECT dfd.id_df, ph.batch, pd.codebar, pd.sku, pd.seller_sku, pd.product_name, pd.supplier_id, pd.cantidad, pd.costo_unitario, pd.costo_total
                            FROM destruccion_fiscal_detail AS dfd
                            INNER JOIN pallet_header AS ph ON ph.id = dfd.id_pallet
                            INNER JOIN pallet_detail AS pd ON pd.id_pallet_header = ph.id
                            WHERE dfd.id_df IN (" & id_df_list.Substring(1) & ") ORDER BY dfd.id_df, ph.id, pd.id;"
        ' The query result is handed to the exporter with a sheet name and a title.
        Dim exportar As New MerchantBLLWinForm.Exporta_dt_to_excel
        exportar.ExportaAMerchantExport(_GetDataTable(cmd), "df_detail", "Destruccion Fiscal")
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Only double clicks on the id column, index 1 after the checkbox insert, open the detail.
        ' The values are read from CurrentRow by column name.
        If e.ColumnIndex = 1 Then
            Dim id_df As String
            id_df = DataGridView1.CurrentRow.Cells("id_df").Value
            ' The detail form's default instance is filled with the id and status before Show, and
            ' it joins the same MDI parent as this list.
            WarehouseFiscalDestructionDetail.IDDFTxt.Text = id_df
            WarehouseFiscalDestructionDetail.DFStatusIDTxt.Text = DataGridView1.CurrentRow.Cells("status_id").Value
            WarehouseFiscalDestructionDetail.DFStatusNameTxt.Text = DataGridView1.CurrentRow.Cells("status_name").Value
            WarehouseFiscalDestructionDetail.MdiParent = Me.MdiParent
            WarehouseFiscalDestructionDetail.Show()
        End If
    End Sub
End Class
