''' <summary>
''' Shows the picking-validation scans recorded for the batch in BatchMerchTxt and exports the rows
''' the user ticks to a CSV file. On load, _LoadGrid queries the scans for that batch and binds them
''' to a grid with a leading checkbox column named "chk". Both link labels tick or untick that
''' column on every row, and _ExportCSV writes only the ticked rows. The link labels and the export
''' expect "chk" to exist, which happens only after a load that returned rows.
''' </summary>
Public Class WarehousePickingValidationDetail
    Private Sub WarehousePickingValidationDetail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _LoadGrid()
    End Sub

    Sub _LoadGrid()
        Dim _SQLCommand As New MySqlConnector.MySqlCommand
        ' Inner joins drop any scan whose product or user row is missing. Rows come back oldest
        ' scan first.
        _SQLCommand.CommandText = "SELECT 
                                plv.product_id,
                                p.seller_sku,
                                plv.batch,
                                plv.scanned_qty,
                                plv.date_created,
                                u.user_name
                            FROM picking_list_validation as plv 
                            INNER JOIN product as p on p.product_id = plv.product_id
                            INNER JOIN `user` as u on u.user_id = plv.user_id
                            WHERE plv.batch = @batch
                            ORDER BY plv.date_created"
        ' The batch filter is read from the textbox when the form loads, so the textbox must be
        ' filled before the form is shown.
        _SQLCommand.Parameters.AddWithValue("@batch", BatchMerchTxt.Text)
        Dim _DS As DataSet = ModelMain._GetDataSet(_SQLCommand, "ds_orderlist")
        Dim CountResultados As Integer = _DS.Tables(0).Rows.Count
        ' With no rows the grid is never configured or bound, so it has no "chk" column.
        If CountResultados <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Exit Sub
        End If
        GroupBox2.Text = "Resultado: " & CountResultados & " registros"
        'Preparando el DATAGRID para mostrar los items
        DataGridView1.AutoGenerateColumns = False
        ' This creates five blank text columns. Inserting the checkbox at index 0 then shifts them
        ' to indices 1 to 5, which is why the setup below starts at 1.
        DataGridView1.ColumnCount = 5
        Dim CHBox As New DataGridViewCheckBoxColumn
        CHBox.HeaderText = ""
        CHBox.Width = 25
        CHBox.Name = "chk"
        DataGridView1.Columns.Insert(0, CHBox)

        DataGridView1.Columns(1).Name = "product_id"
        DataGridView1.Columns(1).HeaderText = "SKU"
        DataGridView1.Columns(1).DataPropertyName = "product_id"
        DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(1).ReadOnly = True
        DataGridView1.Columns(1).Visible = True

        DataGridView1.Columns(2).Name = "seller_sku"
        DataGridView1.Columns(2).HeaderText = "SellerSku"
        DataGridView1.Columns(2).DataPropertyName = "seller_sku"
        DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(2).ReadOnly = True
        DataGridView1.Columns(2).Visible = True

        DataGridView1.Columns(3).Name = "scanned_qty"
        DataGridView1.Columns(3).HeaderText = "Escaneadas"
        DataGridView1.Columns(3).DataPropertyName = "scanned_qty"
        DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(3).ReadOnly = True
        DataGridView1.Columns(3).Visible = True

        DataGridView1.Columns(4).Name = "date_created"
        DataGridView1.Columns(4).HeaderText = "FechaEscaneo"
        DataGridView1.Columns(4).DataPropertyName = "date_created"
        DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(4).ReadOnly = True
        DataGridView1.Columns(4).Visible = True

        DataGridView1.Columns(5).Name = "user_name"
        DataGridView1.Columns(5).HeaderText = "Usuario"
        DataGridView1.Columns(5).DataPropertyName = "user_name"
        DataGridView1.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(5).ReadOnly = True
        DataGridView1.Columns(5).Visible = True

        ' Binding comes last so that each column's DataPropertyName is already set when the rows
        ' arrive.
        DataGridView1.DataSource = _DS.Tables(0)

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        _ExportCSV()
    End Sub

    Sub _ExportCSV()
        ' The folder is created if it is missing, so the first export on a machine does not fail.
        Dim _Folder As String = "C:\MerchantExport\Picking"
        If Not System.IO.Directory.Exists(_Folder) Then
            System.IO.Directory.CreateDirectory(_Folder)
        End If

        Dim _BatchMerch = BatchMerchTxt.Text

        Dim _now As DateTime
        _now = DateTime.Now
        Dim _currntdate As String
        ' The stamp is two-digit day, month, hour, minute and second with a four-digit year, 14
        ' characters in all. It keeps files for the same batch from overwriting each other unless
        ' two exports fall in the same second.
        _currntdate = _now.ToString("ddMMyyyyHHmmss")

        Dim _NewFileNameTXT As String = "validacionpiking_" & _BatchMerch & "_" & _currntdate & ".csv"

        Dim _FinalPath As String = _Folder & "\" & _NewFileNameTXT

        'Exportamos los datos
        Using sw As New System.IO.StreamWriter(_FinalPath)
            ' The header includes the checkbox column, whose header text is empty, so every line
            ' starts with an empty first field.
            For i As Integer = 0 To Me.DataGridView1.Columns.Count - 1
                If i > 0 Then sw.Write(",")
                sw.Write(Me.DataGridView1.Columns(i).HeaderText)
            Next
            sw.WriteLine()

            For Each DGRow As DataGridViewRow In DataGridView1.Rows
                ' An untouched checkbox holds Nothing, and Convert.ToBoolean turns it into False,
                ' so only ticked rows are exported.
                Dim _Checkbol As Boolean = Convert.ToBoolean(DGRow.Cells("chk").Value)
                If _Checkbol = True Then
                    For i As Integer = 0 To Me.DataGridView1.Columns.Count - 1
                        If i > 0 Then
                            sw.Write(",")
                        End If
                        ' A Nothing cell is written as an empty field. The checkbox column itself
                        ' is written as its value, True.
                        Dim cellValue = If(DGRow.Cells(i).Value, String.Empty)
                        sw.Write(cellValue)
                    Next i
                    sw.WriteLine()
                End If
            Next
        End Using

        MsgBox("Se exporto correctamente", MsgBoxStyle.OkOnly)
        ' This opens the export folder after the file has been closed by the Using block.
        Process.Start(_Folder)

    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Setting the cell value directly marks every row, including those scrolled out of view.
        For i As Integer = 0 To Me.DataGridView1.Rows.Count - 1
            Me.DataGridView1.Rows(i).Cells("chk").Value = True
        Next
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' This clears every row's tick, so the next export writes only the header line.
        For i As Integer = 0 To Me.DataGridView1.Rows.Count - 1
            Me.DataGridView1.Rows(i).Cells("chk").Value = False
        Next
    End Sub
End Class
