' Lists marketplace publications joined to local product data, lets the user filter and check
' rows, and then either pushes bulk status or stock changes through the _Meli_ helpers or exports
' the checked rows to a text file. On load, the supplier and status list boxes are filled and the
' action controls are enabled or disabled by permission. Button3 builds and runs the filtered
' query, then binds the grid. Button2 and Button5 both read the grid's "chk" column, so they only
' act after a search has built the grid and rows have been checked.
Imports MerchantBLLWPF
Imports MySqlConnector
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Public Class CatPublicacionesML
    Public ds_category_list As DataSet
    Private Sub ProductListfrm_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim sc1_ As New MySqlCommand, sc2_ As New MySqlCommand
        Dim ds_supplier_list, ds_status_list As DataSet
        sc1_.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        ds_supplier_list = _GetDataSet(sc1_, "ds_supplier_list")

        With SupplierIdLB
            .DataSource = ds_supplier_list.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        sc2_.CommandText = "SELECT '--Todos--' AS 'status_name' UNION SELECT status_name FROM product_mkp_status WHERE mkp = 'ML' ORDER BY 1;"
        ds_status_list = _GetDataSet(sc2_, "ds_status_list")

        With ChannelStatusLB
            .DataSource = ds_status_list.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "status_name"
            .SelectedIndex = 0
        End With

        ' Reads the permission flag from the first row of the user info set. A value of 0 disables
        ' the action selector and the bulk-change button, so that user can only search and export.
        If ds_userinfo.Tables(0).Rows(0).Item("product_publication_actions") = 0 Then
            ActionMerchantCB.Enabled = False
            Button2.Enabled = False
        Else
            ActionMerchantCB.Enabled = True
            Button2.Enabled = True
        End If

        LogisticTypeCB.SelectedIndex = 0
        LoadFlagLbl.Text = 1
    End Sub

    Private Sub Button3_Click_1(sender As Object, e As EventArgs) Handles Button3.Click
        _LoadDataGridViewProductList()
    End Sub

    ''' <summary>
    ''' Clears the old columns and data first, so a search that finds nothing leaves an empty grid
    ''' rather than the previous result.
    ''' </summary>
    Sub _LoadDataGridViewProductList()
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        Dim ds_productlist As DataSet, sc1_ As New MySqlCommand, row_Count As Integer,
            searchStr, itemid_list, supplier_id_list, channel_status_list,
            selected_logistic_type As String

        If IsDBNull(LogisticTypeCB.SelectedItem.ToString()) Or IsNothing(LogisticTypeCB.SelectedItem.ToString()) Then selected_logistic_type = "" Else selected_logistic_type = LogisticTypeCB.SelectedItem.ToString()

        ' Joins the selected supplier ids with a trailing comma and then cuts the last character.
        ' For example, ids 3 and 7 give "3,7," and then "3,7". Selecting only the placeholder
        ' gives "0", which the filter below treats as no supplier filter.
        supplier_id_list = SupplierIdLB.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("supplier_id") & ","))
        If supplier_id_list.Length > 0 Then supplier_id_list = supplier_id_list.Substring(0, supplier_id_list.Length - 1)

        channel_status_list = ChannelStatusLB.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("status_name") & "','"))
        If channel_status_list.Length > 0 Then channel_status_list = channel_status_list.Substring(0, channel_status_list.Length - 2)

        searchStr = SearchTxt.Text
        ' Left-joins the marketplace items to the product list on seller_custom_field =
        ' seller_sku. An item with no matching product still appears, but its product columns come
        ' back NULL, which is why the bulk action treats NULL product_id and qty_available as 0.
        ' The qty_available subquery sums quantities from warehouses 1, 28 and 11 in location
        ' types 1 and 6.
        sc1_.CommandText = "SELECT
	                        `b`.`is_kit` AS `is_kit`,
	                        `b`.`product_id` AS `product_id`,
	                        `b`.`supplier_id` AS `supplier_id`,
	                        `b`.`supplier_name` AS `supplier_name`,
	                        `a`.`CuentaMLM` AS `user`,
	                        `a`.`TiedaOficialMLM` AS `official_store`,
	                        `a`.`IDMLM` AS `item_id`,
	                        `a`.`variation_id` AS `variation_id`,
	                        `a`.`Tipo_de_PublicacionMLM` AS `type_publication`,
	                        `a`.`categoriaMLM` AS `category`,
	                        `a`.`NombreMLM` AS `Name`,
	                        `a`.`Variacion1MLM` AS `variation_1`,
	                        `a`.`Variacion2MLM` AS `variation_2`,
	                        `a`.`CantidadMLM` AS `qty`,
	                        `a`.`CantidadVendidaMLM` AS `sold_quantity`,
	                        `a`.`seller_custom_field` AS `seller_custom_field`,
	                        `a`.`SalePriceMLM` AS `sale_price`,
	                        `a`.`PriceMLM` AS `price`,
	                        `a`.`LogisticaMLM` AS `logistic_type`,
	                        `a`.`Estado_de_la_publicacionMLM` AS `status`,
	                        `a`.`Ultima_ActualizacionMLM` AS `date_upd`,
	                        `a`.`FechadeCreacion` AS `date_created`,
	                        `a`.`CostoEnvioMLM` AS `shipping_cost`,
	                        `b`.`class` AS `class`,
                            b.product_name,
                            b.seller_sku,
                            a.permalink,
                            (
	                        SELECT
		                        sum( `pi_x6`.`quantity` ) 
	                        FROM
		                        `mu_v_product_to_location` `pi_x6` 
	                        WHERE
		                        ((
				                        `pi_x6`.`warehouse_type_id` = 1 
				                        ) 
			                        AND (
			                        `pi_x6`.`location_type_id` IN ( 1, 6 )) 
			                        AND (
			                        `pi_x6`.`warehouse_id` IN ( 1, 28, 11 )) 
		                        AND ( `pi_x6`.`product_id` = `b`.`product_id` ))) AS `qty_available` 
                        FROM
	                        (
		                        `mu_v_meliitemvariation_3` `a`
		                        LEFT JOIN `v_getProductListFull_2` `b` ON ((
				                        `a`.`seller_custom_field` = `b`.`seller_sku` 
			                        )))
                        WHERE 1=1 "

        ' Search text of three characters or fewer is ignored. Longer text is split on commas, and
        ' each trimmed part becomes its own parameter for the id matches. The whole string is used
        ' for the LIKE matches. For example, "MLM123, 45" binds @search_id0 = "MLM123" and
        ' @search_id1 = "45", and the LIKE clauses look for "MLM123, 45".
        If Len(searchStr) > 3 Then
            Dim search_ids() As String = searchStr.Split(","c)
            itemid_list = ""
            For p As Integer = 0 To search_ids.Length - 1
                If p > 0 Then itemid_list &= ","
                itemid_list &= "@search_id" & p
                sc1_.Parameters.AddWithValue("@search_id" & p, search_ids(p).Trim())
            Next
            sc1_.Parameters.AddWithValue("@search_str", searchStr)
            sc1_.CommandText += " AND (b.product_id in (" & itemid_list & ") OR `a`.`IDMLM` in (" & itemid_list & ") OR `a`.`NombreMLM` LIKE CONCAT('%', @search_str, '%') OR b.product_name LIKE CONCAT('%', @search_str, '%') OR b.seller_sku LIKE CONCAT('%', @search_str, '%') OR `a`.`IDMLM` LIKE CONCAT('%', @search_str, '%'))"
        End If
        ' The logistic filter is added only for the two named values. Any other selection leaves
        ' logistic type unfiltered.
        If selected_logistic_type = "drop_off" Or selected_logistic_type = "fulfillment" Then sc1_.CommandText += " AND (`a`.`LogisticaMLM` = '" & selected_logistic_type & "')"
        If Len(supplier_id_list) > 0 And supplier_id_list <> "0" Then sc1_.CommandText += " AND (`b`.`supplier_id` in (" & supplier_id_list & "))"
        ' The status filter binds each selected item as its own @status_n parameter, reading the
        ' list box items directly rather than the joined string. The joined string is only used to
        ' decide whether to filter.
        If Len(channel_status_list) > 0 And channel_status_list <> "0" Then
            If channel_status_list <> "--Todos--'" Then
                Dim status_param_list As String = ""
                Dim status_index As Integer = 0
                For Each status_item As RadListDataItem In ChannelStatusLB.SelectedItems
                    If status_index > 0 Then status_param_list &= ","
                    status_param_list &= "@status_" & status_index
                    sc1_.Parameters.AddWithValue("@status_" & status_index, status_item("status_name"))
                    status_index += 1
                Next
                sc1_.CommandText += " AND (`a`.`Estado_de_la_publicacionMLM` in (" & status_param_list & "))"
            End If
        End If

        ' These two filters repeat the qty_available subquery so the WHERE clause can test it.
        ' Under SQL comparison rules, a row whose sum is NULL (no matching location rows or no
        ' joined product) matches neither > 0 nor <= 0.
        If Inventory1RB.IsChecked Then
            sc1_.CommandText += " AND ((
	                        SELECT
		                        sum( `pi_x6`.`quantity` ) 
	                        FROM
		                        `mu_v_product_to_location` `pi_x6` 
	                        WHERE
		                        ((
				                        `pi_x6`.`warehouse_type_id` = 1 
				                        ) 
			                        AND (
			                        `pi_x6`.`location_type_id` IN ( 1, 6 )) 
			                        AND (
			                        `pi_x6`.`warehouse_id` IN ( 1, 28, 11 )) 
		                        AND ( `pi_x6`.`product_id` = `b`.`product_id` ))) >0 )"
        ElseIf Inventory0RB.IsChecked Then
            sc1_.CommandText += " AND ((
	                        SELECT
		                        sum( `pi_x6`.`quantity` ) 
	                        FROM
		                        `mu_v_product_to_location` `pi_x6` 
	                        WHERE
		                        ((
				                        `pi_x6`.`warehouse_type_id` = 1 
				                        ) 
			                        AND (
			                        `pi_x6`.`location_type_id` IN ( 1, 6 )) 
			                        AND (
			                        `pi_x6`.`warehouse_id` IN ( 1, 28, 11 )) 
		                        AND ( `pi_x6`.`product_id` = `b`.`product_id` ))) <=0 )"
        End If
        ' Orders by the second selected column, product_id.
        sc1_.CommandText += " ORDER BY 2"
        ds_productlist = _GetDataSet(sc1_, "ds_productlist")
        row_Count = ds_productlist.Tables(0).Rows.Count
        ' An empty result stops before any columns are built, so the grid stays cleared.
        If row_Count <= 0 Then
            Me.GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
            Exit Sub
        End If
        Me.GroupBox2.Text = "Resultado: " & row_Count & " registros"

        'Declaramos que las columnas las crearemos manualmente
        DataGridView1.AutoGenerateColumns = False

        'Indicamos que tendremos las columnas necesarias
        DataGridView1.ColumnCount = 14

        ' ColumnCount = 14 creates columns 0 to 13. Inserting the checkbox at position 0 shifts
        ' them to 1 to 14, which is why the settings below run through index 14. Other handlers
        ' find the checkbox by the name "chk" or by index 0.
        Dim checkboxColumn = New DataGridViewCheckBoxColumn()
        checkboxColumn.HeaderText = ""
        checkboxColumn.Width = 25
        checkboxColumn.Name = "chk"
        DataGridView1.Columns.Insert(0, checkboxColumn)

        DataGridView1.Columns(1).Name = "product_id"
        DataGridView1.Columns(1).HeaderText = "SKU"
        DataGridView1.Columns(1).DataPropertyName = "product_id"
        DataGridView1.Columns(1).ReadOnly = True

        DataGridView1.Columns(2).Name = "seller_sku"
        DataGridView1.Columns(2).HeaderText = "SellerSku"
        DataGridView1.Columns(2).DataPropertyName = "seller_sku"
        DataGridView1.Columns(2).Width = 70
        DataGridView1.Columns(2).ReadOnly = True

        DataGridView1.Columns(3).Name = "product_name"
        DataGridView1.Columns(3).HeaderText = "Item"
        DataGridView1.Columns(3).DataPropertyName = "product_name"
        DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet

        DataGridView1.Columns(4).Name = "status"
        DataGridView1.Columns(4).HeaderText = "EstatusMKP"
        DataGridView1.Columns(4).DataPropertyName = "status"
        DataGridView1.Columns(4).ReadOnly = True

        DataGridView1.Columns(5).Name = "qty_available"
        DataGridView1.Columns(5).HeaderText = "InvAsignado"
        DataGridView1.Columns(5).DataPropertyName = "qty_available"
        DataGridView1.Columns(5).ReadOnly = True

        DataGridView1.Columns(6).Name = "class"
        DataGridView1.Columns(6).HeaderText = "Clase"
        DataGridView1.Columns(6).DataPropertyName = "class"
        DataGridView1.Columns(6).ReadOnly = True

        DataGridView1.Columns(7).Name = "item_id"
        DataGridView1.Columns(7).HeaderText = "Publicacion"
        DataGridView1.Columns(7).DataPropertyName = "item_id"
        DataGridView1.Columns(7).ReadOnly = True
        DataGridView1.Columns(7).Width = 50

        DataGridView1.Columns(8).Name = "sale_price"
        DataGridView1.Columns(8).HeaderText = "SalePrice"
        DataGridView1.Columns(8).DataPropertyName = "sale_price"
        DataGridView1.Columns(8).ReadOnly = True
        DataGridView1.Columns(8).Width = 50

        DataGridView1.Columns(9).Name = "price"
        DataGridView1.Columns(9).HeaderText = "Price"
        DataGridView1.Columns(9).DataPropertyName = "price"
        DataGridView1.Columns(9).ReadOnly = True
        DataGridView1.Columns(9).Width = 50

        DataGridView1.Columns(10).Name = "sold_quantity"
        DataGridView1.Columns(10).HeaderText = "CantVendidos"
        DataGridView1.Columns(10).DataPropertyName = "sold_quantity"
        DataGridView1.Columns(10).ReadOnly = False
        DataGridView1.Columns(10).AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader

        DataGridView1.Columns(11).Name = "logistic_type"
        DataGridView1.Columns(11).HeaderText = "TipoLogis"
        DataGridView1.Columns(11).DataPropertyName = "logistic_type"
        DataGridView1.Columns(11).AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader

        DataGridView1.Columns(12).Name = "date_upd"
        DataGridView1.Columns(12).HeaderText = "UltimaActualizacion"
        DataGridView1.Columns(12).DataPropertyName = "date_upd"
        DataGridView1.Columns(12).ReadOnly = True
        DataGridView1.Columns(12).Width = 50

        DataGridView1.Columns(13).Name = "variation_id"
        DataGridView1.Columns(13).HeaderText = "variation_id"
        DataGridView1.Columns(13).DataPropertyName = "variation_id"
        DataGridView1.Columns(13).ReadOnly = True

        ' The permalink stays hidden but bound, so a double-click on the publication column can
        ' open it.
        DataGridView1.Columns(14).Name = "permalink"
        DataGridView1.Columns(14).HeaderText = "permalink"
        DataGridView1.Columns(14).DataPropertyName = "permalink"
        DataGridView1.Columns(14).ReadOnly = True
        DataGridView1.Columns(14).Visible = False

        ' Binding happens after the columns are defined, with AutoGenerateColumns off, so only the
        ' mapped DataPropertyName fields are shown.
        DataGridView1.DataSource = ds_productlist.Tables(0)

        MDIParent1.MDIMessage_lbl.Text = "..."
    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim item_id, my_onhand As Integer, PostResponse, selected_action,
            ItemIDMkp, vt_var As String
        Dim vb_mb As DialogResult

        ' Nothing is sent unless the user answers Yes.
        vb_mb = RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en Mercadolibre, desea continuar?", "Aviso", MessageBoxButtons.YesNo, RadMessageIcon.Question)
        If vb_mb = System.Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        ' The action text is read once and used for every checked row.
        If ActionMerchantCB.SelectedItem Is Nothing Then selected_action = "" Else selected_action = ActionMerchantCB.SelectedItem.Text

        ProductApiResponseList.DataGridView1.Rows.Clear()
        ' Only rows whose "chk" cell is checked are processed. Each one produces one result row:
        ' product id, publication id, action and the response text from the helper.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Cells("chk").Value Then
                ItemIDMkp = DataGridView1.Rows(i).Cells("item_id").Value
                ' NULL inventory or product id becomes 0, and a NULL variation becomes "0", so
                ' rows without a joined product can still be sent.
                If IsDBNull(DataGridView1.Rows(i).Cells("qty_available").Value) Then my_onhand = 0 Else my_onhand = DataGridView1.Rows(i).Cells("qty_available").Value
                If IsDBNull(DataGridView1.Rows(i).Cells("product_id").Value) Then item_id = 0 Else item_id = DataGridView1.Rows(i).Cells("product_id").Value

                If IsDBNull((DataGridView1.Rows(i).Cells("variation_id").Value)) Then vt_var = "0" Else vt_var = DataGridView1.Rows(i).Cells("variation_id").Value

                PostResponse = ""

                If selected_action = "Pausar" Then
                    PostResponse = _Meli_ItemStatusChange(ItemIDMkp, "paused", my_onhand, item_id, vt_var)
                ElseIf selected_action = "Activar" Then
                    PostResponse = _Meli_ItemStatusChange(ItemIDMkp, "active", my_onhand, item_id, vt_var)
                ElseIf selected_action = "PrecioUpd" Then
                ElseIf selected_action = "StockUpd" Then
                    PostResponse = _Meli_ItemStockChange(ItemIDMkp, my_onhand, item_id, "0")
                Else
                    ' Because the action is the same for every row, an unrecognized action stops
                    ' at the first checked row, before any call is made or the results dialog
                    ' opens.
                    MsgBox("Seleccione una accion valida", vbInformation, "Aviso")
                    Exit Sub
                End If

                Dim row2() As String = New String() {item_id, ItemIDMkp, selected_action, PostResponse}
                ProductApiResponseList.DataGridView1.Rows.Add(row2)
            End If
        Next
        ' The results dialog opens once, after all checked rows have been handled.
        ProductApiResponseList.ShowDialog()

    End Sub

    Private Sub DataGridView1_CellDoubleClick_1(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Column 1 is the product id column and column 7 is the publication column. See the layout
        ' built in _LoadDataGridViewProductList.
        If e.ColumnIndex = 1 Then
            ' Do the processing
            ProductFormfrm.TXTProductID.Text = DataGridView1.CurrentRow.Cells("product_id").Value
            ProductFormfrm.ShowDialog()
        ElseIf e.ColumnIndex = 7 Then
            Dim ItemURL As String
            ' Opens the publication's permalink, taken from the hidden column, with the default
            ' handler.
            ItemURL = DataGridView1.CurrentRow.Cells("permalink").Value
            Process.Start(ItemURL)
        End If
    End Sub

    Private Sub LinkSelectAll_LinkClicked_1(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked

        ' Checks every grid row. The bulk action and the export act only on checked rows.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = True
        Next

    End Sub

    Private Sub LinkUnselectAll_LinkClicked_1(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        ' Unchecks every grid row, so the bulk action and the export then have nothing to act on.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = False
        Next
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        'export to txt
        Dim DATX = Date.Now
        ' Exports go to a fixed folder, which is created on first use.
        Dim storePath As String = "C:\MerchantExport"

        If Not System.IO.Directory.Exists(storePath) Then
            System.IO.Directory.CreateDirectory(storePath)
        End If

        ' The file name uses the full date and time down to the second. For example, 2024-03-05 at
        ' 14:07:09 gives "20240305_140709". CreateText overwrites any existing file with the same name.
        Dim fname As String = storePath & "\lista_publicaciones_ml_" & DATX.ToString("yyyyMMdd_HHmmss") & ".txt"
        Dim objwriter As System.IO.StreamWriter = System.IO.File.CreateText(fname)
        Dim separador = ";"
        ' Every grid column is exported, including the checkbox column at index 0 and the hidden
        ' permalink column.
        Dim ultimaColumna As Integer = (DataGridView1.Columns.Count - 1)

        Dim linea As String = ""
        Dim incluirNombres = True

        If incluirNombres Then
            For cell As Integer = 0 To ultimaColumna
                ' The header row uses the column Names, with any ";" removed so the separator
                ' count per line stays fixed.
                linea = linea & Replace(DataGridView1.Columns(cell).Name, separador, "") & IIf(cell < ultimaColumna, separador, "")
            Next
            objwriter.WriteLine(linea)
        End If

        For row As Integer = 0 To DataGridView1.Rows.Count - 1
            ' Column 0 is the checkbox, so only checked rows are written.
            If DataGridView1.Rows(row).Cells(0).Value Then
                linea = ""
                For cell As Integer = 0 To ultimaColumna
                    ' Null cells are written as "NA". Other values have ";" stripped, so a value
                    ' such as "a;b" is written as "ab" and each line keeps one field per column.
                    If IsDBNull(DataGridView1.Rows(row).Cells(cell).Value) Or IsNothing(DataGridView1.Rows(row).Cells(cell).Value) Then
                        linea = linea & Replace("NA", separador, "") & IIf(cell < ultimaColumna, separador, "")
                    Else
                        linea = linea & Replace(DataGridView1.Rows(row).Cells(cell).Value.ToString, separador, "") & IIf(cell < ultimaColumna, separador, "")
                    End If
                Next
                objwriter.WriteLine(linea)
            End If
        Next

        ' The writer is closed before the folder is opened, so the file is complete when the user
        ' sees it.
        objwriter.Close()
        MsgBox("Se exporto correctamente")
        Process.Start("C:\MerchantExport")
    End Sub
End Class
