''' <summary>
''' One fiscal destruction (IDDFTxt, set by WarehouseFiscalDestructionList before Show): its pallets,
''' the pallets added through WarehouseFiscalDestrucionAddPallet, and its status and references,
''' saved back to destruccion_fiscal_header.
''' </summary>
Public Class WarehouseFiscalDestructionDetail

    ''' <summary>
    ''' Edits one fiscal destruction named by IDDFTxt. Load binds StatusCB to the statuses from
    ''' SP_SelectEstatusDF before _LoadDestruction sets its SelectedValue, then loads the header and
    ''' its pallets. A later change of IDDFTxt on a visible window reloads both. Button2 adds
    ''' pallets through a modal WarehouseFiscalDestrucionAddPallet and refreshes the pallet grid.
    ''' Button1 writes the status and references back to destruccion_fiscal_header, then closes the
    ''' window.
    ''' </summary>
    Private Sub WarehouseFiscalDestructionDetail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "CALL SP_SelectEstatusDF();"
        With StatusCB
            .DataSource = _GetDataSet(cmd, "ds_df_status").Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "id_status_df"
        End With
        _LoadDestruction()
    End Sub

    ' The list fills the default instance again for each destruction; an open window reloads.
    Private Sub IDDFTxt_TextChanged(sender As Object, e As EventArgs) Handles IDDFTxt.TextChanged
        If Me.Visible Then _LoadDestruction()
    End Sub

    Sub _LoadDestruction()
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT status_id, referencia_interna, referencia_externa FROM destruccion_fiscal_header WHERE id_df = @id_df;"
        cmd.Parameters.AddWithValue("@id_df", IDDFTxt.Text)
        Dim header As DataTable = _GetDataTable(cmd)
        ' An unknown id leaves the fields and the pallet grid as they were.
        If header Is Nothing OrElse header.Rows.Count = 0 Then Exit Sub
        RefInternaTxt.Text = header.Rows(0).Item("referencia_interna").ToString
        RefExternaTxt.Text = header.Rows(0).Item("referencia_externa").ToString
        ' This relies on Load having bound StatusCB first.
        StatusCB.SelectedValue = header.Rows(0).Item("status_id")
        _LoadPallets()
    End Sub

    Sub _LoadPallets()
        Dim cmd As New MySqlConnector.MySqlCommand
        ' The subqueries sum pieces and cost per pallet, and the LEFT JOIN keeps a pallet missing
        ' from pallet_header, with an empty batch and date.
        cmd.CommandText = "SELECT
                                dfd.id_pallet,
                                ph.batch,
                                ph.fecha_recepcion,
                                (SELECT SUM(pd.cantidad) FROM pallet_detail AS pd WHERE pd.id_pallet_header = dfd.id_pallet) AS piezas,
                                (SELECT SUM(pd.costo_total) FROM pallet_detail AS pd WHERE pd.id_pallet_header = dfd.id_pallet) AS costo_total
                            FROM destruccion_fiscal_detail AS dfd
                            LEFT JOIN pallet_header AS ph ON ph.id = dfd.id_pallet
                            WHERE dfd.id_df = @id_df
                            ORDER BY dfd.id_pallet;"
        cmd.Parameters.AddWithValue("@id_df", IDDFTxt.Text)
        Dim ds As DataSet = _GetDataSet(cmd, "ds_df_pallets")
        ' The headers below are looked up by the SELECT's column names, so renaming a column there
        ' breaks these lines.
        DataGridView1.DataSource = ds.Tables(0)
        DataGridView1.Columns("id_pallet").HeaderText = "#PalletID"
        DataGridView1.Columns("batch").HeaderText = "Batch"
        DataGridView1.Columns("fecha_recepcion").HeaderText = "Fecha"
        DataGridView1.Columns("piezas").HeaderText = "Piezas"
        DataGridView1.Columns("costo_total").HeaderText = "Costo"
        GroupBox2.Text = "Pallets: " & ds.Tables(0).Rows.Count
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim addPallet As New WarehouseFiscalDestrucionAddPallet
        addPallet.DFIDTxt.Text = IDDFTxt.Text
        addPallet.ShowDialog()
        ' Reloading after the modal dialog closes shows any pallets it added.
        _LoadPallets()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim cmd As New MySqlConnector.MySqlCommand
        ' date_adjusted is set on every save, even when nothing changed.
        cmd.CommandText = "UPDATE destruccion_fiscal_header SET status_id = @status_id, referencia_interna = @referencia_interna, referencia_externa = @referencia_externa, date_adjusted = NOW() WHERE id_df = @id_df;"
        cmd.Parameters.AddWithValue("@status_id", StatusCB.SelectedValue)
        cmd.Parameters.AddWithValue("@referencia_interna", RefInternaTxt.Text)
        cmd.Parameters.AddWithValue("@referencia_externa", RefExternaTxt.Text)
        cmd.Parameters.AddWithValue("@id_df", IDDFTxt.Text)
        _InsertUpdateData(cmd)
        ' Copies the saved status id and name into the form's own fields before it closes.
        DFStatusIDTxt.Text = StatusCB.SelectedValue.ToString
        DFStatusNameTxt.Text = StatusCB.Text
        MsgBox("Se guardo la destruccion " & IDDFTxt.Text, MsgBoxStyle.Information, "Aviso")
        Me.Close()
    End Sub
End Class
