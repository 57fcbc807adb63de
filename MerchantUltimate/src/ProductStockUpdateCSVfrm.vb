' Loads a supplier's stock file in CSV form, shows its products in a grid, then applies each
' listed quantity to one chosen location. The Load handler fills the supplier, location and reason
' combos, each with a placeholder row of id 0, and picks a random batch number. Button3 reads the
' file into DataGridView1, matching each line's first field to a product of the chosen supplier.
' Button1 then reads back that grid and the combos, calls _ProductStockUpdate for each found
' product and logs the row in stock_update_csv. Button3 must run before Button1, because Button1
' works only from the grid rows.
Imports System.IO
Imports MySqlConnector
Imports Telerik.WinControls

Public Class ProductStockUpdateCSVfrm

    Private Sub ProductStockUpdateCSVfrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim _batchName As Integer

        Randomize()
        ' Rnd returns a value in [0,1), so the batch number runs from 1 to 100000; for example,
        ' Rnd = 0.42 gives Int(42000 + 1) = 42001.
        _batchName = Int(100000 * Rnd() + 1)
        BatchNameTxt.Text = _batchName

        Dim lcmd As New MySqlCommand

        'Armo la consulta y traigo las ubicaciones
        lcmd.CommandText = "SELECT 0 as 'location_id', '--Elija una opcion--' as 'location_name_concat' " +
                        "UNION SELECT location_id,CONCAT(reference,'/',location_name) AS location_name_concat FROM mu_v_locationinfo ORDER BY 2"

        'Asigno datos al combo de ubicaciones
        With LocationNameCB
            ' The placeholder row has id 0. Button1 reads id 0 as "nothing chosen" and refuses to
            ' run.
            .DataSource = _GetDataSet(lcmd, "ds_location_list").Tables(0)
            .DisplayMember = "location_name_concat"
            .ValueMember = "location_id"
        End With


        'Reset SupplierCB
        '-------------------------
        lcmd = New MySqlCommand
        ' The supplier query is sorted by name, so index 0 is whichever row sorts first by name.
        lcmd.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' " +
                "UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"

        'Asigno datos al combo 
        With CBSupplier_id
            .DataSource = _GetDataSet(lcmd, "ds_supplier_list").Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        SeparatorCB.SelectedIndex = 0

        'Reset ReasonCB
        '-------------------------
        lcmd.CommandText = "SELECT 0 as 'reason_id', '--Elija una opcion--' as 'reason_description' " +
                "UNION SELECT reason_id, reason_description FROM move_reason ORDER BY 1"

        'Asigno datos al combo 
        With ReasonCB
            ' This reuses the same command object with only its text replaced. ORDER BY 1 puts
            ' reason id 0 ahead of any positive reason_id, so index 0 is the placeholder.
            .DataSource = _GetDataSet(lcmd, "ds_reason_list").Tables(0)
            .DisplayMember = "reason_description"
            .ValueMember = "reason_id"
            .SelectedIndex = 0
        End With

        ' This is set last, so it reads 1 only after all three combos have been bound.
        LoadFlagLbl.Text = 1
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim _filename As String
        Dim _line As String
        Dim list() As String
        Dim _counter As Integer
        Dim _item_counter As Integer = 0
        Dim _array() As String
        Dim _product_id As Integer
        Dim _product_name As String
        Dim _seller_sku As String
        Dim _supplier_id As Integer
        Dim _separator As String

        ' Each load starts from an empty grid, so rows from an earlier file never mix with the new
        ' ones.
        DataGridView1.Rows.Clear()

        _supplier_id = CBSupplier_id.SelectedValue.ToString
        _separator = SeparatorCB.SelectedItem.Text()

        ' The supplier is needed up front because every product lookup below is limited to that
        ' supplier_id.
        If _supplier_id = 0 Then
            MsgBox("Seleccione un proveedor antes de cargar su archivo de Stock", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If

        _filename = ""

        OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        OpenFileDialog1.DefaultExt = "txt"
        OpenFileDialog1.Filter = "CSV files (*.csv)|*.CSV"
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            _filename = OpenFileDialog1.FileName
            CSVFileNameTxt.Text = _filename
        Else
            Exit Sub
        End If

        Using reader As StreamReader = New StreamReader(_filename)
        _line = ""

        If System.IO.File.Exists(_filename) Then
            MDIParent1.MDIMessage_lbl.Text = "Cargando informacion..."
            'Read all the items
            _counter = 1

            ' Peek returns -1 at end of file, so every line is read, including a final line with
            ' no line break.
            Do While reader.Peek <> -1
                _line = reader.ReadLine
                list = Split(_line, _separator)

                ' The first line is always treated as a header. Any line with fewer than three
                ' fields is skipped silently. For example, "ABC-1;x;15" with ";" splits into three
                ' fields (UBound 2) and is kept.
                If _counter = 1 OrElse UBound(list) < 2 Then 'ignore the table header
                Else
                    Dim _lcmd As New MySqlCommand
                    Dim _lds As DataSet
                    Dim _rowCount As Integer

                    ' A key field longer than 40 characters stops the whole load and clears the
                    ' file name. Rows already added stay in the grid.
                    If Len(list(0)) > 40 Then
                        MsgBox("No se pudo cargar su archivo, verifique y cambie el separador")
                        CSVFileNameTxt.Text = ""
                        Exit Sub
                    End If


                    ' The radio button decides whether the first field is matched as product_id or
                    ' as seller_sku. In both cases the product must belong to the chosen supplier.
                    If ByProductIDRB.IsChecked = True Then
                        _lcmd.CommandText = "SELECT * FROM product WHERE product_id = @product_key AND supplier_id = @supplier_id"
                    Else
                        _lcmd.CommandText = "SELECT * FROM product WHERE seller_sku = @product_key AND supplier_id = @supplier_id"
                    End If
                    _lcmd.Parameters.AddWithValue("@product_key", list(0).Trim)
                    _lcmd.Parameters.AddWithValue("@supplier_id", _supplier_id)

                    _lds = _GetDataSet(_lcmd, "ds_productInfo")
                    _rowCount = _lds.Tables(0).Rows.Count

                    ' Only the first matching row is used. An unmatched key gets product_id 0 and
                    ' still appears in the grid as "NOT FOUND", so the user sees it; Button1 later
                    ' skips it.
                    If _rowCount > 0 Then
                        _product_id = _lds.Tables(0).Rows(0)("product_id")
                        _product_name = _lds.Tables(0).Rows(0)("product_name")
                        _seller_sku = _lds.Tables(0).Rows(0)("seller_sku")
                    Else
                        _product_id = 0
                        _product_name = "NOT FOUND"
                        _seller_sku = "NA"
                    End If

                    ' This counts only matched lines, so the "Items OK" total can be lower than
                    ' the number of grid rows.
                    If _product_id <> 0 Then _item_counter = _item_counter + 1

                    ' The third field of the line, list(2), goes into the fourth cell of the row
                    ' as the quantity. Any extra fields after it are dropped.
                    _array = {_product_id, _seller_sku, _product_name, list(2)}
                    DataGridView1.Rows.Add(_array)
                End If

                _counter = _counter + 1
            Loop

            MDIParent1.MDIMessage_lbl.Text = "..."
            GroupBox1.Text = "Items OK: " & _item_counter
        Else
            MsgBox("Ocurrio un error al abrir archivo.", MsgBoxStyle.Critical, "Error")
        End If
        End Using


    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim _supplier_id As Integer
        Dim _location_id As Integer
        Dim _reason_id As Integer
        Dim _batchName As String
        Dim _fileName As String
        Dim _comments As String
        Dim _response As Integer

        ' SelectedValue is converted to Integer on assignment, so a placeholder selection gives 0
        ' for each of these three ids.
        _supplier_id = CBSupplier_id.SelectedValue.ToString
        _location_id = LocationNameCB.SelectedValue.ToString
        _reason_id = ReasonCB.SelectedValue.ToString
        _batchName = BatchNameTxt.Text
        _fileName = CSVFileNameTxt.Text
        _comments = CommentsTXT.Text

        If _supplier_id = 0 Then
            MsgBox("Seleccione un proveedor antes de cargar su archivo de Stock", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If

        If _location_id = 0 Then
            MsgBox("Seleccione una ubicacion antes de cargar su archivo de Stock", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If

        If _reason_id = 0 Then
            MsgBox("Seleccione la razon de este ajuste", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If

        ' The comment must be at least 5 characters long. It is combined with the reason text to
        ' form the description passed with each stock change.
        If Len(_comments) < 5 Then
            MsgBox("Escriba la razon del ajuste", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If

        _response = RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo de Stock, desea continuar?", "Aviso", MessageBoxButtons.YesNo, RadMessageIcon.Question)

        If _response = DialogResult.No Then Exit Sub

        If _response = DialogResult.Yes Then
            Dim _item_product_id As Integer
            Dim _quantity As Integer
            Dim _queryf As New MySqlCommand

            'VALIDO QUE TENGA PERMISO
            If ds_userinfo.Tables(0).Rows(0)("warehouse_changestock") = 1 Then
                'Usuario esta facultado para cambiar existencia
                MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

                ' Each row runs inside its own Try. A failure is written to that row's response
                ' cell and the loop goes on with the next row.
                For i As Integer = 0 To DataGridView1.Rows.Count - 1
                    Try
                        ' Rows with product_id 0 are the unmatched lines from the load step. They
                        ' are marked IGNORED and no stock change is made for them.
                        _item_product_id = DataGridView1.Rows(i).Cells("product_id").Value

                        If _item_product_id <> 0 Then
                            _quantity = DataGridView1.Rows(i).Cells("quantity").Value
                            ' The same location id is passed twice, as both the fifth and the
                            ' sixth location argument.
                            Call _ProductStockUpdate(_item_product_id, _quantity, 4, _batchName, ReasonCB.Text + " - " + _comments, _location_id, _location_id)

                            'Agrego a la tabla stock_update_csv
                            _queryf.Parameters.Clear()
                            _queryf.CommandText = "INSERT INTO `stock_update_csv` (`batch_name`, `file_name`, `location_id`, `product_id`, `quantity`, `user_id`, `date_creation`) " +
                                " VALUES (@batch_name, @file_name, @location_id, @product_id, @quantity, @user_id, NOW());"
                            _queryf.Parameters.AddWithValue("@batch_name", _batchName)
                            _queryf.Parameters.AddWithValue("@file_name", _fileName)
                            _queryf.Parameters.AddWithValue("@location_id", _location_id)
                            _queryf.Parameters.AddWithValue("@product_id", _item_product_id)
                            _queryf.Parameters.AddWithValue("@quantity", _quantity)
                            _queryf.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
                            ' The log row is written only after _ProductStockUpdate returns
                            ' without an exception. If either call throws, the row shows ERROR
                            ' instead of UPDATED.
                            Call _InsertUpdateData(_queryf)

                            DataGridView1.Rows(i).Cells("response").Value = "UPDATED"
                        Else
                            DataGridView1.Rows(i).Cells("response").Value = "IGNORED"
                        End If

                    Catch ex As Exception
                        DataGridView1.Rows(i).Cells("response").Value = "ERROR: " + ex.Message
                    End Try

                Next

                MDIParent1.MDIMessage_lbl.Text = "..."
                MsgBox("Se aplicaron correctamente los cambios", MsgBoxStyle.Information, "Aviso")
            Else
                MsgBox("No tiene privilegios para modificar el inventario", MsgBoxStyle.Information, "Aviso")
            End If
        End If


    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' This disposes the form, which closes it without applying anything.
        Me.Dispose()
    End Sub

End Class
