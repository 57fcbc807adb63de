' The database: db/*.sql loaded in name order into an empty database of the test's own, and a
' given query of each area run there through ModelMain, so that a broken db file fails CI.
' db/load.sh is not used: it drops and recreates merchantdao, which the other tests share. The
' files go through the mysql client as load.sh sends them, with the merchantdao schema named
' after the test's own database instead.
Public Class DatabaseTests

    ''' <summary>
    ''' Sets the database names, so n = 712345678 gives mu_load_712345678 and mu_load_712345678_dao;
    ''' a fresh pair per run keeps parallel or repeated runs apart.
    ''' </summary>
    Private ReadOnly n As Integer = 700000000 + Rnd.Next(100000000)

    ''' <summary>
    ''' ModelMain is called as the forms call it, so the main window's user label is set before any
    ''' query.
    ''' </summary>
    Public Sub New()
        Global.MerchantUltimate.My.MyProject.Forms.MDIParent1.UserID_lbl.Text = "1"
    End Sub

    ''' <summary>
    ''' Climbs from the test binary's folder, one parent at a time, until a folder holds db/load.sh,
    ''' and returns its db folder.
    ''' </summary>
    Private Shared Function DbFolder() As String
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not IO.File.Exists(IO.Path.Combine(dir.FullName, "db", "load.sh"))
            dir = dir.Parent
        End While
        Return IO.Path.Combine(dir.FullName, "db")
    End Function

    ''' <summary>
    ''' Opens a new connection for each call and sends the text as one command; the CREATE and DROP
    ''' pairs go through here as two statements separated by a semicolon.
    ''' </summary>
    Private Shared Sub Run(server As MySqlConnectionStringBuilder, text As String)
        Using cn As New MySqlConnection(server.ConnectionString)
            cn.Open()
            Using cmd As New MySqlCommand(text, cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ' The db_conn entry every data-access class reads, pointed at another database while the test runs.
    Private Shared Sub SetDbConn(value As String)
        ' Configuration entries loaded from the config file reject writes at run time. Clearing
        ' every private Boolean field of ConfigurationElement whose name contains "readonly" lets
        ' the ConnectionString setter through. The entry is shared by every later ModelMain call,
        ' so each change must be undone.
        Dim entry = System.Configuration.ConfigurationManager.ConnectionStrings("db_conn")
        Dim t As Type = GetType(System.Configuration.ConfigurationElement)
        For Each f In t.GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If f.FieldType Is GetType(Boolean) AndAlso f.Name.ToLowerInvariant().Contains("readonly") Then f.SetValue(entry, False)
        Next
        entry.ConnectionString = value
    End Sub

    <Fact>
    Public Sub EveryAreaAnswersItsGivenQueriesOnAFreshLoad()
        ' Kept so the Finally can restore db_conn for the tests that share merchantdao.
        Dim original As String = System.Configuration.ConfigurationManager.ConnectionStrings("db_conn").ConnectionString
        ' No database is selected, because the test databases don't exist yet when this builder
        ' first connects.
        Dim server As New MySqlConnectionStringBuilder(original) With {.Database = ""}
        Dim db As String = "mu_load_" & n
        Dim dao As String = db & "_dao"
        ' Created before the Try, so a failed CREATE leaves nothing for the Finally to drop.
        Run(server, "CREATE DATABASE `" & db & "` CHARACTER SET utf8mb4; CREATE DATABASE `" & dao & "` CHARACTER SET utf8mb4;")
        Try
            ' Ordinal order compares character codes, so "10_x.sql" loads before "2_x.sql" and
            ' upper case before lower case.
            For Each file In IO.Directory.GetFiles(DbFolder(), "*.sql").OrderBy(Function(f) f, StringComparer.Ordinal)
                ' The test database is the client's default, so unqualified names in each file
                ' land there.
                Dim p As New Diagnostics.ProcessStartInfo("mysql", String.Format("-h{0} -P{1} -u{2} -p{3} {4}", server.Server, server.Port, server.UserID, server.Password, db)) With {
                    .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardError = True}
                Using mysql = Diagnostics.Process.Start(p)
                    ' Only names written with a trailing dot are renamed: with n = 712345678,
                    ' "merchantdao.customer" becomes "mu_load_712345678_dao.customer".
                    mysql.StandardInput.Write(IO.File.ReadAllText(file).Replace("merchantdao.", dao & "."))
                    ' Closing input ends the script, so the client exits after the last statement
                    ' instead of waiting for more.
                    mysql.StandardInput.Close()
                    ' Standard error is read to its end before waiting, so a full error pipe can't
                    ' block the client while the test waits for it to exit.
                    Dim errors As String = mysql.StandardError.ReadToEnd()
                    mysql.WaitForExit()
                    ' A failing file stops the load, and the message names the file together with
                    ' the client's errors.
                    Assert.True(mysql.ExitCode = 0, IO.Path.GetFileName(file) & ": " & errors)
                End Using
            Next

            ' From here on, every ModelMain connection opens the fresh database.
            SetDbConn(New MySqlConnectionStringBuilder(original) With {.Database = db}.ConnectionString)
            ' Proves the switch took effect before any area query can pass against merchantdao by
            ' mistake.
            Assert.Equal(db, ModelMain._execScalar(New MySqlCommand("SELECT DATABASE()")))

            ' Catalogues: WarehouseDeliveryOrderList's customer filter.
            Dim customers As DataTable = ModelMain._GetDataTable(New MySqlCommand("SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' 
                                UNION SELECT
	                                c.customer_id,
	                                c.customer_name 
                                FROM merchant_filter_customer_id as a
                                INNER JOIN customer as c on (c.customer_id = a.customer_id)
                                GROUP BY c.customer_name 
                                ORDER BY 2;"))
            ' The first UNION branch's row comes first in the sorted result.
            Assert.Equal("--Todos--", customers.Rows(0)("customer_name"))
            Assert.Contains("Mercado Libre", customers.Rows.Cast(Of DataRow)().Select(Function(r) r("customer_name").ToString()))

            ' Sales: PurchaseSaleOrderList's channels, SaleOrderDetailForm's invoice lines, ModelReturns' forward label.
            Dim channels As DataSet = ModelMain._GetDataSet(New MySqlCommand("SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' UNION SELECT customer_id,customer_name FROM v_getSaleOrderHeaderList WHERE 1=1 AND (sale_order_type_id in (1,3)) GROUP BY customer_name ORDER BY 2;"), "ds_channel_list")
            Assert.True(channels.Tables(0).Rows.Count > 1)
            Dim lines As New MySqlCommand("SELECT
                	    `a`.`sale_order_id` AS `sale_order_id`,
                	    `a`.`reference_order_number` AS `reference_order_number`,
                	    `a`.`date_add` AS `date_add`,
                	    `a`.`shipping_status` AS `shipping_status`,
                	    `a`.`sale_order_detail_status_name` AS `sale_order_detail_status_name`,
                	    `a`.`product_id` AS `product_id`,
                	    `a`.`product_name` AS `description`,
                	    `a`.`category_id` AS `category_id`,
                	    a.sale_unit_price_tax_inc,
                    a.quantity,a.customer_id,
                	    IFNULL((SELECT response_str from autofactura_request where sale_order_id=a.sale_order_id ORDER BY id DESC limit 1),'') as invoice_response_str, 0 AS shipping_amount,
    a.sale_order_detail_status_id FROM `v_getSaleOrderDetailList2` `a` WHERE a.sale_order_detail_status_id IN (2, 6, 7, 10, 11, 12, 8)
                		        AND a.sale_order_id = @sale_order_id")
            lines.Parameters.AddWithValue("@sale_order_id", "100001")
            Assert.Equal("1001", ModelMain._GetDataTable(lines).Rows(0)("product_id").ToString())
            Dim label As New MySqlCommand("SELECT E.tracking_number, E.carrier_name, U.user_name, E.user_id FROM shipping_label_info E JOIN user U on E.user_id = U.user_id WHERE E.sale_order_id = @sale_order_id ORDER BY date_created DESC")
            label.Parameters.AddWithValue("@sale_order_id", "100001")
            Assert.Equal("990000000001", ModelMain._GetDataTable(label).Rows(0)("tracking_number"))

            ' Warehouse: ModelStock's stock by product (two locations of product 1001), WarehouseTransferList.
            Dim stock As New MySqlCommand("SELECT	sum( `pi_x6`.`quantity` ) FROM	
                                    `mu_v_product_to_location` `pi_x6` 
                                    WHERE `pi_x6`.`warehouse_type_id` = 1 
                                    AND `pi_x6`.`location_type_id` IN ( 1, 6 ) 
                                    AND `pi_x6`.`warehouse_id` IN ( 1, 28, 11, 34 ) 
                                    AND `pi_x6`.`product_id` = @product_id")
            stock.Parameters.AddWithValue("@product_id", 1001)
            ' Sums quantity over the two locations of product 1001 in the listed warehouses.
            Assert.Equal("27", ModelMain._execScalar(stock))
            Assert.Equal("TR-0001", ModelMain._GetDataTable(New MySqlCommand("SELECT * FROM mu_v_transferheaderinfo WHERE 1=1")).Rows(0)("reference"))

            ' Purchases and views: PurchaseOrderList, ReturnList's sale detail.
            Assert.Equal(2, ModelMain._GetDataTable(New MySqlCommand("SELECT * FROM mu_v_getPurchaseOrderHeaderByID " & "WHERE 1=1")).Rows.Count)
            Assert.Equal("2000001111", ModelMain._GetDataSet(New MySqlCommand("SELECT * FROM mu_v_bitacoraventas_light WHERE sale_order_id = " & 100001), "sale_order_detail_info").Tables(0).Rows(0)("reference_order_number"))

            ' Routines: AMPM's credentials, the shipment monitor's search with no filters.
            Dim credentials As DataTable = ModelMain._GetDataTable(New MySqlCommand("CALL SP_Creator_GetCarrierCredentials('AMPM')"))
            ' DataTable.Select picks the credential row titled UrlQuotes among the title/value
            ' rows the routine returns.
            Assert.StartsWith("http://127.0.0.1:8089/", credentials.Select("title = 'UrlQuotes'")(0)("value").ToString())
            Dim search = New MySqlCommand("CALL SP_Merch_SearchOrders_ShipmentMonitor(@carrier, @customer, @statusMerch, @statusMkp, @keyword, @warehouse_id, @batch_number, @dateFrom, @dateTo, @deliverType, @statusCarrier);")
            ' Ten of the routine's eleven parameters are left empty; only @deliverType gets a
            ' value, below.
            For Each p In {"@carrier", "@customer", "@statusMerch", "@statusMkp", "@keyword", "@warehouse_id", "@batch_number", "@dateFrom", "@dateTo", "@statusCarrier"}
                search.Parameters.AddWithValue(p, "")
            Next
            search.Parameters.AddWithValue("@deliverType", "1")
            Assert.Contains("100001", ModelMain._GetDataTableWithoutConstraints(search).Rows.Cast(Of DataRow)().Select(Function(r) r("sale_order_id").ToString()))
        Finally
            ' db_conn is restored before the drop, so nothing later keeps using a database that no
            ' longer exists.
            SetDbConn(original)
            ' IF EXISTS lets the cleanup finish even when both databases are already gone.
            Run(server, "DROP DATABASE IF EXISTS `" & db & "`; DROP DATABASE IF EXISTS `" & dao & "`;")
        End Try
    End Sub

End Class
