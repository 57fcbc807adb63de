' Builds and posts a stock transfer between warehouse locations in a Windows form backed by MySQL.
' Load fills the location and supplier lists and, when SourceLBL is not 1, reloads an existing
' transfer's header and lines into DataGridView1. Lines come from three autocomplete search boxes
' fed by the chosen supplier, or in bulk from an Excel sheet, and each line carries its own source
' and destination location. Button1_Click checks stock, writes the header and its lines, then
' calls _doTransfer, which checks again, applies the stock movement per line and sets the header
' status to 2. The grid's named columns are the state that every step reads, so all row-building
' code must keep the same column order.
Imports MySqlConnector
Imports MerchantBLLWPF.Modelos
Imports Telerik.WinControls
Imports Telerik.WinControls.Primitives
Imports System.Security.Cryptography
Imports Telerik.WinControls.UI
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Math

''' <summary>
''' The form's mode comes from control text: SourceLBL holds 1 for a new transfer, and TransferIDTxt
''' holds the transfer id when editing. Load reads both, and so does saving.
''' </summary>
Public Class WarehouseTransferForm
    ''' <summary>
    ''' The lists are bound first, so the SelectedValue assignments for an existing transfer have
    ''' items to match. LblLoadComplete is set to 1 only at the end, which switches on the supplier
    ''' change handler.
    ''' </summary>
    Private Sub WarehouseTransferForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load


        'Location list
        Dim mysqlmd As New MySqlCommand
        With mysqlmd
            ' The UNION adds a row with id 0, which the add and import paths treat as "no location
            ' chosen". ORDER BY 2 sorts on the reference/name text, so that sort also decides
            ' where the placeholder appears. Only active locations in active warehouses are
            ' listed.
            .CommandText = "SELECT 0 as location_id, '--' as location_name_concat UNION SELECT location_id,CONCAT(reference,'/',location_name) AS location_name_concat FROM mu_v_locationinfo WHERE active=1 and warehouse_active = 1 ORDER BY 2"
        End With
        Dim ds_location_list As DataSet = _GetDataSet(mysqlmd, "ds_location_list")
        With SourceLocationCB
            .DataSource = ds_location_list.Tables(0)
            .DisplayMember = "location_name_concat"
            .ValueMember = "location_id"

        End With

        ' The same command runs a second time so the destination combo gets its own DataTable.
        ' Binding both combos to one table would make them share a currency manager, and they
        ' would change selection together.
        Dim ds_location_list_2 As DataSet = _GetDataSet(mysqlmd, "ds_location_list_2")
        With DestinationLocationCB
            .DataSource = ds_location_list_2.Tables(0)
            .DisplayMember = "location_name_concat"
            .ValueMember = "location_id"
        End With

        Dim mysqlmd2 As New MySqlCommand
        With mysqlmd2
            ' Supplier id 0 is the placeholder row, and only active suppliers follow it. Its
            ' position also depends on ORDER BY 2 over the name column.
            .CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        End With
        Dim ds_supplier = _GetDataSet(mysqlmd2, "ds_supplier_list")
        With CBSupplier_id
            .DataSource = ds_supplier.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        ' The label text is compared with the number 1 through implicit conversion. A value of 1
        ' leaves the form empty for a new transfer; any other value loads the transfer whose id is
        ' in TransferIDTxt.
        If SourceLBL.Text = 1 Then
            'new transfer
        Else 'load transfer info, if it exist
            Dim mysqlCommand_ As New MySqlCommand
            Dim li_transfer_ As Integer
            ' TransferIDTxt must hold a number, and the lines below read row 0, so a header row
            ' must exist for this id.
            li_transfer_ = TransferIDTxt.Text
            mysqlCommand_.CommandText = "SELECT * FROM mu_v_transferheaderinfo WHERE transfer_id = " & li_transfer_
            Dim transfer_header_info As DataSet = _GetDataSet(mysqlCommand_, "transfer_header_info")
            ' Setting SelectedValue selects the combo entry whose location_id matches the stored
            ' id.
            SourceLocationCB.SelectedValue = transfer_header_info.Tables(0).Rows(0).Item("source_location_id")
            DestinationLocationCB.SelectedValue = transfer_header_info.Tables(0).Rows(0).Item("destination_location_id")
            TransReferenceTxt.Text = transfer_header_info.Tables(0).Rows(0).Item("reference")
            CommentsTXT.Text = transfer_header_info.Tables(0).Rows(0).Item("comments")

            ' Status 1 keeps the transfer editable. Any other status, such as the 2 that
            ' _doTransfer writes after stock has moved, disables Button1 and the supplier picker.
            ' Saving and posting are then unavailable from this form.
            If transfer_header_info.Tables(0).Rows(0).Item("current_status") = 1 Then
                Button1.Enabled = True
                CBSupplier_id.Enabled = True
            Else
                Button1.Enabled = False
                CBSupplier_id.Enabled = False
            End If

            ' The grid is filled from the stored detail lines, and each line keeps its own source
            ' and destination.
            _loadProductList(li_transfer_)

        End If

        ' From here on, supplier changes rebuild the search suggestions.
        LblLoadComplete.Text = 1


    End Sub

    Private Sub CBSupplier_id_SelectedValueChanged(sender As Object, e As EventArgs) Handles CBSupplier_id.SelectedValueChanged
        ' This guard skips the selection changes raised while Load binds the data sources and
        ' fills in the form.
        If LblLoadComplete.Text = 1 Then
            Dim mysqlmd As New MySqlCommand
            With mysqlmd
                .CommandText = "SELECT a.product_id, a.product_name, a.seller_sku, a.supplier_id, a.supplier_name FROM v_getProductListFull_2 AS a WHERE a.active = 1 AND a.supplier_id = @supplier_id"
                .Parameters.AddWithValue("@supplier_id", CBSupplier_id.SelectedValue.ToString)
            End With
            Dim ds_product_list As DataSet = _GetDataSet(mysqlmd, "ds_product_list")
            ' One product list feeds all three search boxes, so every suggestion list covers only
            ' the selected supplier's active products.
            LoadProductListSuggestByProductName(ds_product_list)
            LoadProductListSuggestBySellerSku(ds_product_list)
            LoadProductListSuggestBySku(ds_product_list)

        End If


    End Sub

    ''' <summary>
    ''' Each suggestion reads "name *id -&gt; seller_sku". The " *" and " -" around the id are the
    ''' markers the Enter handlers pass to _ScrapBetween: in "Blue Cup *42 -&gt; BC-01", the id 42
    ''' sits between them.
    ''' </summary>
    Private Sub LoadProductListSuggestByProductName(ds_product_list As DataSet)
        Dim col As New AutoCompleteStringCollection
        For i As Integer = 0 To ds_product_list.Tables(0).Rows.Count - 1
            col.Add(ds_product_list.Tables(0).Rows(i).Item("product_name").ToString + " *" + ds_product_list.Tables(0).Rows(i).Item("product_id").ToString + " -> " + ds_product_list.Tables(0).Rows(i).Item("seller_sku").ToString)
        Next

        With TxtSearchProductName
            .AutoCompleteSource = AutoCompleteSource.CustomSource
            .AutoCompleteCustomSource = col
            .AutoCompleteMode = AutoCompleteMode.Suggest
        End With

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from a transfer's stored lines. Each row follows the grid's column order:
    ''' product_id, seller_sku, product_name, supplier_name, quantity, line_id, source name, source
    ''' id, destination name, destination id. Every row-building method in this form uses that same
    ''' order.
    ''' </summary>
    Private Sub _loadProductList(transfer_id As Object)
        ' The grid is cleared first, so a reload replaces the rows instead of adding to them.
        DataGridView1.Rows.Clear()
        Dim mysqlcmd As New MySqlCommand
        mysqlcmd.CommandText = "SELECT * FROM mu_v_transferdetailinfo WHERE transfer_id = " & transfer_id
        Dim ds_detail_info As DataSet = _GetDataSet(mysqlcmd, "ds_detail_info")
        Dim ln_cuenta_ As Integer = ds_detail_info.Tables(0).Rows.Count
        ' When there are no stored lines, the group box shows "0 Items", a message is shown, and
        ' the grid stays empty.
        If ln_cuenta_ <= 0 Then
            GroupBox3.Text = "0 Items"
            MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
        Else

            Dim s_source_location_name As String
            Dim li_source_location_id As Integer
            Dim s_destination_location_name As String
            Dim li_destination_location_id As Integer


            For i As Integer = 0 To ds_detail_info.Tables(0).Rows.Count - 1

                'SOURCE LOCATION
                If IsDBNull(ds_detail_info.Tables(0).Rows(i).Item("source_location_name")) Then
                    s_source_location_name = "NA"
                    li_source_location_id = 0
                Else
                    s_source_location_name = ds_detail_info.Tables(0).Rows(i).Item("source_location_name")
                    li_source_location_id = ds_detail_info.Tables(0).Rows(i).Item("source_location_id")
                End If

                'DESTINATION LOCATION
                If IsDBNull(ds_detail_info.Tables(0).Rows(i).Item("destination_location_name")) Then
                    s_destination_location_name = "NA"
                    li_destination_location_id = 0
                Else
                    s_destination_location_name = ds_detail_info.Tables(0).Rows(i).Item("destination_location_name")
                    li_destination_location_id = ds_detail_info.Tables(0).Rows(i).Item("destination_location_id")
                End If

                ' The row items are converted to text implicitly when placed in the String array.
                ' line_id keeps the stored line id, while lines added in this form use "0".
                Dim row1 As String() = {ds_detail_info.Tables(0).Rows(i).Item("product_id"),
                                            ds_detail_info.Tables(0).Rows(i).Item("seller_sku"),
                                            ds_detail_info.Tables(0).Rows(i).Item("product_name"),
                                            ds_detail_info.Tables(0).Rows(i).Item("supplier_name"),
                                            ds_detail_info.Tables(0).Rows(i).Item("quantity"),
                                            ds_detail_info.Tables(0).Rows(i).Item("line_id"),
                                            s_source_location_name,
                                            li_source_location_id,
                                            s_destination_location_name,
                                            li_destination_location_id}

                DataGridView1.Rows.Add(row1)
            Next

        End If
    End Sub
    ''' <summary>
    ''' Suggestions read "seller_sku *id -&gt; name". The id uses the same markers, so the same
    ''' extraction works for this box.
    ''' </summary>
    Private Sub LoadProductListSuggestBySellerSku(ds_product_list As DataSet)
        Dim col As New AutoCompleteStringCollection
        For i As Integer = 0 To ds_product_list.Tables(0).Rows.Count - 1
            col.Add(ds_product_list.Tables(0).Rows(i).Item("seller_sku").ToString + " *" + ds_product_list.Tables(0).Rows(i).Item("product_id").ToString + " -> " + ds_product_list.Tables(0).Rows(i).Item("product_name").ToString)
        Next

        With TxtSearchSellerSku
            .AutoCompleteSource = AutoCompleteSource.CustomSource
            .AutoCompleteCustomSource = col
            .AutoCompleteMode = AutoCompleteMode.Suggest
        End With


    End Sub
    ''' <summary>
    ''' Suggestions read "id *id -&gt; seller_sku". The id is repeated after " *" so the
    ''' marker-based extraction used by the other boxes also works here.
    ''' </summary>
    Private Sub LoadProductListSuggestBySku(ds_product_list As DataSet)
        Dim col As New AutoCompleteStringCollection
        For i As Integer = 0 To ds_product_list.Tables(0).Rows.Count - 1
            col.Add(ds_product_list.Tables(0).Rows(i).Item("product_id").ToString + " *" + ds_product_list.Tables(0).Rows(i).Item("product_id").ToString + " -> " + ds_product_list.Tables(0).Rows(i).Item("seller_sku").ToString)
        Next

        With TxtSearchSku
            .AutoCompleteSource = AutoCompleteSource.CustomSource
            .AutoCompleteCustomSource = col
            .AutoCompleteMode = AutoCompleteMode.Suggest
        End With

    End Sub

    ''' <summary>
    ''' On Enter, turns the accepted suggestion into one grid line with quantity 1 for the currently
    ''' selected source and destination. All other keys pass through untouched.
    ''' </summary>
    Private Sub TxtSearchProductName_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSearchProductName.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim li_product_id_ As String
            Dim mysqlmd As New MySqlCommand
            Dim mysqlmd_source As New MySqlCommand
            Dim mysqlmd_destination As New MySqlCommand
            ' The product id is taken from between "*" and " -" in the suggestion format built by
            ' LoadProductListSuggestByProductName.
            li_product_id_ = _ScrapBetween(TxtSearchProductName.Text, "*", " -")

            ' SelectedValue is converted through its text, and 0 is the placeholder meaning no
            ' location has been chosen.
            Dim li_source_location As Integer = CInt(SourceLocationCB.SelectedValue.ToString)
            Dim li_destination_location As Integer = CInt(DestinationLocationCB.SelectedValue.ToString)

            Dim s_source_location_name As String
            Dim s_destination_location_name As String
            'SOURCE LOCATION
            If li_source_location = 0 Then
                MsgBox("Selecciona la ubicación de origen para esta linea", vbOKOnly + vbInformation, "Aviso")
                TxtSearchProductName.Text = ""
                TxtSearchProductName.Focus()
                Exit Sub
            End If

            'DESTINATION LOCATION
            If li_destination_location = 0 Then
                MsgBox("Selecciona la ubicación de destino para esta linea", vbOKOnly + vbInformation, "Aviso")
                TxtSearchProductName.Text = ""
                TxtSearchProductName.Focus()
                Exit Sub
            End If

            ' Location names are looked up only for the grid's display columns; the id columns get
            ' the numeric ids.
            mysqlmd_source.CommandText = "select location_name from mu_v_locationinfo where active=1 and location_id = " & li_source_location
            s_source_location_name = _execScalar(mysqlmd_source)

            mysqlmd_destination.CommandText = "select location_name from mu_v_locationinfo where active=1 and location_id = " & li_destination_location
            s_destination_location_name = _execScalar(mysqlmd_destination)

            Dim ds_product_info_ As DataSet

            Dim ln_cuenta_ As Integer
            With mysqlmd
                ' The extracted id text is bound as a parameter and matched against product_id.
                .CommandText = "SELECT * FROM v_getProductListFull_2 WHERE product_id = @product_id"
                .Parameters.AddWithValue("@product_id", li_product_id_)

            End With
            ds_product_info_ = _GetDataSet(mysqlmd, "ds_product_info")
            ln_cuenta_ = ds_product_info_.Tables(0).Rows.Count
            ' When no product matches, the grid is left unchanged and the search text stays in the
            ' box.
            If ln_cuenta_ <= 0 Then
                GroupBox3.Text = "0 Items"
                MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
            Else

                ' New lines get quantity "1" and line_id "0". Entering the same product twice adds
                ' two separate lines, and _doTransfer later checks their combined quantity against
                ' the source.
                Dim row1 As String() = {ds_product_info_.Tables(0).Rows(0).Item("product_id"),
                            ds_product_info_.Tables(0).Rows(0).Item("seller_sku"),
                            ds_product_info_.Tables(0).Rows(0).Item("product_name"),
                            ds_product_info_.Tables(0).Rows(0).Item("supplier_name"),
                            "1",
                            "0",
                            s_source_location_name,
                            li_source_location,
                            s_destination_location_name,
                            li_destination_location}

                DataGridView1.Rows.Add(row1)
                ' The box is cleared and refocused, ready for the next entry.
                TxtSearchProductName.Text = ""
                TxtSearchProductName.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the product name box, applied to TxtSearchSellerSku, whose suggestions carry
    ''' the id between the same markers.
    ''' </summary>
    Private Sub TxtSearchSellerSku_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSearchSellerSku.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim li_product_id_ As String
            Dim mysqlmd As New MySqlCommand
            Dim mysqlmd_source As New MySqlCommand
            Dim mysqlmd_destination As New MySqlCommand
            ' The id is read from between "*" and " -", as in "BC-01 *42 -> Blue Cup".
            li_product_id_ = _ScrapBetween(TxtSearchSellerSku.Text, "*", " -")

            Dim li_source_location As Integer = CInt(SourceLocationCB.SelectedValue.ToString)
            Dim li_destination_location As Integer = CInt(DestinationLocationCB.SelectedValue.ToString)

            Dim s_source_location_name As String
            Dim s_destination_location_name As String
            'SOURCE LOCATION
            If li_source_location = 0 Then
                MsgBox("Selecciona la ubicación de origen para esta linea", vbOKOnly + vbInformation, "Aviso")
                TxtSearchSellerSku.Text = ""
                TxtSearchSellerSku.Focus()
                Exit Sub
            End If

            'DESTINATION LOCATION
            If li_destination_location = 0 Then
                MsgBox("Selecciona la ubicación de destino para esta linea", vbOKOnly + vbInformation, "Aviso")
                TxtSearchSellerSku.Text = ""
                TxtSearchSellerSku.Focus()
                Exit Sub
            End If

            mysqlmd_source.CommandText = "select location_name from mu_v_locationinfo where active=1 and location_id = " & li_source_location
            s_source_location_name = _execScalar(mysqlmd_source)

            mysqlmd_destination.CommandText = "select location_name from mu_v_locationinfo where active=1 and location_id = " & li_destination_location
            s_destination_location_name = _execScalar(mysqlmd_destination)


            Dim ds_product_info_ As DataSet

            Dim ln_cuenta_ As Integer
            With mysqlmd
                .CommandText = "SELECT * FROM v_getProductListFull_2 WHERE product_id = @product_id"
                .Parameters.AddWithValue("@product_id", li_product_id_)

            End With
            ds_product_info_ = _GetDataSet(mysqlmd, "ds_product_info")
            ln_cuenta_ = ds_product_info_.Tables(0).Rows.Count
            If ln_cuenta_ <= 0 Then
                GroupBox3.Text = "0 Items"
                MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
            Else

                ' Quantity "1" and line_id "0", as for lines added by product name.
                Dim row1 As String() = {ds_product_info_.Tables(0).Rows(0).Item("product_id"),
                            ds_product_info_.Tables(0).Rows(0).Item("seller_sku"),
                            ds_product_info_.Tables(0).Rows(0).Item("product_name"),
                            ds_product_info_.Tables(0).Rows(0).Item("supplier_name"),
                            "1",
                            "0",
                            s_source_location_name,
                            li_source_location,
                            s_destination_location_name,
                            li_destination_location}

                DataGridView1.Rows.Add(row1)
                TxtSearchSellerSku.Text = ""
                TxtSearchSellerSku.Focus()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Same flow again for TxtSearchSku, whose suggestions begin with the id itself.
    ''' </summary>
    Private Sub TxtSearchSku_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSearchSku.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim li_product_id_ As String
            Dim mysqlmd As New MySqlCommand
            Dim mysqlmd_source As New MySqlCommand
            Dim mysqlmd_destination As New MySqlCommand
            ' For "42 *42 -> BC-01", the id read from between the markers is 42.
            li_product_id_ = _ScrapBetween(TxtSearchSku.Text, "*", " -")

            Dim li_source_location As Integer = CInt(SourceLocationCB.SelectedValue.ToString)
            Dim li_destination_location As Integer = CInt(DestinationLocationCB.SelectedValue.ToString)

            Dim s_source_location_name As String
            Dim s_destination_location_name As String
            'SOURCE LOCATION
            If li_source_location = 0 Then
                MsgBox("Selecciona la ubicación de origen para esta linea", vbOKOnly + vbInformation, "Aviso")
                TxtSearchSku.Text = ""
                TxtSearchSku.Focus()
                Exit Sub
            End If

            'DESTINATION LOCATION
            If li_destination_location = 0 Then
                MsgBox("Selecciona la ubicación de destino para esta linea", vbOKOnly + vbInformation, "Aviso")
                TxtSearchSku.Text = ""
                TxtSearchSku.Focus()
                Exit Sub
            End If

            mysqlmd_source.CommandText = "select location_name from mu_v_locationinfo where active=1 and location_id = " & li_source_location
            s_source_location_name = _execScalar(mysqlmd_source)

            mysqlmd_destination.CommandText = "select location_name from mu_v_locationinfo where active=1 and location_id = " & li_destination_location
            s_destination_location_name = _execScalar(mysqlmd_destination)


            Dim ds_product_info_ As DataSet

            Dim ln_cuenta_ As Integer
            With mysqlmd
                .CommandText = "SELECT * FROM v_getProductListFull_2 WHERE product_id = @product_id"
                .Parameters.AddWithValue("@product_id", li_product_id_)

            End With
            ds_product_info_ = _GetDataSet(mysqlmd, "ds_product_info")
            ln_cuenta_ = ds_product_info_.Tables(0).Rows.Count
            If ln_cuenta_ <= 0 Then
                GroupBox3.Text = "0 Items"
                MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
            Else

                Dim row1 As String() = {ds_product_info_.Tables(0).Rows(0).Item("product_id"),
                            ds_product_info_.Tables(0).Rows(0).Item("seller_sku"),
                            ds_product_info_.Tables(0).Rows(0).Item("product_name"),
                            ds_product_info_.Tables(0).Rows(0).Item("supplier_name"),
                            "1",
                            "0",
                            s_source_location_name,
                            li_source_location,
                            s_destination_location_name,
                            li_destination_location}

                DataGridView1.Rows.Add(row1)
                TxtSearchSku.Text = ""
                TxtSearchSku.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Saving runs in three stages: a stock check for every line, a write of the header and then
    ''' the detail lines, and finally _doTransfer. A failure in the first stage stops before
    ''' anything is written.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim source_location As Integer = CInt(SourceLocationCB.SelectedValue)
        Dim destination_location As Integer = CInt(DestinationLocationCB.SelectedValue)
        Dim s_Reference As String = TransReferenceTxt.Text
        Dim s_comments As String = CommentsTXT.Text

        ' The reference must be at least 4 characters long: "AB12" passes and "AB1" is rejected.
        If Len(s_Reference) < 4 Then
            MsgBox("Escriba la referencia para esta transferencia", vbCritical, "Error")
            TransReferenceTxt.Focus()
            Exit Sub
        End If
        Dim li_cuenta_ As Integer = 0
        Dim li_pgb_cuenta_ As Integer = 0
        Dim i As Integer = 0
        ' Rows.Count is read again on each pass and becomes the bar maximum, so the bar shows "n
        ' de total" for the current line.
        While i <= DataGridView1.Rows.Count - 1

            li_cuenta_ = DataGridView1.Rows.Count
            pgbtransferencias.Maximum = li_cuenta_
            pgbtransferencias.Visible = True
            li_pgb_cuenta_ += 1
            pgbtransferencias.ShowProgressIndicators = True
            pgbtransferencias.SeparatorColor1 = Color.FromArgb(239, 239, 239)
            pgbtransferencias.SeparatorWidth = 0
            pgbtransferencias.StepWidth = 1
            pgbtransferencias.Step = 1
            pgbtransferencias.Value1 = li_pgb_cuenta_
            pgbtransferencias.TextAlignment = ContentAlignment.BottomCenter
            pgbtransferencias.Text = "Validando Stock : " + li_pgb_cuenta_.ToString + " de " + li_cuenta_.ToString
            pgbtransferencias.Refresh()
            pgbtransferencias.Show()

            Dim prod_id As Integer = DataGridView1.Rows(i).Cells("product_id").Value
            Dim qty As Integer = DataGridView1.Rows(i).Cells("quantity").Value
            Dim seller_sku As String = DataGridView1.Rows(i).Cells("seller_sku").Value
            Dim line_id As Integer = DataGridView1.Rows(i).Cells("line_id").Value
            ' These assignments overwrite the combo values read above. After the loop,
            ' source_location and destination_location hold the last grid row's locations, and
            ' those are what the header receives. With an empty grid, they keep the combo
            ' selections.
            source_location = DataGridView1.Rows(i).Cells("source_location_id").Value
            destination_location = DataGridView1.Rows(i).Cells("destination_location_id").Value
            '    VALIDATE STOCK
            If ds_userinfo.Tables(0).Rows(0).Item("warehouse_changestock") = 1 Then
                ' Each line is checked against its own quantity only. Lines that share a product
                ' and source are summed later, in _doTransfer.
                If _inStock(prod_id, source_location, qty) Then
                    '  validation succes
                Else
                    MsgBox("No se puede realizar esta transferencia porque no hay suficiente inventario en el origen: " + seller_sku, vbOKOnly)
                    pgbtransferencias.Visible = False
                    li_cuenta_ = 0
                    li_pgb_cuenta_ = 0
                    pgbtransferencias.Refresh()
                    Exit Sub
                End If

            Else
                MsgBox("No tiene privilegios para modificar el inventario (warehouse_changestock=0)", vbOKOnly)
                pgbtransferencias.Visible = False
                li_cuenta_ = 0
                li_pgb_cuenta_ = 0
                pgbtransferencias.Refresh()
                Exit Sub
            End If
            i += 1
        End While

        pgbtransferencias.Visible = False
        li_cuenta_ = 0
        li_pgb_cuenta_ = 0
        pgbtransferencias.Refresh()


        'first load header
        Dim transfer_id As Integer


        ' For a new transfer, the returned id is written to TransferIDTxt, which _doTransfer
        ' reads. For an existing transfer, the header is updated and its stored detail rows are
        ' removed, so the loop below rewrites the full set from the grid.
        If SourceLBL.Text = 1 Then 'solo cuando es nuevo
            transfer_id = _addTransferHeader(s_Reference, s_comments, source_location, destination_location)
            TransferIDTxt.Text = transfer_id
        Else
            transfer_id = TransferIDTxt.Text
            _updTransferHeader(transfer_id, s_Reference, s_comments, source_location, destination_location)
            _cleanTransferDetailRows(transfer_id)
        End If

        'then detail

        Dim li_cuenta As Integer = 0
        Dim li_pgb_cuenta = 0
        Dim j As Integer = 0
        ' Every grid row is written as a detail line under transfer_id, with its own product,
        ' quantity and locations.
        While j <= DataGridView1.Rows.Count - 1

            li_cuenta = DataGridView1.Rows.Count
            pgbtransferencias.Maximum = li_cuenta
            pgbtransferencias.Visible = True
            li_pgb_cuenta += 1
            pgbtransferencias.ShowProgressIndicators = True
            pgbtransferencias.SeparatorColor1 = Color.FromArgb(239, 239, 239)
            pgbtransferencias.SeparatorWidth = 0
            pgbtransferencias.StepWidth = 1
            pgbtransferencias.Step = 1
            pgbtransferencias.Value1 = li_pgb_cuenta
            pgbtransferencias.TextAlignment = ContentAlignment.BottomCenter
            pgbtransferencias.Text = "Agregando Lineas de Transferencia  : " + li_pgb_cuenta.ToString + " de " + li_cuenta.ToString
            pgbtransferencias.Refresh()
            pgbtransferencias.Show()

            Dim prod_id As Integer = DataGridView1.Rows(j).Cells("product_id").Value
            Dim qty As Integer = DataGridView1.Rows(j).Cells("quantity").Value
            Dim seller_sku As String = DataGridView1.Rows(j).Cells("seller_sku").Value
            Dim line_id As Integer = DataGridView1.Rows(j).Cells("line_id").Value
            source_location = DataGridView1.Rows(j).Cells("source_location_id").Value
            destination_location = DataGridView1.Rows(j).Cells("destination_location_id").Value
            ' Both branches insert the line as new, because an existing transfer's lines were
            ' removed above.
            If SourceLBL.Text = 1 Then ' nueva linea 
                _addTransferDetailRow(transfer_id, prod_id, qty, source_location, destination_location)
            Else
                _addTransferDetailRow(transfer_id, prod_id, qty, source_location, destination_location)
            End If
            j += 1
        End While

        pgbtransferencias.Visible = False
        li_cuenta = 0
        li_pgb_cuenta = 0
        pgbtransferencias.Refresh()

        ' _doTransfer asks for confirmation first. If the user answers No, the saved transfer
        ' keeps its status and no stock moves, but this method still shows the saved message and
        ' disposes the form.
        _doTransfer()

        MsgBox("Se guardo correctamente informacion: " & transfer_id, vbInformation, "Transferencias")


        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Posts the saved transfer. After a Yes answer, it checks stock again using combined
    ''' quantities, applies each line through _ProductStockUpdate, and then sets current_status to
    ''' 2. Load reads that status to disable saving.
    ''' </summary>
    Private Sub _doTransfer()

        'IF CLICK YES
        '1-CHECK ALL LINES STOCK
        '2-SETS STOCK IN ORIGIN
        '3-SET STOCK FOR DESTINATION
        '4-MARK TRANSFER AS "DONE" with current_status -> 2

        Dim iResponse As Integer = RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)
        ' Answering No exits before any check or stock update.
        If iResponse = DialogResult.No Then Exit Sub
        ' TransferIDTxt must already hold the id that Button1_Click set or loaded.
        Dim transfer_id As Integer = TransferIDTxt.Text
        Dim comments As String = CommentsTXT.Text
        Dim referencia As String = TransReferenceTxt.Text

        Dim li_cuenta As Integer = 0
        Dim li_pgb_cuenta As Integer = 0

        ' first
        Dim i As Integer = 0
        While i <= DataGridView1.Rows.Count - 1

            li_cuenta = DataGridView1.Rows.Count
            pgbtransferencias.Maximum = li_cuenta
            pgbtransferencias.Visible = True
            li_pgb_cuenta += 1
            pgbtransferencias.ShowProgressIndicators = True
            pgbtransferencias.SeparatorColor1 = Color.FromArgb(239, 239, 239)
            pgbtransferencias.SeparatorWidth = 0
            pgbtransferencias.StepWidth = 1
            pgbtransferencias.Step = 1
            pgbtransferencias.Value1 = li_pgb_cuenta
            pgbtransferencias.TextAlignment = ContentAlignment.BottomCenter
            pgbtransferencias.Text = "Segunda Validacion de Stock : " + li_pgb_cuenta.ToString + " de " + li_cuenta.ToString
            pgbtransferencias.Refresh()
            pgbtransferencias.Show()

            Dim prod_id As Integer = DataGridView1.Rows(i).Cells("product_id").Value
            Dim qty As Integer = DataGridView1.Rows(i).Cells("quantity").Value
            Dim seller_sku As String = DataGridView1.Rows(i).Cells("seller_sku").Value
            Dim line_id As Integer = DataGridView1.Rows(i).Cells("line_id").Value
            Dim source_location As Integer = DataGridView1.Rows(i).Cells("source_location_id").Value
            Dim destination_location As Integer = DataGridView1.Rows(i).Cells("destination_location_id").Value
            ' Lines for the same product and source are checked against their combined quantity.
            Dim li_total_qty As Integer = 0
            ' Sums the quantities of rows 0..i that have the same product and source. For example,
            ' with two rows for product 42 from location 3 with quantities 5 and 4, row 0 checks 5
            ' and row 1 checks 9. The last matching row therefore checks the full amount leaving
            ' that source.
            For k As Integer = 0 To i
                If CInt(DataGridView1.Rows(k).Cells("product_id").Value) = prod_id AndAlso CInt(DataGridView1.Rows(k).Cells("source_location_id").Value) = source_location Then li_total_qty += CInt(DataGridView1.Rows(k).Cells("quantity").Value)
            Next
            '    VALIDATE STOCK
            If ds_userinfo.Tables(0).Rows(0).Item("warehouse_changestock") = 1 Then
                ' Any failure in this loop exits before any stock is changed.
                If _inStock(prod_id, source_location, li_total_qty) Then
                    '  validation succes
                Else
                    MsgBox("No se puede realizar esta transferencia porque no hay suficiente inventario en el origen: " + seller_sku, vbOKOnly)
                    Exit Sub
                End If

            Else
                MsgBox("No tiene privilegios para modificar el inventario (warehouse_changestock=0)", vbOKOnly)
                Exit Sub
            End If
            i += 1
        End While

        pgbtransferencias.Visible = False
        li_cuenta = 0
        li_pgb_cuenta = 0
        pgbtransferencias.Refresh()

        Dim j As Integer = 0
        ' Stock is changed line by line in grid order.
        While j <= DataGridView1.Rows.Count - 1

            li_cuenta = DataGridView1.Rows.Count
            pgbtransferencias.Maximum = li_cuenta
            pgbtransferencias.Visible = True
            li_pgb_cuenta += 1
            pgbtransferencias.ShowProgressIndicators = True
            pgbtransferencias.SeparatorColor1 = Color.FromArgb(239, 239, 239)
            pgbtransferencias.SeparatorWidth = 0
            pgbtransferencias.StepWidth = 1
            pgbtransferencias.Step = 1
            pgbtransferencias.Value1 = li_pgb_cuenta
            pgbtransferencias.TextAlignment = ContentAlignment.BottomCenter
            pgbtransferencias.Text = "Actualizando Stock : " + li_pgb_cuenta.ToString + " de " + li_cuenta.ToString
            pgbtransferencias.Refresh()
            pgbtransferencias.Show()

            Dim prod_id As Integer = DataGridView1.Rows(j).Cells("product_id").Value
            Dim qty As Integer = DataGridView1.Rows(j).Cells("quantity").Value
            Dim seller_sku As String = DataGridView1.Rows(j).Cells("seller_sku").Value
            Dim line_id As Integer = DataGridView1.Rows(j).Cells("line_id").Value
            Dim source_location As Integer = DataGridView1.Rows(j).Cells("source_location_id").Value
            Dim destination_location As Integer = DataGridView1.Rows(j).Cells("destination_location_id").Value
            '    VALIDATE STOCK
            If ds_userinfo.Tables(0).Rows(0).Item("warehouse_changestock") = 1 Then
                ' Each line is checked again just before its update, using that line's own
                ' quantity.
                If _inStock(prod_id, source_location, qty) Then
                    '  validation succes
                    _ProductStockUpdate(prod_id, qty, 2, transfer_id, "Ref:" & referencia & " - " & comments, source_location, destination_location)
                Else
                    ' Exiting here keeps the updates already applied to earlier lines and leaves
                    ' the header status unchanged.
                    MsgBox("No se puede realizar esta transferencia porque no hay suficiente inventario en el origen: " + seller_sku, vbOKOnly)
                    Exit Sub
                End If

            Else
                MsgBox("No tiene privilegios para modificar el inventario (warehouse_changestock=0)", vbOKOnly)
                Exit Sub
            End If
            j += 1
        End While

        pgbtransferencias.Visible = False
        li_cuenta = 0
        li_pgb_cuenta = 0
        pgbtransferencias.Refresh()

        Dim mysqlCommand As New MySqlCommand
        ' Status 2 is written only after every line has been updated.
        mysqlCommand.CommandText = "UPDATE `transfer_header` SET " & " current_status = 2 WHERE transfer_id = " & transfer_id
        _InsertUpdateData(mysqlCommand)

        MsgBox("Se completo la transferencia", vbOKOnly)


        ' On return, Button1_Click goes on to show its own saved message.
        Me.Dispose()


    End Sub

    Private Sub WarehouseTransferForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Closing the form disposes it, whichever path closed it.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Adds one grid line per Excel row, each using the source and destination currently selected
    ''' in the combos. Each row needs numeric product_id and quantity columns. A bad row stops the
    ''' import, and the lines already added stay in the grid.
    ''' </summary>
    Private Sub cmdImportarExcel_Click(sender As Object, e As EventArgs) Handles cmdImportarExcel.Click

        Try
            Dim mysqlmdsource As New MySqlCommand
            Dim ds_product_info_ As New DataSet
            Dim ln_cuenta_ As Integer
            Dim li_source_location As Integer
            Dim li_destination_location As Integer

            Dim s_source_location_name As String
            Dim s_destination_location_name As String

            ' Both locations must be chosen before the file dialog opens.
            li_source_location = CInt(SourceLocationCB.SelectedValue.ToString)
            li_destination_location = CInt(DestinationLocationCB.SelectedValue.ToString)
            'SOURCE LOCATION
            If li_source_location = 0 Then
                MsgBox("Selecciona la ubicación de origen para las lineas en el excel", vbOKOnly + vbInformation, "Aviso")
                SourceLocationCB.Focus()
                Exit Sub
            End If

            'DESTINATION LOCATION
            If li_destination_location = 0 Then
                MsgBox("Selecciona la ubicación de destino para las lineas en el excel", vbOKOnly + vbInformation, "Aviso")
                DestinationLocationCB.Focus()
                Exit Sub
            End If

            ' These names fill the display columns of every imported line.
            mysqlmdsource.CommandText = "select location_name from mu_v_locationinfo where active=1 and location_id = " & li_source_location
            s_source_location_name = _execScalar(mysqlmdsource)

            mysqlmdsource.CommandText = "select location_name from mu_v_locationinfo where active=1 and location_id = " & li_destination_location
            s_destination_location_name = _execScalar(mysqlmdsource)

            'Importar Excel 

            Dim op As New RadOpenFileDialog With {.Filter = "Archivos de Excel (*.xls, *.xlsx)|*.xls;*.xlsx", .FilterIndex = 1}


            If op.ShowDialog = DialogResult.OK Then

                Dim excel As New clsImportaExcel
                ' hoja is a Byte. When the first call reports more than 1, the user is asked for a
                ' sheet number, with 1 as the default. A non-numeric answer, or one outside the
                ' Byte range, throws, and the outer Catch shows the error.
                Dim hoja As Byte = excel.VerificaExcel(op.FileName)
                If hoja > 1 Then hoja = InputBox("Este archivo tiene mas de una hoja. Seleccione la hoja que desea importar.", "Archivo con varias hojas", 1)

                Dim dtExcel As New DataTable
                dtExcel = excel.ExcelADatatableTransferencias(op.FileName, hoja)
                Dim li_cuenta_ As Integer = 0
                Dim li_pgb_cuenta_ As Integer = 0


                ' A result of Nothing is reported as an invalid file, and no lines are added.
                If Not IsNothing(dtExcel) Then
                    li_cuenta_ = dtExcel.Rows.Count

                    ' The bar is sized to the sheet's row count and advanced once per row.
                    For Each r As DataRow In dtExcel.Rows
                        pgbtransferencias.Maximum = li_cuenta_
                        pgbtransferencias.Visible = True
                        li_pgb_cuenta_ += 1
                        pgbtransferencias.ShowProgressIndicators = True
                        pgbtransferencias.SeparatorColor1 = Color.FromArgb(239, 239, 239)
                        pgbtransferencias.SeparatorWidth = 0
                        pgbtransferencias.StepWidth = 1
                        pgbtransferencias.Step = 1
                        pgbtransferencias.Value1 = li_pgb_cuenta_
                        pgbtransferencias.TextAlignment = ContentAlignment.BottomCenter
                        pgbtransferencias.Text = "Importando : " + li_pgb_cuenta_.ToString + " de " + li_cuenta_.ToString
                        pgbtransferencias.Refresh()
                        pgbtransferencias.Show()

                        Dim mysqlmd1 As New MySqlCommand
                        Dim li_product_id_ As String
                        Dim li_qty_ As String
                        Try
                            ' The parsed integers are stored in String variables. A missing
                            ' column, or an empty or non-numeric cell, throws here; the message is
                            ' shown and the import stops.
                            li_product_id_ = Integer.Parse(r.Item("product_id"))
                            li_qty_ = Integer.Parse(r.Item("quantity"))
                        Catch ex As Exception
                            li_product_id_ = 0
                            li_qty_ = 0
                            MsgBox("se requiere por lo menos las columanas product_id y quantity, con valores validos numericos validos, revise el contenido de su archivo.", vbCritical, "Error al leer el archivo")
                            Exit Sub
                        End Try


                        ' A zero id or quantity is rejected. The strings are compared numerically,
                        ' so "0" matches, while negative quantities pass this check.
                        If li_product_id_ = 0 Or li_qty_ = 0 Then
                            MsgBox("se requiere por lo menos las columanas product_id y quantity, con valores validos numericos validos, revise el contenido de su archivo.", vbCritical, "Error al leer el archivo")
                            Exit Sub
                        End If

                        ' The names are looked up again for every row. The ids are the same each
                        ' time, so the values match those read before the loop.
                        mysqlmdsource.CommandText = "select location_name from mu_v_locationinfo where active=1 and location_id = " & li_source_location
                        s_source_location_name = _execScalar(mysqlmdsource)

                        mysqlmdsource.CommandText = "select location_name from mu_v_locationinfo where active=1 and location_id = " & li_destination_location
                        s_destination_location_name = _execScalar(mysqlmdsource)

                        mysqlmd1.CommandText = "SELECT * FROM v_getProductListFull_2 WHERE product_id = @product_id"
                        mysqlmd1.Parameters.AddWithValue("@product_id", li_product_id_)


                        ds_product_info_ = _GetDataSet(mysqlmd1, "ds_product_info")
                        ln_cuenta_ = ds_product_info_.Tables(0).Rows.Count
                        ' An unknown product id stops the import, and the message names that id.
                        If ln_cuenta_ <= 0 Then
                            GroupBox3.Text = "0 Items"
                            MsgBox("No se encontros el producto " & li_product_id_ & ", Revise el contenido de su archivo", vbCritical, "Sin resultados")
                            Exit Sub
                        End If

                        ' The quantity comes from the sheet and line_id is "0", the same layout
                        ' the search boxes produce.
                        Dim row1 As String() = {ds_product_info_.Tables(0).Rows(0).Item("product_id"),
                                        ds_product_info_.Tables(0).Rows(0).Item("seller_sku"),
                                        ds_product_info_.Tables(0).Rows(0).Item("product_name"),
                                        ds_product_info_.Tables(0).Rows(0).Item("supplier_name"),
                                        li_qty_,
                                        "0",
                                        s_source_location_name,
                                        li_source_location,
                                        s_destination_location_name,
                                        li_destination_location}

                        DataGridView1.Rows.Add(row1)
                        DataGridView1.Refresh()

                    Next


                    RadMessageBox.Show("Archivo importado correctamente.", "Archivo importado", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Info)

                    ' The bar is hidden only on these two paths; an early Exit Sub above skips
                    ' this step.
                    pgbtransferencias.Visible = False
                    li_cuenta_ = 0
                    li_pgb_cuenta_ = 0
                    pgbtransferencias.Refresh()

                Else
                    RadMessageBox.Show("Archivo invalido revise su contenido.", "Archivo NO importado", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)

                    pgbtransferencias.Visible = False
                    li_cuenta_ = 0
                    li_pgb_cuenta_ = 0
                    pgbtransferencias.Refresh()
                End If

            End If

        Catch ex As Exception
            ' Any other exception in the import, such as an invalid sheet number, is shown with
            ' its message.
            RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)


        End Try
    End Sub


End Class
