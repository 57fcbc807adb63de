Imports MerchantBLLWinForm
Imports MerchantBLLWinForm.Model
Imports MySqlConnector
Imports System.IO


''' <summary>
''' Records stock-take counts for one product across warehouse locations. Pressing Enter in the
''' search box finds a product by barcode, product id or seller SKU and copies it into the product
''' text boxes. _loadSkuLocation then reads those boxes and the stock-take labels and fills the grid
''' with every location where the product appears, with count 1, 2 and 3 totals taken from the whole
''' group of related stock takes. Typing a location either jumps to its grid row or appends a zero
''' row. Saving writes a CSV, replaces the detail rows in the database, writes the INSERT script to
''' a .sql file and resets the form.
''' </summary>
Public Class WarehouseStockTakeBySku

    ''' <summary>
    ''' Makes the form an MDI child of MDIParent1 and focuses the search box so the first input goes
    ''' straight into it.
    ''' </summary>
    Private Sub WarehouseStockTakeBySku_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MdiParent = MDIParent1
        SearchItemTxt.Select()
    End Sub

    Private Sub SearchItemTxt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles SearchItemTxt.KeyPress
        ' Only Enter starts the lookup; every other key is just typed into the box.
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            Dim _searchItemTxt, _productName, _sellerSku, _codebar As String
            Dim _productId As Integer
            Dim Sql As New MySqlCommand
            Dim ds As New DataSet
            Dim numrows As Int32

            _searchItemTxt = SearchItemTxt.Text

            ' The literal "x" stands for an empty location: product id 0 and "vacio" placeholders
            ' are set, so the location query matches detail rows with product_id 0, which it
            ' labels 'Vacio'.
            If _searchItemTxt = "x" Then
                ProductIDTxt.Text = "0"
                SellerSkuTxt.Text = "vacio"
                ProductNameTxt.Text = "vacio"
                CodebarTxt.Text = "0"
                _loadSkuLocation()
            Else
                ' The escaped text is compared with three columns, so one input box accepts a
                ' barcode, a product id or a seller SKU.
                Dim _searchEscaped As String = MySqlHelper.EscapeString(_searchItemTxt)

                ' product_id is cast to text so it can be compared with the string; input "123"
                ' matches product 123 as well as any barcode or SKU equal to "123".
                Sql.CommandText = "SELECT
	                                p.product_id,
	                                p.seller_sku,
	                                p.product_name,
	                                p.codebar 
                                FROM
	                                product AS p
                                WHERE (p.codebar = '" & _searchEscaped & "') OR (CAST(p.product_id AS CHAR) = '" & _searchEscaped & "') OR (p.seller_sku = '" & _searchEscaped & "')"
                ds = _GetDataSet(Sql, "ds1")
                numrows = ds.Tables(0).Rows.Count

                ' On no match the grid is cleared so locations of the previously searched product
                ' do not stay on screen.
                If numrows <= 0 Then
                    MsgBox("No se encontro codigo de barra")
                    DataGridView1.Rows.Clear()
                Else
                    ' Only the first row is used when the text matches several products, for
                    ' example one product's barcode equal to another's id.
                    _productId = ds.Tables(0).Rows(0).Item("product_id")
                    _sellerSku = ds.Tables(0).Rows(0).Item("seller_sku")
                    _productName = ds.Tables(0).Rows(0).Item("product_name")
                    _codebar = ds.Tables(0).Rows(0).Item("codebar")

                    ' These boxes are the hand-off to _loadSkuLocation, which reads ProductIDTxt
                    ' instead of taking parameters.
                    ProductIDTxt.Text = _productId
                    SellerSkuTxt.Text = _sellerSku
                    ProductNameTxt.Text = _productName
                    CodebarTxt.Text = _codebar
                    'almacenamiento
                    _loadSkuLocation()
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Fills the grid from a UNION of two SELECTs. The first returns locations where the current
    ''' stock take has no detail row at all; its count totals are conditional SUMs over the related
    ''' stock takes. The second returns locations where the current stock take already has a row for
    ''' this product; its totals come from correlated subqueries over the group. The 'cont' column
    ''' carries the per-location row count that each HAVING tests. The code that fills the grid
    ''' afterwards is the same as in _loadSkuLocation.
    ''' </summary>
    Private Sub _loadSkuLocation_OLD()
        Dim Sql, SqlProduct As New MySqlCommand
        Dim ds As New DataSet
        Dim numrows As Int32
        Dim current_product_id As String
        Dim current_location_name As String
        Dim current_product_name As String
        Dim current_seller_sku As String
        Dim current_codebar As String
        Dim conteo1, conteo2, conteo3 As String
        Dim concat_comments As String
        Dim current_reli_id As Integer
        Dim current_user_id As Integer
        Dim stocktakecount As Integer
        Dim current_stockake_id As Integer
        

        'si la busqueda fue por sku o upc carga todas las ubicaciones
        stocktakecount = NoCountTxt.Text
        current_product_id = ProductIDTxt.Text

        current_reli_id = ReliDLbl.Text
        current_stockake_id = StockTakeIdLbl.Text

        SqlProduct.CommandText = ""

        Dim stocktakeIds As String
        ' The result is a comma list such as "21,22,20" that is pasted into the IN clauses below.
        stocktakeIds = _getRelatedStocktakeIds(current_reli_id)

        ' The HAVING tests (=0 in the first SELECT, >=1 in the second) split the locations so that
        ' each one lands in only one branch of the UNION.
        Sql.CommandText = "SELECT
									
									sd.location_name,
									CASE WHEN sd.product_id = 0 THEN 
										'Vacio'
									ELSE
										sd.product_id
									END as 'product_id',
									CASE WHEN sd.product_id = 0 THEN 
										'Vacio'
									ELSE
										p.seller_sku
									END as 'seller_sku',
									CASE WHEN sd.product_id = 0 THEN 
										'Vacio'
									ELSE
										p.product_name
									END as 'product_name',
                                    CASE WHEN sd.product_id = 0 THEN 
										'0'
									ELSE
										p.codebar
									END as 'codebar',
								    SUM(CASE WHEN sh.count = '1' THEN sd.quantity ELSE 0 END) AS 'Conteo1',
								    SUM(CASE WHEN sh.count = '2' THEN sd.quantity ELSE 0 END) AS 'Conteo2',
								    SUM(CASE WHEN sh.count = '3' THEN sd.quantity ELSE 0 END) AS 'Conteo3',
                                    group_concat(concat(sh.count,':',sd.comments) separator ',') as 'concat_comments',
                                    (SELECT count(*)FROM stocktake_detail as sdx WHERE sdx.stocktake_id = " & current_stockake_id & " and sdx.location_name = sd.location_name) as 'cont'
							FROM stocktake_detail AS sd
							INNER JOIN stocktake_header AS sh ON sd.stocktake_id = sh.stocktake_id
							LEFT JOIN product as p on p.product_id = sd.product_id
							LEFT JOIN supplier as s on s.supplier_id = p.supplier_id	
							WHERE sd.stocktake_id in (" & stocktakeIds & ")
							AND sd.product_id = " & current_product_id & "
							GROUP BY sd.location_name,sd.product_id
                            HAVING (SELECT count(*) FROM stocktake_detail as sdx WHERE sdx.stocktake_id = " & current_stockake_id & " and sdx.location_name = sd.location_name)=0
                            UNION
                            SELECT
									
									sd.location_name,
									CASE WHEN sd.product_id = 0 THEN 
										'Vacio'
									ELSE
										sd.product_id
									END as 'product_id',
									CASE WHEN sd.product_id = 0 THEN 
										'Vacio'
									ELSE
										p.seller_sku
									END as 'seller_sku',
									CASE WHEN sd.product_id = 0 THEN 
										'Vacio'
									ELSE
										p.product_name
									END as 'product_name',
                                    CASE WHEN sd.product_id = 0 THEN 
										'0'
									ELSE
										p.codebar
									END as 'codebar',
								    (
										SELECT SUM(x.quantity) 
										FROM stocktake_detail as x 
										INNER JOIN stocktake_header as y on y.stocktake_id = x.stocktake_id 
										WHERE x.product_id	 = sd.product_id 
										AND x.location_name = sd.location_name 
										AND x.stocktake_id in (" & stocktakeIds & ") and y.count = 1
									) AS 'Conteo1',

								    (
										SELECT SUM(x.quantity) 
										FROM stocktake_detail as x 
										INNER JOIN stocktake_header as y on y.stocktake_id = x.stocktake_id 
										WHERE x.product_id	 = sd.product_id 
										AND x.location_name = sd.location_name 
										AND x.stocktake_id in (" & stocktakeIds & ") and y.count = 2
									) AS 'Conteo2',


								    (
										SELECT SUM(x.quantity) 
										FROM stocktake_detail as x 
										INNER JOIN stocktake_header as y on y.stocktake_id = x.stocktake_id 
										WHERE x.product_id	 = sd.product_id 
										AND x.location_name = sd.location_name 
										AND x.stocktake_id in (" & stocktakeIds & ") and y.count = 3
									) AS 'Conteo3',

                  group_concat(concat(sh.count,':',sd.comments) separator ',') as 'concat_comments',
									(SELECT count(*)FROM stocktake_detail as sdx WHERE sdx.stocktake_id = " & current_stockake_id & " AND sdx.product_id = " & current_product_id & " and sdx.location_name = sd.location_name) as 'cont'
									
							FROM stocktake_detail AS sd
							INNER JOIN stocktake_header AS sh ON sd.stocktake_id = sh.stocktake_id
							LEFT JOIN product as p on p.product_id = sd.product_id
							LEFT JOIN supplier as s on s.supplier_id = p.supplier_id	
							WHERE sd.stocktake_id in (" & current_stockake_id & ")
							AND sd.product_id = " & current_product_id & "
							GROUP BY sd.location_name,sd.product_id
              HAVING (SELECT count(*) FROM stocktake_detail as sdx WHERE sdx.stocktake_id = " & current_stockake_id & " AND sdx.product_id = " & current_product_id & " and sdx.location_name = sd.location_name)>=1;"

        ds = _GetDataSet(Sql, "ds1")
        numrows = ds.Tables(0).Rows.Count

        If numrows <= 0 Then
            MsgBox("No se encontraron ubicaciones para este producto")
            DataGridView1.Rows.Clear()
        Else
            DataGridView1.Rows.Clear()
            GroupBox2.Text = "Resultados:" & numrows

            current_user_id = MDIParent1.UserID_lbl.Text

            ' Only the column for the active count is made editable; a count of 1 leaves both
            ' quantity columns as they were.
            If stocktakecount = 2 Then
                DataGridView1.Columns.Item("quantity_c2").ReadOnly = False
            ElseIf stocktakecount = 3 Then
                DataGridView1.Columns.Item("quantity_c3").ReadOnly = False
            End If


            For Each row As DataRow In ds.Tables.Item(0).Rows
                current_location_name = row.Item("location_name")
                current_product_id = row.Item("product_id")
                current_seller_sku = row.Item("seller_sku")
                current_product_name = row.Item("product_name")
                current_codebar = row.Item("codebar")

                'comentarios
                If IsDBNull(row.Item("concat_comments")) Then
                    concat_comments = ""
                Else
                    concat_comments = row.Item("concat_comments")
                End If

                'conteo 1
                If IsDBNull(row.Item("Conteo1")) Then
                    conteo1 = ""
                Else
                    conteo1 = row.Item("Conteo1")
                End If

                'conteo 2
                If IsDBNull(row.Item("Conteo2")) Then
                    conteo2 = ""
                Else
                    conteo2 = row.Item("Conteo2")

                End If

                'conteo 3
                If IsDBNull(row.Item("Conteo3")) Then
                    conteo3 = ""
                Else
                    conteo3 = row.Item("Conteo3")
                End If

                ' arr(10) has eleven slots because VB arrays are sized by upper bound; Rows.Add
                ' places the values by position, so this order must match the grid's column order.
                Dim arr(10) As String
                arr(0) = current_location_name

                arr(1) = current_product_id
                arr(2) = current_seller_sku
                arr(3) = current_product_name
                arr(4) = conteo1
                arr(5) = conteo2
                arr(6) = conteo3
                arr(7) = current_codebar
                arr(8) = concat_comments
                arr(9) = current_user_id
                arr(10) = current_stockake_id

                DataGridView1.Rows.Add(arr)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reads NoCountTxt, ProductIDTxt, ReliDLbl and StockTakeIdLbl. Each must hold numeric text,
    ''' because they are converted to Integer implicitly. The method then lists every location
    ''' holding the product across the related stock takes.
    ''' </summary>
    Private Sub _loadSkuLocation()
        Dim Sql, SqlProduct As New MySqlCommand
        Dim ds As New DataSet
        Dim numrows As Int32
        Dim current_product_id As String
        Dim current_location_name As String
        Dim current_product_name As String
        Dim current_seller_sku As String
        Dim current_codebar As String
        Dim conteo1, conteo2, conteo3 As String
        Dim concat_comments As String
        Dim current_reli_id As Integer
        Dim current_user_id As Integer
        Dim stocktakecount As Integer
        Dim current_stockake_id As Integer
        'si la busqueda fue por sku o upc carga todas las ubicaciones
        stocktakecount = NoCountTxt.Text
        current_product_id = ProductIDTxt.Text

        current_reli_id = ReliDLbl.Text
        current_stockake_id = StockTakeIdLbl.Text

        stocktakecount = NoCountTxt.Text
        current_product_id = ProductIDTxt.Text

        current_reli_id = ReliDLbl.Text
        current_stockake_id = StockTakeIdLbl.Text

        Dim stocktakeIds As String
        ' The group is found from the relation id, not from the current stock-take id, and the
        ' relation id is itself appended to the list.
        stocktakeIds = _getRelatedStocktakeIds(current_reli_id)

        ' Rows are grouped by location and product across the group. Each ConteoN is a correlated
        ' subquery that adds up quantity for that product and location over the group's headers
        ' whose count is N. Two count-1 stock takes holding 4 and 6 at the same location give
        ' Conteo1 10; a count with no rows yields NULL. concat_comments joins "count:comment"
        ' pairs with commas. A row whose comment is NULL is dropped from that list, because CONCAT
        ' returns NULL and GROUP_CONCAT skips NULLs.
        SqlProduct.CommandText = "SELECT
                                    sd.location_name,
                                    CASE WHEN sd.product_id = 0 THEN 
	                                    'Vacio'
                                    ELSE
	                                    sd.product_id
                                    END as 'product_id',
                                    CASE WHEN sd.product_id = 0 THEN 
	                                    'Vacio'
                                    ELSE
	                                    p.seller_sku
                                    END as 'seller_sku',
                                    CASE WHEN sd.product_id = 0 THEN 
	                                    'Vacio'
                                    ELSE
	                                    p.product_name
                                    END as 'product_name',
                                    CASE WHEN sd.product_id = 0 THEN 
	                                    '0'
                                    ELSE
	                                    p.codebar
                                    END as 'codebar',
                                    (
	                                    SELECT SUM(x.quantity) 
	                                    FROM stocktake_detail as x 
	                                    INNER JOIN stocktake_header as y on y.stocktake_id = x.stocktake_id 
	                                    WHERE x.product_id	 = sd.product_id 
	                                    AND x.location_name = sd.location_name 
	                                    AND x.stocktake_id in (" & stocktakeIds & ") and y.count = 1
                                    ) AS 'Conteo1',

                                    (
	                                    SELECT SUM(x.quantity) 
	                                    FROM stocktake_detail as x 
	                                    INNER JOIN stocktake_header as y on y.stocktake_id = x.stocktake_id 
	                                    WHERE x.product_id	 = sd.product_id 
	                                    AND x.location_name = sd.location_name 
	                                    AND x.stocktake_id in (" & stocktakeIds & ") and y.count = 2
                                    ) AS 'Conteo2',

                                    (
	                                    SELECT SUM(x.quantity) 
	                                    FROM stocktake_detail as x 
	                                    INNER JOIN stocktake_header as y on y.stocktake_id = x.stocktake_id 
	                                    WHERE x.product_id	 = sd.product_id 
	                                    AND x.location_name = sd.location_name 
	                                    AND x.stocktake_id in (" & stocktakeIds & ") and y.count = 3
                                    ) AS 'Conteo3',
                                group_concat(concat(sh.count,':',sd.comments) separator ',') as 'concat_comments'

                                FROM stocktake_detail AS sd
                                INNER JOIN stocktake_header AS sh ON sd.stocktake_id = sh.stocktake_id
                                LEFT JOIN product as p on p.product_id = sd.product_id
                                LEFT JOIN supplier as s on s.supplier_id = p.supplier_id	
                                WHERE sd.stocktake_id in (" & stocktakeIds & ")
                                AND sd.product_id = " & current_product_id & "
                                GROUP BY sd.location_name,sd.product_id
                                ORDER BY LOCATE('-',sd.location_name,1);"

        ' Rows come back ordered by the position of the first hyphen in the location name: names
        ' without one (0) come first, then "A-01" (2) before "AB-01" (3).
        ds = _GetDataSet(SqlProduct, "ds1")
        numrows = ds.Tables(0).Rows.Count

        ' With no rows the grid is cleared and the earlier results are not kept.
        If numrows <= 0 Then
            MsgBox("No se encontraron ubicaciones para este producto")
            DataGridView1.Rows.Clear()
        Else
            ' Clearing before refilling means a new search replaces the grid instead of appending
            ' to it.
            DataGridView1.Rows.Clear()
            GroupBox2.Text = "Resultados:" & numrows

            ' The user id is stored in each row for display and export; saving reads the label
            ' again rather than this cell.
            current_user_id = MDIParent1.UserID_lbl.Text

            ' Count 2 unlocks quantity_c2 and count 3 unlocks quantity_c3, matching the column
            ' that _CloseSaveLocation later saves.
            If stocktakecount = 2 Then
                DataGridView1.Columns.Item("quantity_c2").ReadOnly = False
            ElseIf stocktakecount = 3 Then
                DataGridView1.Columns.Item("quantity_c3").ReadOnly = False
            End If


            ' product_id arrives as text, either 'Vacio' or the number, because the CASE mixes a
            ' string with the numeric id.
            For Each row As DataRow In ds.Tables.Item(0).Rows
                current_location_name = row.Item("location_name")
                current_product_id = row.Item("product_id")
                current_seller_sku = row.Item("seller_sku")
                current_product_name = row.Item("product_name")
                current_codebar = row.Item("codebar")

                'comentarios
                If IsDBNull(row.Item("concat_comments")) Then
                    concat_comments = ""
                Else
                    concat_comments = row.Item("concat_comments")
                End If

                'conteo 1
                If IsDBNull(row.Item("Conteo1")) Then
                    conteo1 = ""
                Else
                    conteo1 = row.Item("Conteo1")
                End If

                'conteo 2
                If IsDBNull(row.Item("Conteo2")) Then
                    conteo2 = ""
                Else
                    conteo2 = row.Item("Conteo2")

                End If

                'conteo 3
                If IsDBNull(row.Item("Conteo3")) Then
                    conteo3 = ""
                Else
                    conteo3 = row.Item("Conteo3")
                End If

                ' Same eleven-slot positional layout as the grid columns; the Integer ids are
                ' converted to text on assignment.
                Dim arr(10) As String
                arr(0) = current_location_name

                arr(1) = current_product_id
                arr(2) = current_seller_sku
                arr(3) = current_product_name
                arr(4) = conteo1
                arr(5) = conteo2
                arr(6) = conteo3
                arr(7) = current_codebar
                arr(8) = concat_comments
                arr(9) = current_user_id
                arr(10) = current_stockake_id

                DataGridView1.Rows.Add(arr)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Collects the ids of headers with status 1 or 2 whose rel_id equals the argument, then
    ''' appends the argument itself. Headers 21 and 22 related to 20 give "21,22,20". With no
    ''' matches the result is just "20", so the caller's IN clause still gets one id.
    ''' </summary>
    Private Function _getRelatedStocktakeIds(current_stocktake_id)
        Dim Sql As New MySqlCommand
        Dim ds As DataSet

        Sql.CommandText = "SELECT
									sh.stocktake_id,
									CONCAT(sh.`name`, ' (',sh.`count`, ')' ) AS 'stocktake_name' 
								FROM
									stocktake_header as sh
								WHERE sh.stocktake_status_id IN ( 1,2 ) and  sh.rel_id = " & current_stocktake_id & ";"

        ds = _GetDataSet(Sql, "ds")
        Dim stocktakeIds As String = ""

        For Each row As DataRow In ds.Tables.Item(0).Rows
            ' Each id is followed by a comma; appending the argument last means the list never
            ' ends with a comma.
            stocktakeIds = stocktakeIds & row.Item("stocktake_id").ToString & ","
        Next

        stocktakeIds = stocktakeIds & current_stocktake_id
        Return stocktakeIds
    End Function

    ''' <summary>
    ''' On Enter, looks for a grid row whose trimmed location name equals the typed text. If one is
    ''' found it is scrolled into view and the text box is cleared. Otherwise the user may append a
    ''' zero row for the current product at that location.
    ''' </summary>
    Private Sub LocationTXT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles LocationTXT.KeyPress
        Dim location_name As String
        Dim current_stockake_id, current_stocktake_count As Integer
        Dim exist As Boolean

        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            current_stocktake_count = NoCountTxt.Text
            location_name = LocationTXT.Text

            current_stockake_id = StockTakeIdLbl.Text

            'validar esta ubicacion
            For i As Integer = 0 To DataGridView1.RowCount - 1 Step +1
                If DataGridView1.Rows(i).Cells("location_name").Value.ToString.Trim = location_name Then
                    DataGridView1.FirstDisplayedScrollingRowIndex = i
                    DataGridView1.CurrentCell = DataGridView1.Rows(i).Cells(5)
                    exist = True
                End If
            Next

            ' Answering No adds nothing and leaves the typed location in the box.
            If exist = False Then
                Dim valid As DialogResult
                valid = MsgBox("Desea agregar esta ubicacion al conteo?", MsgBoxStyle.YesNo, "Aviso")
                If valid = DialogResult.Yes Then
                    ' After an "x" search this is 0, so the new row records an empty location.
                    Dim current_product_id As Integer = ProductIDTxt.Text
                    Dim current_seller_sku As String = SellerSkuTxt.Text
                    Dim current_product_name As String = ProductNameTxt.Text
                    Dim conteo1 As String
                    Dim current_codebar As String
                    conteo1 = "0"

                    current_codebar = CodebarTxt.Text
                    Dim current_user_id As Integer
                    Dim comments As String

                    current_user_id = MDIParent1.UserID_lbl.Text
                    comments = ""

                    If current_stocktake_count = 2 Then
                        DataGridView1.Columns.Item("quantity_c2").ReadOnly = False
                    ElseIf current_stocktake_count = 3 Then
                        DataGridView1.Columns.Item("quantity_c3").ReadOnly = False
                    End If


                    ' The new row starts all three counts at "0" with an empty comment, in the
                    ' same positional layout as the rows loaded from the database.
                    Dim arr(10) As String
                    arr(0) = location_name
                    arr(1) = current_product_id
                    arr(2) = current_seller_sku
                    arr(3) = current_product_name
                    arr(4) = "0"
                    arr(5) = "0"
                    arr(6) = "0"
                    arr(7) = current_codebar
                    arr(8) = comments
                    arr(9) = current_user_id
                    arr(10) = current_stockake_id

                    ' The new row is the last one, so it is selected and scrolled into view for
                    ' entering its quantity.
                    DataGridView1.Rows.Add(arr)
                    DataGridView1.ClearSelection()
                    DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.RowCount - 1
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Selected = True
                End If

            Else
                ' For an existing location the box is cleared, ready for the next location.
                LocationTXT.Text = ""
            End If
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Saves the grid for the current stock take.
        _CloseSaveLocation()
    End Sub

    ''' <summary>
    ''' Order of work: CSV export, then for each row an immediate DELETE plus a deferred INSERT,
    ''' then the .sql file, then one batch that runs all the inserts, then a form reset.
    ''' </summary>
    Private Sub _CloseSaveLocation()
        Dim insertSql, updateSql As New MySqlCommand
        Dim location_name, warehouse_id, stocktake_id, stocktake_type_id, product_id As String
        Dim qycounter As Integer
        Dim quantity As String
        location_name = LocationTXT.Text
        ' qycounter chooses the saved column: 2 saves quantity_c2 and any other value saves
        ' quantity_c3, so a count of 1 also reads quantity_c3.
        qycounter = NoCountTxt.Text
        warehouse_id = WarehouseIDLbl.Text
        stocktake_id = StockTakeIdLbl.Text
        stocktake_type_id = StockTakeTypeIDLbl.Text
        product_id = ProductIDTxt.Text
        ' The CSV is written before any database change, so a snapshot of the grid exists even if
        ' the save fails later.
        _exportGrid(location_name, stocktake_id)

        Dim current_location_name, current_product_id As String
        Dim sql_txt As String = ""
        sql_txt = ""
        Dim current_user_id, current_comment As String


        ' The DELETE filters on the product id from ProductIDTxt, while the INSERT uses the
        ' product id in the row's own cell.
        For Each row As DataGridViewRow In DataGridView1.Rows
            current_location_name = row.Cells("location_name").Value.ToString()
            current_product_id = row.Cells("product_id").Value.ToString()

            If qycounter = 2 Then
                quantity = row.Cells("quantity_c2").Value.ToString()
            Else
                quantity = row.Cells("quantity_c3").Value.ToString()
            End If

            current_user_id = MDIParent1.UserID_lbl.Text
            current_comment = row.Cells("comments").Value.ToString()

            ' 'Vacio' rows are stored with product id 0, the same value the query turns back into
            ' 'Vacio'.
            If current_product_id = "Vacio" Then current_product_id = "0"

            ' Each DELETE runs right away, but the inserts only run after the loop, so the rows
            ' are already deleted if the insert batch then fails.
            updateSql.CommandText = "DELETE FROM stocktake_detail WHERE stocktake_id = '" & MySqlHelper.EscapeString(stocktake_id) & "' AND location_name = '" & MySqlHelper.EscapeString(current_location_name) & "' AND product_id = " & product_id & ";"
            _insertUpdateData(updateSql)

            ' The statements are joined into one string separated by semicolons; two grid rows
            ' give two INSERTs sent as a single command, each stamped with the server's NOW().
            sql_txt += "INSERT INTO stocktake_detail(stocktake_id,location_name,product_id,quantity,user_id,date_created,comments) 
                                            VALUES('" & MySqlHelper.EscapeString(stocktake_id) & "','" & MySqlHelper.EscapeString(current_location_name) & "','" & MySqlHelper.EscapeString(current_product_id) & "','" & MySqlHelper.EscapeString(quantity) & "','" & MySqlHelper.EscapeString(current_user_id) & "',NOW(),'" & MySqlHelper.EscapeString(current_comment) & "');"
        Next
        ' The .sql file shares its base name with the CSV, so the two exports for one location and
        ' stock take sit side by side.
        _exportSQLTxt(location_name, sql_txt)

        insertSql.CommandText = sql_txt

        _insertUpdateData(insertSql)

        ' The reset prepares for the next location: the box is editable and focused, the grid is
        ' emptied and both counters show 0.
        LocationTXT.Text = ""
        LocationTXT.ReadOnly = False
        LocationTXT.Select()
        DataGridView1.Rows.Clear()
        QuantityCounterTxt.Text = "0"
        SkusCounterTxt.Text = "0"

    End Sub

    ''' <summary>
    ''' Builds a CSV with a header row of the column header texts plus date_created; every line ends
    ''' with a trailing comma. Commas inside values become semicolons, so a comment "a,b" stays in
    ''' one field as "a;b". A cell whose Value is Nothing throws on ToString and is written as "0".
    ''' Each row gets the local export time.
    ''' </summary>
    Private Sub _exportGrid(location_name, stocktake_id)

        Dim stOutput As String = String.Empty

        For Each column As DataGridViewColumn In DataGridView1.Columns
            stOutput &= column.HeaderText & ","
        Next

        'agregar fecha de creado
        stOutput &= "date_created,"

        stOutput &= vbCrLf

        For Each row As DataGridViewRow In DataGridView1.Rows
            For Each cell As DataGridViewCell In row.Cells
                Dim text As String
                Try
                    text = cell.Value.ToString()

                Catch ex As Exception
                    text = "0"

                End Try


                stOutput &= text.Replace(",", ";") & ","
            Next

            ' Every row gets the same kind of local timestamp, so the CSV records when the
            ' snapshot was taken.
            stOutput &= DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & ","
            stOutput &= vbCrLf
        Next

        Dim folder As String = "C:\MerchantExport\inventarios\"

        If Not System.IO.Directory.Exists(folder) Then
            System.IO.Directory.CreateDirectory(folder)
        End If

        ' WriteAllText overwrites an earlier export for the same location and stock take, for
        ' example st_A-01_20.csv.
        System.IO.File.WriteAllText(folder & "st_" & _exportFileName(location_name) & "_" & stocktake_id & ".csv", stOutput)
    End Sub

    Private Function _exportFileName(location_name As String) As String
        ' Nothing becomes an empty name, and each character invalid in a file name becomes "_", so
        ' "R1\A:3" becomes "R1_A_3".
        Dim name As String = If(location_name, String.Empty)
        For Each c As Char In Path.GetInvalidFileNameChars()
            name = name.Replace(c, "_"c)
        Next
        Return name
    End Function

    Private Sub _exportSQLTxt(location_name, nlines)
        ' The stock-take id is read from the label again instead of being passed in, so the label
        ' must still hold the same numeric id as in _exportGrid.
        Dim stocktake_id As Integer = StockTakeIdLbl.Text

        Dim folder As String = "C:\MerchantExport\inventarios"

        If Not System.IO.Directory.Exists(folder) Then
            System.IO.Directory.CreateDirectory(folder)
        End If

        ' File.CreateText overwrites an existing file of the same name; this folder has no
        ' trailing backslash, so the separator is added here.
        Dim objWriter As System.IO.StreamWriter = System.IO.File.CreateText(folder & "\st_" & _exportFileName(location_name) & "_" & stocktake_id & ".sql")

        ' WriteLine writes the whole batch of INSERTs followed by one newline.
        objWriter.WriteLine(nlines)
        objWriter.Close()

    End Sub


    Private Sub DataGridView1_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit

    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' A double-click on column 1 opens WarehouseStockTakeProductSearch_2, passing the clicked
        ' row index and a source tag through that form's labels.
        If e.ColumnIndex = 1 Then
            WarehouseStockTakeProductSearch_2.GridRowIndexLbl.Text = e.RowIndex
            WarehouseStockTakeProductSearch_2.SourceFormLbl.Text = "WarehouseStockTakeBySku_Grid"
            WarehouseStockTakeProductSearch_2.Show()

        ElseIf e.ColumnIndex = 0 Then

        End If
    End Sub

    Private Sub DataGridView1_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles DataGridView1.UserDeletingRow

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim rowid As Integer = 0
        ' The search form opens with row index 0 and a different source tag than the one the grid
        ' double-click sends.
        WarehouseStockTakeProductSearch_2.GridRowIndexLbl.Text = rowid
        WarehouseStockTakeProductSearch_2.SourceFormLbl.Text = "WarehouseStockTakeBySku_Searcher"
        WarehouseStockTakeProductSearch_2.Show()
    End Sub


End Class
