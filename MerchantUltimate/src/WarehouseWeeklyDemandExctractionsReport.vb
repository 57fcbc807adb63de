Imports MySqlConnector
Imports System.IO
Public Class WarehouseWeeklyDemandExctractionsReport
    Private Sub WarehouseWeeklyDemandExctractionsReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        _Search()
    End Sub

    Private Sub _Search()
        Dim _Command As New MySqlCommand
        ' Clearing the columns first matters because the layout below is built by index. Without
        ' it, a second search would insert another "chk" column and shift every index-based column
        ' setup by one.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        ' The filter is used only when the text box holds a number and a comparison item is
        ' chosen. Otherwise SemanaDisponible stays 0, Comparador stays empty, and no clause is
        ' appended.
        Dim SemanaDisponible As Decimal
        Dim Comparador As String
        SemanaDisponible = 0
        Comparador = ""

        ' The same three conditions are tested again before the clause is appended, so the two
        ' blocks must stay in step. An empty combobox item leaves the defaults in place.
        If Not String.IsNullOrEmpty(SemDisponiblesTxt.Text) AndAlso IsNumeric(SemDisponiblesTxt.Text) AndAlso CompareCB.SelectedItem IsNot Nothing Then
            If Not String.IsNullOrEmpty(CompareCB.SelectedItem.ToString()) Then
                SemanaDisponible = CDec(SemDisponiblesTxt.Text)
                Comparador = CompareCB.SelectedItem
            End If
        End If

        ' Each output row is one non-zero product_location in a warehouse whose warehouse_type_id
        ' is 1. The warehouse join is LEFT but is filtered in WHERE, so locations without a
        ' warehouse are dropped. Available stock is the sum of three fixed location ids minus
        ' pending quantity. SemDisponibles divides that by weekly demand, and InvNecesario is 2.5
        ' weeks of demand minus available, floored at 0. Example: demand 40, locations 50+20+10
        ' and pending 20 give available 60, SemDisponibles 1.5 and InvNecesario 100-60=40. With
        ' available 120 the result would be -20, shown as 0.
        _Command.CommandText = "SELECT
								`a`.`product_id` AS `product_id`,
								REPLACE(e.product_name, ',', '') as 'product_name' ,
								e.seller_sku,
								`c`.`reference` AS `reference`,
								`d`.`location_name` AS `location_name`,
								g.pedimento,
								`a`.`date_creation` AS `date_creation`,
								ws.last_7_days,
								(SELECT ws1.total_weekly_quantity FROM WeeklySales as ws1 WHERE ws1.product_id = a.product_id AND ws1.year_week = (YEARWEEK(CURDATE(),1) - 1) LIMIT 1) as 'one_week_ago',
								(SELECT ws1.total_weekly_quantity FROM WeeklySales as ws1 WHERE ws1.product_id = a.product_id AND ws1.year_week = (YEARWEEK(CURDATE(),1) - 2) LIMIT 1) as 'two_weeks_ago',
								(SELECT ws1.total_weekly_quantity FROM WeeklySales as ws1 WHERE ws1.product_id = a.product_id AND ws1.year_week = (YEARWEEK(CURDATE(),1) - 3) LIMIT 1) as 'three_weeks_ago',
								(SELECT ws1.total_weekly_quantity FROM WeeklySales as ws1 WHERE ws1.product_id = a.product_id AND ws1.year_week = (YEARWEEK(CURDATE(),1) - 4) LIMIT 1) as 'four_weeks_ago',
								
								IFNULL(wd.quantity,0) as 'quantity_dm',
								`a`.`quantity` AS 'InvFiscal',
								(IFNULL(nacional.InvSydarex,0)+IFNULL(nacional.InvSydarex2,0)+IFNULL(nacional.InvCTI,0)) as 'InvTotal',
								IFNULL(sumpending.quantity_pending,0) as 'sum_pending',
								(IFNULL(nacional.InvSydarex,0)+IFNULL(nacional.InvSydarex2,0)+IFNULL(nacional.InvCTI,0)) - IFNULL(sumpending.quantity_pending,0) as 'InvDisponible',
	
								
								ROUND(((IFNULL(nacional.InvSydarex,0)+IFNULL(nacional.InvSydarex2,0)+IFNULL(nacional.InvCTI,0)) - IFNULL(sumpending.quantity_pending,0))/(IFNULL(wd.quantity,0)),2) as 'SemDisponibles',
								CASE WHEN ROUND((IFNULL(wd.quantity,0)*2.5)-((IFNULL(nacional.InvSydarex,0)+IFNULL(nacional.InvSydarex2,0)+IFNULL(nacional.InvCTI,0)) - IFNULL(sumpending.quantity_pending,0)),0)<0 THEN
									0
								ELSE
									ROUND((IFNULL(wd.quantity,0)*2.5)-((IFNULL(nacional.InvSydarex,0)+IFNULL(nacional.InvSydarex2,0)+IFNULL(nacional.InvCTI,0)) - IFNULL(sumpending.quantity_pending,0)),0)
								END as 'InvNecesario'


							FROM
								merchantdao.`product_location` `a`
								LEFT JOIN merchantdao.`location` `d` ON ( `a`.`location_id` = `d`.`location_id` )
								LEFT JOIN merchantdao.`location_type` `b` ON ( `d`.`location_type_id` = `b`.`location_type_id` )
								LEFT JOIN merchantdao.`warehouse` `c` ON ( `d`.`warehouse_id` = `c`.`warehouse_id` )
								LEFT JOIN merchantdao.product AS e ON ( e.product_id = a.product_id )
								LEFT JOIN (
								SELECT
									`a`.`purchase_order_id`,
									a.product_id,
									`b`.`purchase_type_id`,
									`b1`.`purchase_type_name`,
									`x1`.`quote_number`,
									`c`.`supplier_name`,
									`c`.`supplier_id`,
									`a`.`pedimento`,
									`b`.`import_type`,
									`b`.`reference`,
									`x1`.`container_name`,
									`x1`.`container_number`,
									`x1`.`date_delivery`,
									`x1`.`quantity_supplier`,
									`x1`.`cbm`,
									`x1`.`quantity_sbe`,
									`x1`.`m_cubico`,
									`x1`.`container_sbe`,
									`x1`.`reference_sbe`,
									`x1`.`link_sbe`,
									`x1`.`password_sbe`,
									`a`.`invoice_nbr`,
									`a`.`invoice_amount`,
									`a`.`zoho_quote_id`,
									`x1`.`invoice_cost`,
									`x1`.`comercial_cost`,
									x1.usd_cost,
									x1.invoice_dao_cost,
									`x1`.`exchange_type`,
									`a`.`date_shipped`,
									`a`.`real_container_name` 
								FROM
									merchantdao.`purchase_order_detail` `a`
									LEFT JOIN merchantdao.`purchase_order_header` `b` ON ( `a`.`purchase_order_id` = `b`.`purchase_order_id` )
									LEFT JOIN merchantdao.`purchase_type` `b1` ON ( `b`.`purchase_type_id` = `b1`.`id_purchase_type` )
									LEFT JOIN merchantdao.`supplier` `c` ON ( `b`.`supplier_id` = `c`.`supplier_id` )
									LEFT JOIN merchantdao.`product` `d` ON ( `a`.`product_id` = `d`.`product_id` )
									LEFT JOIN merchantdao.`m_zohoquotations` `x1` ON ( `a`.`zoho_quote_id` = `x1`.`zoho_id` ) 
								) AS g ON ( g.reference = d.location_name AND g.product_id = a.product_id ) 
	
						    /*VENTAS ULTIMOS 7 DIAS*/
							LEFT JOIN (
								  SELECT
                           
										CASE WHEN p.is_kit = 0 THEN 
										  sod.product_id
										ELSE 
										  kit.kit_product_id
										END AS product_id,
                            
										SUM(
											CASE WHEN p.is_kit = 0 THEN 
												sod.quantity
											ELSE 
												sod.quantity * kit.quantity
											END
										) AS 'last_7_days'
                            
									FROM sale_order_detail AS sod
									INNER JOIN sale_order_header AS soh ON soh.sale_order_id = sod.sale_order_id
									INNER JOIN product AS p ON p.product_id = sod.product_id
									LEFT JOIN mu_v2_productkit AS kit ON kit.product_id_master = sod.product_id
									WHERE sod.sale_order_status_id IN (1, 2, 6, 7, 8, 11, 12)
									  AND soh.sale_order_type_id IN (1, 3)
									  AND sod.date_add >= DATE_SUB(CURDATE(), INTERVAL 7 DAY)

									GROUP BY 1
								  ) as ws on ws.product_id = a.product_id
						    /*INVENTARIO LORMELIX/NACIONAL*/
							LEFT JOIN (
								SELECT
								pl.product_id,
								SUM(CASE WHEN pl.location_id = 4 THEN pl.quantity ELSE 0 END) as 'InvSydarex',
								SUM(CASE WHEN pl.location_id = 430 THEN pl.quantity ELSE 0 END) as 'InvSydarex2',
								SUM(CASE WHEN pl.location_id = 398 THEN pl.quantity ELSE 0 END) as 'InvCTI'
	
							FROM
								product_location as pl 
							GROUP BY pl.product_id

							) as nacional on nacional.product_id = a.product_id
							/*VENTAS PENDIENTES*/
							LEFT JOIN (
							SELECT
									z.product_id,
									sum( `z`.`quantity` )  as 'quantity_pending'
								FROM
									`sale_order_detail` `z` 
								INNER JOIN sale_order_header as soh on (soh.sale_order_id = z.sale_order_id)
								WHERE
									`z`.`sale_order_status_id` = '1' 
									and soh.sale_order_type_id in (1,2,4,5)
									AND (`z`.`date_add` >= ( curdate() - INTERVAL 15 DAY ))
								GROUP BY z.product_id
							) as sumpending on (sumpending.product_id = a.`product_id` )

							/*DEMANDA SEMANAL*/
							LEFT JOIN weekly_demand as wd ON wd.product_id = a.product_id
							WHERE
								1 = 1 
								AND `c`.`warehouse_type_id` = 1 
								AND `a`.`quantity` <>0"

        If Not String.IsNullOrEmpty(SemDisponiblesTxt.Text) AndAlso IsNumeric(SemDisponiblesTxt.Text) AndAlso CompareCB.SelectedItem IsNot Nothing Then
            If Not String.IsNullOrEmpty(CompareCB.SelectedItem.ToString()) Then
                ' The whole SemDisponibles expression is repeated because MySQL cannot reference a
                ' select-list alias in WHERE. The combobox text is spliced in as the operator,
                ' while the threshold is bound as a parameter. When weekly demand is 0, MySQL
                ' returns NULL for the division and no comparison matches it, so such rows drop
                ' out whenever the filter is active. Example: "<" with 2 keeps a row at 1.5.
                _Command.CommandText += " AND (ROUND(((IFNULL(nacional.InvSydarex,0)+IFNULL(nacional.InvSydarex2,0)+IFNULL(nacional.InvCTI,0)) - IFNULL(sumpending.quantity_pending,0))/(IFNULL(wd.quantity,0)),2))" + Comparador + "@SemanaDisponible"
                _Command.Parameters.AddWithValue("@SemanaDisponible", SemanaDisponible)
            End If
        Else
            _Command.CommandText += ""
        End If

        ' Only the first table of the returned set is read, both for the count and for binding.
        Dim _ds As DataSet = ModelMain._GetDataSet(_Command, "ds_resultlist")
        Dim RowCount As Integer = _ds.Tables(0).Rows.Count
        If RowCount <= 0 Then
            GroupBox2.Text = "Resultados: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        Else
            GroupBox2.Text = "Resultado: " & RowCount & " registros"
            ' With auto-generation off, only columns given a DataPropertyName below show data.
            ' InvTotal, sum_pending and SemDisponibles come back from the query but get no column.
            DataGridView1.AutoGenerateColumns = False
            ' ColumnCount 17 creates text columns 0 to 16. Inserting chk at 0 shifts them to 1 to
            ' 17, which is why the setup below starts at index 1. Index 17 is left with no name,
            ' header or binding, so it shows blank and exports with an empty header.
            DataGridView1.ColumnCount = 17

            'Chk Columna
            Dim Chk As New DataGridViewCheckBoxColumn
            Chk.HeaderText = ""
            Chk.Width = 25
            Chk.Name = "chk"
            DataGridView1.Columns.Insert(0, Chk)

            ' The Names set here are the keys _NewG1 reads through Cells(...). Renaming
            ' product_id, location_name, pedimento, reference or InvNecesario breaks the
            ' extraction calls.
            Dim _DataGridColumn1 As DataGridViewTextBoxColumn
            _DataGridColumn1 = DataGridView1.Columns(1)
            _DataGridColumn1.Name = "product_id"
            _DataGridColumn1.HeaderText = "Sku"
            _DataGridColumn1.DataPropertyName = "product_id"
            _DataGridColumn1.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            _DataGridColumn1.ReadOnly = True
            _DataGridColumn1.Visible = True


            Dim _DataGridColumn As DataGridViewTextBoxColumn
            _DataGridColumn = DataGridView1.Columns(2)
            _DataGridColumn.Name = "product_name"
            _DataGridColumn.HeaderText = "Item"
            _DataGridColumn.DataPropertyName = "product_name"
            _DataGridColumn.ReadOnly = True
            _DataGridColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

            _DataGridColumn = DataGridView1.Columns(3)
            _DataGridColumn.Name = "seller_sku"
            _DataGridColumn.HeaderText = "SellerSku"
            _DataGridColumn.DataPropertyName = "seller_sku"
            _DataGridColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            _DataGridColumn.ReadOnly = True

            'Columna reference
            _DataGridColumn = DataGridView1.Columns(4)
            _DataGridColumn.Name = "reference"
            _DataGridColumn.HeaderText = "Almacen"
            _DataGridColumn.DataPropertyName = "reference"
            _DataGridColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            _DataGridColumn.ReadOnly = True

            'Columna location
            _DataGridColumn = DataGridView1.Columns(5)
            _DataGridColumn.Name = "location_name"
            _DataGridColumn.HeaderText = "Contenedor"
            _DataGridColumn.DataPropertyName = "location_name"
            _DataGridColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            _DataGridColumn.ReadOnly = True

            'Columna Pedimento
            _DataGridColumn = DataGridView1.Columns(6)
            ' Pedimento comes from the purchase-order join, which matches the purchase reference
            ' to the location name plus the product. It is blank when nothing matches, and each
            ' extra match repeats the location row.
            _DataGridColumn.Name = "pedimento"
            _DataGridColumn.HeaderText = "Pedimento"
            _DataGridColumn.DataPropertyName = "pedimento"
            _DataGridColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            _DataGridColumn.ReadOnly = True

            _DataGridColumn = DataGridView1.Columns(7)
            _DataGridColumn.Name = "date_creation"
            _DataGridColumn.HeaderText = "FechaRecepcion"
            _DataGridColumn.DataPropertyName = "date_creation"
            _DataGridColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            _DataGridColumn.ReadOnly = True

            _DataGridColumn = DataGridView1.Columns(8)
            ' The four weekly columns read WeeklySales where year_week equals
            ' YEARWEEK(CURDATE(),1) minus 1 to 4, using Monday-based weeks. LIMIT 1 keeps one
            ' value, and a missing week shows empty. This column is hidden but still exported.
            _DataGridColumn.Name = "four_weeks_ago"
            _DataGridColumn.HeaderText = "FourWeeksAgo"
            _DataGridColumn.DataPropertyName = "four_weeks_ago"
            _DataGridColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            _DataGridColumn.ReadOnly = True
            _DataGridColumn.Visible = False

            _DataGridColumn = DataGridView1.Columns(9)
            _DataGridColumn.Name = "three_weeks_ago"
            _DataGridColumn.HeaderText = "ThreeWeeksAgo"
            _DataGridColumn.DataPropertyName = "three_weeks_ago"
            _DataGridColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            _DataGridColumn.ReadOnly = True

            _DataGridColumn = DataGridView1.Columns(10)
            _DataGridColumn.Name = "two_weeks_ago"
            _DataGridColumn.HeaderText = "TwoWeeksAgo"
            _DataGridColumn.DataPropertyName = "two_weeks_ago"
            _DataGridColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            _DataGridColumn.ReadOnly = True

            _DataGridColumn = DataGridView1.Columns(11)
            _DataGridColumn.Name = "one_week_ago"
            _DataGridColumn.HeaderText = "OneWeekAgo"
            _DataGridColumn.DataPropertyName = "one_week_ago"
            _DataGridColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            _DataGridColumn.ReadOnly = True

            _DataGridColumn = DataGridView1.Columns(12)
            ' Kit sales are credited to the kit's component products, multiplied by the component
            ' quantity. For example, 3 kits holding 2 units each add 6 to that component. Only
            ' sales added in the last 7 days with the listed status and type ids count.
            _DataGridColumn.Name = "last_7_days"
            _DataGridColumn.HeaderText = "Last7Days"
            _DataGridColumn.DataPropertyName = "last_7_days"
            _DataGridColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            _DataGridColumn.ReadOnly = True

            _DataGridColumn = DataGridView1.Columns(13)
            ' A product with no weekly_demand row shows 0 here. That 0 makes SemDisponibles NULL
            ' and InvNecesario equal to 0.
            _DataGridColumn.Name = "quantity_dm"
            _DataGridColumn.HeaderText = "DemandaSemanal"
            _DataGridColumn.DataPropertyName = "quantity_dm"
            _DataGridColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            _DataGridColumn.ReadOnly = True

            _DataGridColumn = DataGridView1.Columns(14)
            _DataGridColumn.Name = "InvFiscal"
            _DataGridColumn.HeaderText = "InvFiscal"
            _DataGridColumn.DataPropertyName = "InvFiscal"
            _DataGridColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            _DataGridColumn.ReadOnly = True

            _DataGridColumn = DataGridView1.Columns(15)
            ' Pending quantity is the sum of status-1 detail lines on order types 1, 2, 4 and 5
            ' added in the last 15 days. Products with none subtract 0.
            _DataGridColumn.Name = "InvDisponible"
            _DataGridColumn.HeaderText = "InvDisponible"
            _DataGridColumn.DataPropertyName = "InvDisponible"
            _DataGridColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            _DataGridColumn.ReadOnly = True
            _DataGridColumn.Visible = True

            _DataGridColumn = DataGridView1.Columns(16)
            ' This value is what _NewG1 sends as the extraction quantity for a checked row.
            _DataGridColumn.Name = "InvNecesario"
            _DataGridColumn.HeaderText = "InvNecesario"
            _DataGridColumn.DataPropertyName = "InvNecesario"
            _DataGridColumn.ReadOnly = True
            _DataGridColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

            ' Binding comes last, so the DataPropertyName mappings above are already in place when
            ' the table is attached.
            DataGridView1.DataSource = _ds.Tables(0)

        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim Action As String
        ' Only "Exportar" triggers anything. Any other item, or no selection, falls through the
        ' Select Case and does nothing.
        Action = ActionCB.SelectedItem

        Select Case Action
            Case "Exportar"
                _ExportCSV()
        End Select

    End Sub

    ''' <summary>
    ''' For each checked grid row, in grid order, this calls the stored procedure SP_NewExtraction
    ''' once. It passes the row's container, pedimento, warehouse reference, product id,
    ''' InvNecesario as quantity, and the user id taken from the MDI parent's label.
    ''' </summary>
    Public Sub _NewG1()

        Dim _Refresh As String = ModelZoho._RefreshZohoToken()

        Dim _Command As New MySqlCommand
        Dim LastRowIndex = DataGridView1.Rows.Count - 1
        Dim Container, Pedimento, Reference As String
        Dim Product_id, CantExt, UserID As Integer

        For i As Integer = 0 To LastRowIndex Step 1
            ' CBool of an untouched checkbox cell (Nothing) is False. Only rows ticked by hand or
            ' by the select-all link are sent.
            If CBool(DataGridView1.Rows(i).Cells("chk").Value) Then
                Container = Convert.ToString(DataGridView1.Rows(i).Cells("location_name").Value)
                Pedimento = Convert.ToString(DataGridView1.Rows(i).Cells("pedimento").Value)
                Reference = Convert.ToString(DataGridView1.Rows(i).Cells("reference").Value)
                ' Product_id, CantExt and UserID rely on implicit conversion of the cell values
                ' and label text to Integer. A non-numeric value there raises a conversion error
                ' before the call.
                Product_id = DataGridView1.Rows(i).Cells("product_id").Value
                CantExt = DataGridView1.Rows(i).Cells("InvNecesario").Value
                UserID = My.Forms.MDIParent1.UserID_lbl.Text

                ' The same command object is reused for every row. Clearing stops AddWithValue
                ' from adding a second set of the same parameter names.
                _Command.Parameters.Clear()
                _Command.CommandText = "CALL merchantdao.SP_NewExtraction(@Container,@Pedimento,@Reference,@Product_id,@CantExt,@UserID);"
                ' Coalescing to an empty string means the procedure receives '' rather than NULL
                ' for these text arguments.
                _Command.Parameters.AddWithValue("@Container", If(Container, String.Empty))
                _Command.Parameters.AddWithValue("@Pedimento", If(Pedimento, String.Empty))
                _Command.Parameters.AddWithValue("@Reference", If(Reference, String.Empty))
                _Command.Parameters.AddWithValue("@Product_id", Product_id)
                _Command.Parameters.AddWithValue("@CantExt", CantExt)
                _Command.Parameters.AddWithValue("@UserID", UserID)
                ModelMain._execScalar(_Command)


            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes every grid row, checked or not, and every column, to a new CSV in a fixed folder that
    ''' is created on first use. That includes chk, the hidden four-weeks column and the trailing
    ''' unbound one. In the name stamp, H has no leading zero, so 9:05:07 ends the name with
    ''' "_90507".
    ''' </summary>
    Private Sub _ExportCSV()
        Dim exportPath As String = "C:\MerchantExport\ExtraccionesReporte"
        If Not Directory.Exists(exportPath) Then
            Directory.CreateDirectory(exportPath)
        End If

        Dim timestamp As String = DateTime.Now.ToString("ddMMyyyy_Hmmss")
        Dim fileName As String = "extracciones_" & timestamp & ".csv"

        Dim csvContent As String = String.Empty

        ' Agregar los encabezados de columna
        For Each column As DataGridViewColumn In DataGridView1.Columns
            ' Each header and each cell is followed by a comma, so every line ends with a trailing
            ' comma. Lines end with CR LF.
            csvContent += column.HeaderText + ","
        Next
        csvContent += vbCr & vbLf

        ' Agregar las filas
        For Each row As DataGridViewRow In DataGridView1.Rows
            For Each cell As DataGridViewCell In row.Cells
                ' Commas inside values become semicolons so they cannot split a cell.
                ' Convert.ToString gives an empty string for empty cells.
                csvContent += Convert.ToString(cell.Value).Replace(",", ";") + ","
            Next
            csvContent += vbCr & vbLf
        Next

        ' Guardar el contenido en un archivo
        File.WriteAllText(exportPath & "\" & fileName, csvContent)
    End Sub


    ''' <summary>
    ''' This export writes only rows whose chk cell is True and puts commas only between values.
    ''' Afterwards it shows a confirmation and opens the export folder.
    ''' </summary>
    Private Sub _ExportCSVOLD()
        Dim exportPath As String = "C:\MerchantExport\ExtraccionesReporte"
        If Not Directory.Exists(exportPath) Then
            Directory.CreateDirectory(exportPath)
        End If

        Dim csvContent As String = String.Empty

        Dim timestamp As String = DateTime.Now.ToString("ddMMyyyy_Hmmss")
        Dim fileName As String = "extracciones_" & timestamp & ".csv"
        Dim filePath As String = exportPath & "\" & fileName

        Using sw As New StreamWriter(filePath)
            ' Escribir los encabezados de las columnas
            For i As Integer = 0 To DataGridView1.Columns.Count - 1
                If i > 0 Then
                    sw.Write(",")
                End If
                sw.Write(DataGridView1.Columns(i).HeaderText)
            Next
            sw.WriteLine()

            ' Escribir los datos seleccionados
            For Each row As DataGridViewRow In DataGridView1.Rows
                ' Convert.ToBoolean treats an unset checkbox value (Nothing) as False, so such
                ' rows are skipped.
                Dim isSelected As Boolean = Convert.ToBoolean(row.Cells("chk").Value)

                If isSelected Then
                    For i As Integer = 0 To DataGridView1.Columns.Count - 1
                        If i > 0 Then
                            sw.Write(",")
                        End If
                        sw.Write(row.Cells(i).Value.ToString())
                    Next
                    sw.WriteLine()
                End If
            Next
        End Using

        MsgBox("Se exporto correctamente")
        Process.Start("C:\MerchantExport\ExtraccionesReporte")
    End Sub

    ''' <summary>
    ''' Ticks chk on every grid row, so a following _NewG1 processes all of them.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim LastRowIndex = DataGridView1.Rows.Count - 1

        For i As Integer = 0 To LastRowIndex Step 1
            DataGridView1.Rows(i).Cells("chk").Value = True
        Next
    End Sub

    ''' <summary>
    ''' Clears chk on every grid row, so _NewG1 then sends nothing until rows are ticked again.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Dim LastRowIndex = DataGridView1.Rows.Count - 1

        For i As Integer = 0 To LastRowIndex Step 1
            DataGridView1.Rows(i).Cells("chk").Value = False
        Next
    End Sub
End Class
