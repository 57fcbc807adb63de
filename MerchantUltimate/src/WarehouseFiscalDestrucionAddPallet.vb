' Lists pallets of type 4 that have no fiscal destruction yet and were received in the last 10
' days, in a grid with a checkbox column. On confirmation, it links each checked pallet to the
' destruction ID shown in DFIDTxt. _LoadGrid fills the grid on load and on Button2. Button1_Click
' calls _ItsIncluded for each checked pallet, so a pallet already in any destruction detail row is
' skipped.
Imports MySqlConnector
Public Class WarehouseFiscalDestrucionAddPallet
    Private Sub WarehouseFiscalDestrucionAddPallet_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _LoadGrid()
    End Sub

    ''' <summary>
    ''' Rebuilds the columns by hand each time, so earlier columns and data are cleared first.
    ''' </summary>
    Private Sub _LoadGrid()
        Dim cmd As MySqlCommand = New MySqlCommand()
        DataGridView1.Columns.Clear()

        DataGridView1.DataSource = Nothing
        cmd.CommandText = "SELECT
	                            ph.id,
	                            ph.fecha_recepcion
                            FROM
	                            pallet_header AS ph
                            WHERE id_Pallet_type = 4 and id_df IS NULL 
                            AND ph.fecha_recepcion >= (DATE_SUB(CURDATE(), INTERVAL 10 DAY))"
        Dim dataSet = ModelMain._GetDataSet(cmd, "ds_orderlist")

        Dim dstResultCount As Integer = dataSet.Tables(0).Rows.Count


        ' With no rows, the grid stays empty because its columns and data source were already
        ' cleared above.
        If dstResultCount > 0 Then
            GroupBox2.Text = "Resultado: " & dstResultCount & " registros"
            DataGridView1.AutoGenerateColumns = False
            ' ColumnCount = 2 creates columns 0 and 1. Inserting the checkbox at 0 shifts them to
            ' 1 and 2, which is why the next lines use those indices.
            DataGridView1.ColumnCount = 2

            Dim dataGridViewCheckBoxcolumn As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn()
            dataGridViewCheckBoxcolumn.HeaderText = ""
            dataGridViewCheckBoxcolumn.Width = 25
            dataGridViewCheckBoxcolumn.Name = "chk"
            DataGridView1.Columns.Insert(0, dataGridViewCheckBoxcolumn)

            DataGridView1.Columns(1).Name = "id"
            DataGridView1.Columns(1).HeaderText = "#PalletID"
            DataGridView1.Columns(1).DataPropertyName = "id"
            DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(1).Visible = True

            DataGridView1.Columns(2).Name = "fecha_recepcion"
            DataGridView1.Columns(2).HeaderText = "Fecha"
            DataGridView1.Columns(2).DataPropertyName = "fecha_recepcion"
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.DataSource = dataSet.Tables(0)
        Else
            GroupBox2.Text = "Resultados: 0"
            MsgBox("Sin resultados en la busqueda", vbOKOnly + vbCritical, "Sin resultados")
            Exit Sub
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim dialogo = MsgBox("Confirmar si desea agregar pallets a esta destruccion", vbYesNo, "Aviso")
        If dialogo = vbYes Then
            Dim cmd As MySqlCommand = New MySqlCommand
            Dim id_df As Integer
            Dim id_pallet As Integer
            ' The text is converted to an integer implicitly, so a zero in DFIDTxt means no
            ' destruction is selected.
            id_df = DFIDTxt.Text


            If id_df = 0 Then
                MsgBox("No se puede agregar pallet porque no hay una Destruccion Fiscal definida", vbOKOnly + vbCritical, "Error")
                Exit Sub
            End If


            For index As Integer = 0 To DataGridView1.Rows.Count - 1
                ' A checkbox cell that was never ticked holds Nothing, which this test treats as
                ' False.
                If DataGridView1.Rows(index).Cells("chk").Value Then
                    id_pallet = DataGridView1.Rows(index).Cells("id").Value

                    ' The count checks every destruction, not only id_df, so a pallet cannot be
                    ' added to two destructions.
                    If _ItsIncluded(id_pallet) = True Then
                    Else
                        ' The command is reused for every row. Clearing the parameters stops the
                        ' previous row's values from piling up, and the same two parameters then
                        ' serve both the INSERT and the UPDATE.
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@id_df", id_df)
                        cmd.Parameters.AddWithValue("@id_pallet", id_pallet)
                        cmd.CommandText = "INSERT INTO destruccion_fiscal_detail (id_df,id_pallet) VALUES(@id_df, @id_pallet);"
                        ModelMain._InsertUpdateData(cmd)
                        ' Marks the pallet header with the destruction, which also removes it from
                        ' the grid's query next time.
                        cmd.CommandText = "UPDATE pallet_header SET destruccion_fiscal = 1, id_df = @id_df WHERE id = @id_pallet;"
                        ModelMain._InsertUpdateData(cmd)
                    End If
                End If
            Next
            MsgBox("Se completo el proceso", vbOKOnly + vbInformation, "Aviso")
            ' Disposing the form closes it once every checked row has been handled.
            Me.Dispose()
        Else
            MsgBox("Marica!!", vbOKOnly + vbInformation, "Aviso")
        End If
    End Sub

    Private Function _ItsIncluded(id_pallet) As Boolean
        Dim cmd = New MySqlCommand
        cmd.CommandText = "SELECT count(*) as cont FROM destruccion_fiscal_detail WHERE id_pallet = @id_pallet;"
        cmd.Parameters.AddWithValue("@id_pallet", id_pallet)
        ' The scalar count is converted to an integer, and any value above zero means the pallet
        ' already has a detail row.
        Dim dto As Integer = ModelMain._execScalar(cmd)

        If dto > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Reloads the grid so newly received or newly assigned pallets are reflected.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        _LoadGrid()
    End Sub
End Class
