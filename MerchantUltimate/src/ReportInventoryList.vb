' Builds an inventory report that runs one large MySQL query and shows the result in a grid.
' ObtenerQueryMX supplies the base SELECT text. _LoadDataGridViewReportList appends a WHERE and an
' ORDER BY, passes the command to ModelMain._GetDataSet, lays out the grid columns and binds the
' first table of the returned DataSet. SearchButton only forwards to that load routine, and the
' Load and Button3 handlers run no code. Each load rebuilds the grid from scratch, and a status
' message is written to MDIParent1 before the query runs.
Imports MySqlConnector
Imports System.Environment
Imports System.Data
Imports Telerik.WinControls.UI

Public Class ReportInventoryList

    ''' <summary>
    ''' Runs no code when the form loads, so the grid stays empty until the load routine is called.
    ''' </summary>
    Private Sub ReportInventoryList_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Empty click handler; clicking Button3 neither runs the query nor changes the grid.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

    End Sub
    ''' <summary>
    ''' Passes no filter values along, so every search reloads the full product list.
    ''' </summary>
    Private Sub SearchButton()
        Me._LoadDataGridViewReportList()
    End Sub
    ''' <summary>
    ''' Resets the grid, runs the query, defines an unbound column layout and only then binds
    ''' Tables(0). The columns are set up while the grid has no data source, which is why the
    ''' binding comes last.
    ''' </summary>
    Private Sub _LoadDataGridViewReportList()

        ' A new command is built on each call. Only its CommandText is set here, so any connection
        ' handling falls to ModelMain._GetDataSet.
        Dim SQL_Command = New MySqlCommand
        Dim ds_productList As DataSet
        DataGridView1.Columns.Clear()
        ' Detaching the previous DataSource is needed before ColumnCount is assigned, because
        ' DataGridView rejects a ColumnCount change while a data source is set. Together with
        ' Columns.Clear it removes the previous run's layout and rows.
        Me.DataGridView1.DataSource = Nothing


        ' Status text (Spanish for "running query") is set on the MDI parent's label before the
        ' call. Nothing in this method resets it afterwards.
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        ' The base query ends right after its last LEFT JOIN, so the WHERE clause must be appended
        ' here before ORDER BY. 1=1 matches every row and gives later filters a place to attach
        ' with AND.
        SQL_Command.CommandText = ObtenerQueryMX() & " WHERE 1=1"

        ' ORDER BY 2 sorts by the second select-list column, `class`. Reordering the columns in
        ' ObtenerQueryMX therefore changes the sort key.
        SQL_Command.CommandText &= " ORDER BY 2"

        ' The string is only a name for the DataSet; the code below reads its first table alone.
        ds_productList = ModelMain._GetDataSet(SQL_Command, "ds_productList")

        ' With auto-generation off, only grid columns that carry a DataPropertyName display values
        ' from the bound table. Query columns without a matching grid column are not shown.
        Me.DataGridView1.AutoGenerateColumns = False
        ' Creates twelve unbound columns at indexes 0 to 11. Only index 1, the second column, is
        ' configured and bound below, so the other eleven stay blank.
        Me.DataGridView1.ColumnCount = 12

        'Product_id
        Me.DataGridView1.Columns(1).Name = "product_id"
        ' The header reads SKU, but the value displayed is product_id from the query.
        Me.DataGridView1.Columns(1).HeaderText = "SKU"
        ' This must match the query alias `product_id` exactly, or the column binds to nothing.
        Me.DataGridView1.Columns(1).DataPropertyName = "product_id"
        DataGridView1.Columns(1).ReadOnly = True
        ' Binding last fills only the configured column. _GetDataSet must return at least one
        ' table, otherwise Tables(0) throws. If the query returns no rows, the grid shows its
        ' columns with no data.
        Me.DataGridView1.DataSource = ds_productList.Tables(0)

    End Sub
    ''' <summary>
    ''' Returns the report's base SELECT with no WHERE or ORDER BY, leaving both to the caller. It
    ''' reads product and left-joins supplier, user, category and brands, so a product appears even
    ''' when those have no match. It also left-joins many derived tables. Each one SUMs quantity
    ''' from mu_v_product_to_location grouped by product_id, filtered by a location_id or by
    ''' warehouse and location-type ids. Each derived table holds one row per product, so those
    ''' joins do not repeat product rows. Of these sums, only qacti.qty_available_vallejo is in the
    ''' select list.
    ''' </summary>
    Function ObtenerQueryMX() As String
        Dim q As String = ""
        ' Example: a product with two rows at location_id 398 holding 5 and 3 gets
        ' qty_available_vallejo 8. A product with no row there gets NULL rather than 0, because
        ' its LEFT JOIN finds no match.
        q = "SELECT
						`pi_a`.`product_id` AS `product_id`,
						`pi_a`.`class` AS `class`,
						`pi_a`.`supplier_id` AS `supplier_id`,
						`pi_a`.`category_id` AS `category_id`,
						`pi_a`.`product_name` AS `product_name`,
						`pi_a`.`seller_sku` AS `seller_sku`,
						`pi_a`.`reference` AS `reference`,
						qacti.qty_available_vallejo
					FROM
						`product` `pi_a`
						LEFT JOIN `supplier` `pi_b` ON ( `pi_a`.`supplier_id` = `pi_b`.`supplier_id` )
						LEFT JOIN `user` `pi_d` ON ( `pi_a`.`user_id` = `pi_d`.`user_id` )
						LEFT JOIN `category` `pi_e` ON ( `pi_a`.`category_id` = `pi_e`.`c_ClaveProdServ` )
						LEFT JOIN `brands` ON ( `pi_a`.`brand_id` = `brands`.`official_store_id` )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fenvevia' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`warehouse_type_id` = 1 
							AND `pi_x6`.`location_type_id` IN ( 1, 6 ) 
							AND `pi_x6`.`warehouse_id` IN ( 1, 28 ) 
						GROUP BY
							pi_x6.product_id 
						) AS qamkz ON ( qamkz.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fba' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 8 
						GROUP BY
							pi_x6.product_id 
						) AS qafba ON ( qafba.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fba_reserva' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 9 
						GROUP BY
							pi_x6.product_id 
						) AS qafbar ON ( qafbar.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fbm' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 6 
						GROUP BY
							pi_x6.product_id 
						) AS qafbm ON ( qafbm.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fbm_reserva' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 7 
						GROUP BY
							pi_x6.product_id 
						) AS qafbmr ON ( qafbmr.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fbl' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 29 
						GROUP BY
							pi_x6.product_id 
						) AS qafbl ON ( qafbl.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fbc_reserva' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 409 
						GROUP BY
							pi_x6.product_id 
						) AS qafbcr ON ( qafbcr.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fbc' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 408 
						GROUP BY
							pi_x6.product_id 
						) AS qafbc ON ( qafbc.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fbs' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 410 
						GROUP BY
							pi_x6.product_id 
						) AS qafbs ON ( qafbs.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fbw_reserva' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 415 
						GROUP BY
							pi_x6.product_id 
						) AS qafbwr ON ( qafbwr.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fbw' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 414 
						GROUP BY
							pi_x6.product_id 
						) AS qafbw ON ( qafbw.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fbcp_reserva' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 423 
						GROUP BY
							pi_x6.product_id 
						) AS qafbcpr ON ( qafbcpr.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fbcp' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 422 
						GROUP BY
							pi_x6.product_id 
						) AS qafbcp ON ( qafbcp.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fbv' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 425 
						GROUP BY
							pi_x6.product_id 
						) AS qafbv ON ( qafbv.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fbv_reserva' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 426 
						GROUP BY
							pi_x6.product_id 
						) AS qafbvr ON ( qafbvr.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_sydarex' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 4 
						GROUP BY
							pi_x6.product_id 
						) AS qaalmex ON ( qaalmex.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_sydarex_z' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 424 
						GROUP BY
							pi_x6.product_id 
						) AS qaalmexz ON ( qaalmexz.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_sydarex_fiscal' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 5 
						GROUP BY
							pi_x6.product_id 
						) AS qaalmexf ON ( qaalmexf.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_cti_fiscal' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 421 
						GROUP BY
							pi_x6.product_id 
						) AS qactif ON ( qactif.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_vallejo' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 398 
						GROUP BY
							pi_x6.product_id 
						) AS qacti ON ( qacti.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_amazoncti' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 405 
						GROUP BY
							pi_x6.product_id 
						) AS qaamazononsite ON ( qaamazononsite.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_refurbish' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 113 
						GROUP BY
							pi_x6.product_id 
						) AS qarb ON ( qarb.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_warranty' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 110 
						GROUP BY
							pi_x6.product_id 
						) AS qaw ON ( qaw.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_supplier' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`warehouse_type_id` = 3 
							AND `pi_x6`.`location_type_id` = 3 
						GROUP BY
							pi_x6.product_id 
						) AS qasp ON ( qasp.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_returns_supplier' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 111 
						GROUP BY
							pi_x6.product_id 
						) AS qart ON ( qart.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_sydarex_returns' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 412 
						GROUP BY
							pi_x6.product_id 
						) AS qaalmexrt ON ( qaalmexrt.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_sydarex_warranty' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 413 
						GROUP BY
							pi_x6.product_id 
						) AS qaalmexw ON ( qaalmexw.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_cti_returns' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 416 
						GROUP BY
							pi_x6.product_id 
						) AS qactirt ON ( qactirt.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`warehouse_type_id` = 1 
							AND `pi_x6`.`location_type_id` IN ( 1, 6 ) 
							AND `pi_x6`.`warehouse_id` IN ( 11, 34 ) 
						GROUP BY
							pi_x6.product_id 
						) AS qa ON ( qa.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							z.product_id,
							sum( `z`.`quantity` ) AS 'quantity_pending' 
						FROM
							`sale_order_detail` `z` 
						WHERE
							`z`.`sale_order_status_id` = '1' 
							AND (
							`z`.`date_add` >= ( curdate() - INTERVAL 15 DAY )) 
		
						GROUP BY
							z.product_id 
							) AS sumpending ON (
						sumpending.product_id = `pi_a`.`product_id` 
						)"

        ' The text ends with the sumpending join. It sums sale_order_detail quantities whose
        ' status is '1' and whose date_add falls on or after midnight 15 days before the current
        ' date. curdate() returns a date, so the cutoff has no time part.
        Return q

    End Function

End Class
