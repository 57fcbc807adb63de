' Lists warehouse transfers from the mu_v_transferheaderinfo view in a grid, optionally filtered
' by a search term, and opens WarehouseTransferForm either for a chosen row or fresh. The search
' button calls _Search, which builds a parameterized query, fetches a DataSet through _GetDataSet,
' defines the grid columns by hand and binds the first table. The select and unselect links act on
' the "chk" column that _Search creates. Double-clicking a row passes its transfer_id to the form
' with SourceLBL set to 0, while Button1 shows a fresh form with SourceLBL set to 1.
Imports MySqlConnector
Public Class WarehouseTransferList
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _Search()
    End Sub
    ''' <summary>
    ''' Public, so other code can refresh the list the same way the search button does.
    ''' </summary>
    Public Sub _Search()
        Dim mRows As Integer
        Dim mSQLCmd As New MySqlCommand
        Dim mSQLDtsp As DataSet
        Dim searchTerm As String = SearchTxt.Text

        ' Clearing columns and data source first means no earlier result lingers; when nothing is
        ' found the grid stays empty.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."


        ' The constant 1=1 condition lets the optional filter be appended with AND regardless of
        ' whether it applies.
        mSQLCmd.CommandText = "SELECT * FROM mu_v_transferheaderinfo WHERE 1=1"

        ' Only terms longer than three characters filter: "1234" narrows the list, while "123" or
        ' an empty box lists every transfer.
        If Len(searchTerm) > 3 Then

            ' transfer_id must equal the term exactly, while reference only has to contain it,
            ' since "ABCD" is sent as "%ABCD%".
            mSQLCmd.CommandText += " AND (transfer_id = @search OR reference like @searchLike )"
            mSQLCmd.Parameters.AddWithValue("@search", searchTerm)
            mSQLCmd.Parameters.AddWithValue("@searchLike", "%" & searchTerm & "%")
        End If

        mSQLCmd.CommandText += " ORDER BY date_created"
        mSQLDtsp = _GetDataSet(mSQLCmd, "ds_list")
        mRows = mSQLDtsp.Tables(0).Rows.Count
        If mRows <= 0 Then

            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        Else

            GroupBox2.Text = "Resultado: " & mRows & " registros"
            ' Turning off auto-generation keeps only the columns defined below, each bound to a
            ' view column through DataPropertyName.
            DataGridView1.AutoGenerateColumns = False

            ' Ten text columns plus the checkbox inserted at index 0 give eleven columns, indices 0
            ' to 10. The text columns shift to 1–10, which is why index 10 is valid below.
            DataGridView1.ColumnCount = 10

            Dim checkboxColumn As New DataGridViewCheckBoxColumn
            checkboxColumn.HeaderText = ""
            checkboxColumn.Width = 25
            checkboxColumn.Name = "chk"
            ' The unbound checkbox column is named "chk" because the select and unselect handlers
            ' look it up by that name.
            DataGridView1.Columns.Insert(0, checkboxColumn)

            DataGridView1.Columns(1).Name = "transfer_id"
            DataGridView1.Columns(1).HeaderText = "#Id"
            DataGridView1.Columns(1).DataPropertyName = "transfer_id"
            DataGridView1.Columns(1).Width = 30
            DataGridView1.Columns(1).ReadOnly = True

            DataGridView1.Columns(2).Name = "status_name"
            DataGridView1.Columns(2).HeaderText = "Estatus"
            DataGridView1.Columns(2).DataPropertyName = "status_name"
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.Columns(2).Width = 70

            DataGridView1.Columns(3).Name = "reference"
            DataGridView1.Columns(3).HeaderText = "Referencia"
            DataGridView1.Columns(3).DataPropertyName = "reference"
            DataGridView1.Columns(3).ReadOnly = True
            DataGridView1.Columns(3).Width = 50

            DataGridView1.Columns(4).Name = "total_qty"
            DataGridView1.Columns(4).HeaderText = "TotalPiezas"
            DataGridView1.Columns(4).DataPropertyName = "total_qty"
            DataGridView1.Columns(4).Width = 30
            DataGridView1.Columns(4).ReadOnly = True

            DataGridView1.Columns(5).Name = "total_items"
            DataGridView1.Columns(5).HeaderText = "TotalItems"
            DataGridView1.Columns(5).DataPropertyName = "total_items"
            DataGridView1.Columns(5).Width = 70
            DataGridView1.Columns(5).ReadOnly = True


            DataGridView1.Columns(6).Name = "source_location_reference"
            DataGridView1.Columns(6).HeaderText = "Origen"
            DataGridView1.Columns(6).DataPropertyName = "source_location_reference"
            DataGridView1.Columns(6).Width = 70
            DataGridView1.Columns(6).ReadOnly = True

            DataGridView1.Columns(7).Name = "destination_location_reference"
            DataGridView1.Columns(7).HeaderText = "Destino"
            DataGridView1.Columns(7).DataPropertyName = "destination_location_reference"
            DataGridView1.Columns(7).Width = 70
            DataGridView1.Columns(7).ReadOnly = True

            DataGridView1.Columns(8).Name = "date_created"
            DataGridView1.Columns(8).HeaderText = "Creacion"
            DataGridView1.Columns(8).DataPropertyName = "date_created"
            DataGridView1.Columns(8).Width = 70
            DataGridView1.Columns(8).ReadOnly = True

            DataGridView1.Columns(9).Name = "comments"
            DataGridView1.Columns(9).HeaderText = "Comentarios"
            DataGridView1.Columns(9).DataPropertyName = "comments"
            DataGridView1.Columns(9).Width = 70
            DataGridView1.Columns(9).ReadOnly = True

            DataGridView1.Columns(10).Name = "user_fullname"
            DataGridView1.Columns(10).HeaderText = "CreadoPor"
            DataGridView1.Columns(10).DataPropertyName = "user_fullname"
            DataGridView1.Columns(10).Width = 70
            DataGridView1.Columns(10).ReadOnly = True

            ' Binding happens after every column is configured, so the rows fill the hand-built
            ' columns.
            DataGridView1.DataSource = mSQLDtsp.Tables(0)


            MDIParent1.MDIMessage_lbl.Text = "..."
        End If


    End Sub

    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        ' Marks every row's checkbox; with no rows loaded the loop does nothing.
        For y As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(y).Cells("chk").Value = True
        Next y
    End Sub

    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        For y As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(y).Cells("chk").Value = False
        Next y
    End Sub


    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        Dim mID As Integer
        ' The id comes from the current row's "transfer_id" cell, and assigning it to an Integer
        ' converts it implicitly.
        mID = DataGridView1.CurrentRow.Cells("transfer_id").Value
        ' SourceLBL is 0 here and 1 in Button1_Click, which is what tells the two ways of opening
        ' the form apart.
        WarehouseTransferForm.SourceLBL.Text = 0
        WarehouseTransferForm.TransferIDTxt.Text = mID
        WarehouseTransferForm.MdiParent = MDIParent1
        WarehouseTransferForm.Show()
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Disposing the default form instance makes the next access to WarehouseTransferForm
        ' create a new one, so the form opens without values from earlier use.
        WarehouseTransferForm.Dispose()
        WarehouseTransferForm.SourceLBL.Text = 1
        WarehouseTransferForm.MdiParent = MDIParent1
        WarehouseTransferForm.Show()
    End Sub
End Class
