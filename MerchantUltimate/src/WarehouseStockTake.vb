' Runs a warehouse stock-take screen: the user picks or types a location, scans products into
' DataGridView1, and saves that location's count both to the stocktake_detail table and to files
' under C:\MerchantExport\inventarios. The form keeps its state in labels and text boxes
' (warehouse id, stock-take id and type, and two load flags), and each handler reads them back and
' converts them to Integer. Rows come either from MySQL through _GetDataSet, or, when ChkOffline
' is ticked, from CSV files in C:\MerchantExport\dbtmp read with the Jet text driver. Choosing a
' level builds the location list, and choosing a location loads its saved rows. Each scan appends
' a row, and scanning 000 or pressing Button4 calls _CloseSaveLocation, which replaces the stored
' rows and then moves on according to the stock-take type.
Imports MySqlConnector
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports Telerik.WinControls.UI.Localization
Imports System.Runtime.InteropServices.ComTypes
Imports Telerik.WinControls
Imports Newtonsoft.Json
Imports RestSharp
Imports MerchantBLL.Functions
Imports MerchantBLL.DataModels
Imports System.ComponentModel

''' <summary>
''' LoadFlagLbl and LoadFlag_2Lbl act as gates. The selection-change handlers check them so they
''' ignore events raised while the combo boxes are being filled, and they only act once the text has
''' been set to 1.
''' </summary>
Public Class WarehouseStockTake
    ''' <summary>
    ''' Product table used in offline mode, filled by ChkOffline_CheckedChanged from ProductDB.csv.
    ''' The scan paths read Tables(0) of it by column position, so offline mode has to be switched
    ''' on through the checkbox before scanning.
    ''' </summary>
    Public dssample As New DataSet
    ''' <summary>
    ''' Reads the context labels, sets up the controls that fit the stock-take type, and only at the
    ''' end arms the selection handlers.
    ''' </summary>
    Private Sub WarehouseStockTake_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.MdiParent = MDIParent1
        ' The hidden labels are expected to hold integers before Load runs.
        Dim _warehouseID As Integer = WarehouseIDLbl.Text
        Dim _countType As Integer = NoCountTxt.Text
        Dim stocktake_type_id As Integer = StockTakeTypeIDLbl.Text
        ' Type 1 fills the aisle and level pickers so locations can be browsed. Type 3 leaves the
        ' pickers hidden and opens LocationTXT for typing or scanning a location. Type 2 changes
        ' nothing here.
        If stocktake_type_id = 1 Then
            _LoadAisleLevel(_warehouseID)
        ElseIf stocktake_type_id = 2 Then
        ElseIf stocktake_type_id = 3 Then
            Button3.Visible = True
            LocationTXT.ReadOnly = False
            LocationTXT.Select()

        End If

        ' Set last, because the SelectedIndex = 0 assignment inside _LoadAisleLevel raises
        ' AisleCB_SelectedValueChanged, and that event must be ignored while Load is still
        ' running.
        LoadFlagLbl.Text = 1
    End Sub
    ''' <summary>
    ''' Fills AisleCB with the warehouse's aisles and LevelCB with fixed levels, then reveals the
    ''' browsing controls and the navigation buttons.
    ''' </summary>
    Private Sub _LoadAisleLevel(warehouse_id)
        If ChkOffline.Checked = True Then
            ' Jet treats the folder as the database and each CSV file in it as a table. HDR=No
            ' makes the first line count as data, so columns are read by position; in AisleDB.csv,
            ' column 0 is the warehouse id and column 1 is the aisle.
            Dim sConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=C:\MerchantExport\dbtmp\" & ";" & "Extended Properties=""text;HDR=No;" & "FMT=Delimited"";"
            Dim ds1 As New DataSet
            Using dad As OleDbDataAdapter = New OleDbDataAdapter("SELECT * FROM [AisleDB.csv]", sConnectionString)
                dad.Fill(ds1)
            End Using
            For Each row As DataRow In ds1.Tables(0).Rows
                ' Both sides are compared as strings, so the CSV value must match the warehouse
                ' id's text exactly, with no padding or leading zeros.
                If row(0).ToString = warehouse_id.ToString Then
                    AisleCB.Items.Add(row(1).ToString)
                End If
            Next
            ds1.Tables.Clear()
        Else
            Dim cmd As New MySqlCommand
            Dim ds As New DataSet
            ' Both branches return the distinct aisles of one warehouse, sorted by length and then
            ' by text. For example '1', '10' and '2' come out as 1, 2, 10 instead of 1, 10, 2. The
            ' warehouse 34 branch differs only in having its id written directly into the SQL.
            If warehouse_id = 34 Then
                cmd.CommandText = "SELECT
	                                                a.pasillo
                                                FROM
	                                                warehouse_location AS a
                                                WHERE
	                                                a.warehouse_id = 34
                                                GROUP BY a.pasillo
                                                ORDER BY LENGTH(a.pasillo),a.pasillo;"
            Else
                cmd.CommandText = "SELECT a.pasillo
                                                FROM warehouse_location AS a
                                                WHERE a.warehouse_id = " & warehouse_id & " GROUP BY a.pasillo ORDER BY LENGTH(a.pasillo), a.pasillo;"
            End If

            ' AisleCB is bound to the pasillo column for both display and value. The LevelCB
            ' handler later reads SelectedValue to get the aisle text.
            ds = _GetDataSet(cmd, "ds_list")
            With AisleCB
                .DataSource = ds.Tables(0)
                .DisplayMember = "pasillo"
                .ValueMember = "pasillo"
                .SelectedIndex = 0
            End With

            ds.Tables.Clear()
        End If


        ' LevelCB always holds the placeholder "---" followed by the integers 1 to 6, whatever the
        ' warehouse.
        LevelCB.Items.Clear()
        Dim x As Integer = 0
        LevelCB.Items.Add("---")
        For x = 1 To 6
            LevelCB.Items.Add(x)
        Next

        ' Every browsing control is hidden until an aisle list exists, so these are only shown on
        ' the type 1 path.
        Label5.Visible = True
        LocationNameCB.Visible = True
        Label10.Visible = True
        AisleCB.Visible = True
        Label11.Visible = True
        LevelCB.Visible = True
        Button1.Visible = True
        Button2.Visible = True
        Button3.Visible = True
    End Sub
    ''' <summary>
    ''' Acts only after Load has finished and only once a level is chosen. Online it just re-arms
    ''' LoadFlag_2Lbl. In neither mode does it rebuild LocationNameCB; only
    ''' LevelCB_SelectedValueChanged does that, so after changing the aisle the level has to be
    ''' picked again to refresh the locations.
    ''' </summary>
    Private Sub AisleCB_SelectedValueChanged(sender As Object, e As EventArgs) Handles AisleCB.SelectedValueChanged
        If LoadFlagLbl.Text = 1 Then
            Dim warehouse_id As Integer = Me.WarehouseIDLbl.Text
            If IsNothing(Me.LevelCB.SelectedItem) Then
            Else
                Dim pasillo As String = Me.AisleCB.SelectedItem.ToString
                Dim y_location As String = Me.LevelCB.SelectedItem.ToString
                If ChkOffline.Checked = True Then


                Else
                    LoadFlag_2Lbl.Text = 1
                End If


            End If
        End If

    End Sub
    ''' <summary>
    ''' Builds the LocationNameCB list for the chosen aisle and level. It then sets LoadFlag_2Lbl so
    ''' that choosing a location loads its saved rows.
    ''' </summary>
    Private Sub LevelCB_SelectedValueChanged(sender As Object, e As EventArgs) Handles LevelCB.SelectedValueChanged
        If LoadFlagLbl.Text = 1 Then

            Dim warehouse_id As Integer = Me.WarehouseIDLbl.Text
            If ChkOffline.Checked = True Then
                ' In offline mode AisleCB holds plain strings added in _LoadAisleLevel, so
                ' SelectedValue falls back to the item itself.
                Dim pasillo As String = Me.AisleCB.SelectedValue.ToString
                Dim y_location As String = Me.LevelCB.SelectedItem.ToString
                ' LocationDB.csv is read by position: column 0 is the warehouse, column 1 the
                ' aisle, column 3 the level (compared with LevelCB just as y is in the online
                ' query), and columns 2 and 4 are the other parts of the name.
                Dim sConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=C:\MerchantExport\dbtmp\" & ";" & "Extended Properties=""text;HDR=No;" & "FMT=Delimited"";"
                Dim ds1 As New DataSet
                Dim LocationName As String = ""
                Using dad As OleDbDataAdapter = New OleDbDataAdapter("SELECT * FROM [LocationDB.csv]", sConnectionString)
                    dad.Fill(ds1)
                End Using
                LocationNameCB.Items.Clear()
                For Each row As DataRow In ds1.Tables(0).Rows
                    ' Choosing the "---" level matches no row, so that choice ends in the
                    ' no-locations message below.
                    If row(0).ToString = warehouse_id.ToString And row(1).ToString = pasillo And row(3).ToString = y_location Then

                        ' The order of the parts differs by warehouse. For the row 34,A,5,2,1 the
                        ' name is A-5-2-1. For the row 7,A,5,2,1 it is A-5-1-2, which puts the
                        ' level last, as the online CONCAT of x, z, y does.
                        If warehouse_id = 34 Then
                            LocationName = row(1).ToString & "-" & row(2).ToString & "-" & row(3).ToString & "-" & row(4).ToString
                        Else
                            LocationName = row(1).ToString & "-" & row(2).ToString & "-" & row(4).ToString & "-" & row(3).ToString
                        End If

                        LocationNameCB.Items.Add(LocationName)

                    End If
                Next
                ' An empty list leaves LocationNameCB disabled and LoadFlag_2Lbl unchanged, so the
                ' location handler stays inactive.
                If LocationNameCB.Items.Count <= 0 Then
                    MsgBox("No hay ubicaciones disponibles en este pasillo+nivel", MsgBoxStyle.Critical, "Aviso")
                Else
                    LocationNameCB.Enabled = True
                    LoadFlag_2Lbl.Text = 1
                End If
                ds1.Tables.Clear()
            Else


                ' Online, AisleCB is data-bound, so SelectedValue gives the pasillo value itself
                ' rather than a row object.
                Dim pasillo As String = Me.AisleCB.SelectedValue
                Dim y_location As String = Me.LevelCB.SelectedItem.ToString
                Dim cmd2 As New MySqlCommand
                Dim ds_2 As New DataSet
                ' For warehouse 34 the displayed name depends on zone_id: zone 3 shows only the
                ' aisle, zone 4 shows aisle-x-y, zone 2 shows aisle-x, and any other zone shows
                ' aisle-x-y-z. Only rows with enable = 1 are listed.
                If warehouse_id = 34 Then
                    ' The UNION adds a row with key 0 and the name '---'. Selecting index 0 then
                    ' lands on that placeholder, which LocationNameCB_SelectedValueChanged skips,
                    ' so no location's rows are loaded just from building the list.
                    cmd2.CommandText = "SELECT 0 as `key`, '---' as location_name UNION SELECT a.`key`,
	                                        CASE 
                                               WHEN a.zone_id = 3 THEN -- slot
		                                        a.pasillo 
		                                       WHEN a.zone_id = 4 THEN -- jaula
		                                        CONCAT( a.pasillo, '-', a.x, '-', a.y ) 
		                                       WHEN a.zone_id = 2 THEN -- BULK
		                                        CONCAT( a.pasillo, '-', a.x ) 
	                                           ELSE
		                                        CONCAT( a.pasillo, '-', a.x, '-', a.y, '-', a.z )
	                                        END AS 'location_name' 
                                        FROM
	                                        warehouse_location AS a
                                        WHERE
	                                        a.warehouse_id = " & warehouse_id & " AND
	                                        a.pasillo = @pasillo AND
	                                        a.y = @y_location AND `enable` = 1"
                Else
                    ' Other warehouses always use aisle-x-z-y. For x=5, y=2, z=1 that gives
                    ' A-5-1-2, which must match how stocktake_detail.location_name was stored for
                    ' saved rows to reload.
                    cmd2.CommandText = "SELECT 0 as `key`, '---' as location_name UNION SELECT a.`key`,
	                                        CONCAT(a.pasillo, '-', a.x, '-', a.z, '-', a.y ) AS 'location_name' 
                                        FROM
	                                        warehouse_location AS a
                                        WHERE
	                                        a.warehouse_id = " & warehouse_id & " AND
	                                        a.pasillo = @pasillo AND
	                                        a.y = @y_location AND `enable` = 1"
                End If
                ' The aisle and level go in as parameters. The warehouse id is an Integer
                ' converted from the label, so only digits can be concatenated into the SQL.
                cmd2.Parameters.AddWithValue("@pasillo", pasillo)
                cmd2.Parameters.AddWithValue("@y_location", y_location)

                ds_2 = _GetDataSet(cmd2, "ds_1")
                With LocationNameCB
                    ' Binding the table and then setting SelectedIndex = 0 raises
                    ' LocationNameCB_SelectedValueChanged, which returns straight away on the
                    ' '---' placeholder.
                    .DataSource = ds_2.Tables(0)
                    .DisplayMember = "location_name"
                    .ValueMember = "location_name"
                    .SelectedIndex = 0
                End With
                ds_2.Tables.Clear()
                LocationNameCB.Enabled = True
                ' Arms the location handler only after the list is bound, so that binding itself
                ' does not trigger a load.
                LoadFlag_2Lbl.Text = 1
            End If

        End If

    End Sub

    ''' <summary>
    ''' Loads the rows already saved for the chosen location in this stock-take into the grid. It
    ''' then locks the location and moves focus to barcode scanning.
    ''' </summary>
    Private Sub LocationNameCB_SelectedValueChanged(sender As Object, e As EventArgs) Handles LocationNameCB.SelectedValueChanged
        If LoadFlag_2Lbl.Text = 1 Then
            Dim location_name As String


            ' Offline the items are strings added directly; online the list is bound, so the
            ' location_name column is read through SelectedValue.
            If ChkOffline.Checked = True Then
                location_name = Me.LocationNameCB.SelectedItem.ToString
            Else
                location_name = Me.LocationNameCB.SelectedValue.ToString
            End If
            Dim stocktake_id As Integer = Me.StockTakeIdLbl.Text
            Dim warehouse_id As Integer = Me.WarehouseIDLbl.Text
            Dim nrows As Integer = Me.DataGridView1.RowCount
            ' The '---' placeholder leaves the grid and text boxes as they were.
            If location_name = "---" Then
            Else

                Dim cmd As New MySqlCommand
                Dim ds As New DataSet
                ' A product_id of 0 marks a location counted as empty. The CASE expressions give
                ' such rows the same values the 'x' scan writes (sku '0', name 'vacio', codebar
                ' 'x'), so reloaded empty markers look like freshly scanned ones.
                cmd.CommandText = "SELECT
	                                    sd.stocktake_id,
	                                    sd.location_name,
	                                    sd.product_id,
	                                    CASE WHEN sd.product_id = 0 THEN 
		                                    '0'
	                                    ELSE
		                                    p.seller_sku
	                                    END as 'seller_sku',
	                                    CASE WHEN sd.product_id = 0 THEN 
		                                    'vacio'
	                                    ELSE
		                                    p.product_name
	                                    END as 'product_name',
	                                    CASE WHEN sd.product_id = 0 THEN 
		                                    'x'
	                                    ELSE
		                                    p.codebar
	                                    END as 'codebar',
	                                    sd.quantity,
	                                    sd.user_id,
	                                    sd.comments
                                    FROM
	                                    stocktake_detail as sd
                                    LEFT JOIN product as p on (p.product_id = sd.product_id)
                                    WHERE location_name = @location_name AND stocktake_id = " & stocktake_id & ";"
                cmd.Parameters.AddWithValue("@location_name", location_name)

                ds = _GetDataSet(cmd, "ds1")

                Dim tot_rows As Integer = ds.Tables(0).Rows.Count
                ' Button4 (save) appears only when saved rows were found; in both cases the grid
                ' is cleared first, so rows from the previous location never carry over.
                If tot_rows > 0 Then
                    Button4.Visible = True
                    DataGridView1.Rows.Clear()

                    For Each row3 As DataRow In ds.Tables(0).Rows
                        Dim locationName As String = row3("location_name")
                        Dim productId As Integer = row3("product_id")
                        Dim sellerSku As String = row3("seller_sku")
                        Dim productName As String = row3("product_name")
                        Dim codeBar As String = row3("codebar")
                        Dim userId As Integer = row3("user_id")
                        Dim comments As String = row3("comments")
                        Dim quantity As String = row3("quantity")
                        ' The grid columns are filled in this order: location, product id, sku,
                        ' name, quantity, codebar, comments, user id, stock-take id.
                        ' _CloseSaveLocation and _GetCounter read them back by column name.
                        Dim newRow() As String = {locationName, productId, sellerSku, productName, quantity, codeBar, comments, userId, stocktake_id}
                        DataGridView1.Rows.Add(newRow)
                    Next
                Else
                    DataGridView1.Rows.Clear()
                End If


                ' Copies the choice into LocationTXT, which _CloseSaveLocation later uses as the
                ' key for deleting and for the export file names.
                LocationTXT.Text = location_name
                LocationTXT.ReadOnly = True
                SearchCodeBarTxt.ReadOnly = False
                SearchCodeBarTxt.Select()
                ' The counters are reset to 0 even when saved rows were loaded. They only reflect
                ' the grid again after the next _GetCounter call, that is, after a scan or a cell
                ' edit.
                QuantityCounterTxt.Text = "0"
                SkusCounterTxt.Text = "0"

            End If
        End If

    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        _NextLocation()
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        _PreviusLocation()
    End Sub

    ''' <summary>
    ''' Moves LocationNameCB to the next entry. Changing SelectedIndex raises
    ''' LocationNameCB_SelectedValueChanged, which loads that location's saved rows.
    ''' </summary>
    Private Sub _NextLocation()
        Dim position As Integer = LocationNameCB.SelectedIndex
        Try
            Dim _stocktakeID As Integer = Me.StockTakeIdLbl.Text
            Dim __location_name As String = Me.LocationTXT.Text
            ' An index past the last item makes the ComboBox throw. The Catch turns that into the
            ' end-of-list message. A non-numeric StockTakeIdLbl would also land there, because it
            ' is converted inside the same Try.
            LocationNameCB.SelectedIndex = position + 1
        Catch ex As Exception
            MsgBox("No hay mas ubicaciones en la lista")
        End Try
    End Sub
    ''' <summary>
    ''' Moves LocationNameCB back one entry. Loading the location's rows happens through the
    ''' SelectedValueChanged handler, just as in _NextLocation.
    ''' </summary>
    Private Sub _PreviusLocation()
        Dim position As Integer = LocationNameCB.SelectedIndex
        Try
            LocationNameCB.SelectedIndex = position - 1
        Catch ex As Exception
            MsgBox("No hay mas ubicaciones en la lista")
        End Try

    End Sub
    ''' <summary>
    ''' Runs the same stocktake_detail query as LocationNameCB_SelectedValueChanged and fills the
    ''' grid the same way. It leaves LocationTXT, the scan box and the counters to the caller.
    ''' </summary>
    Private Sub _LoadPreviusLocationData(location_name)
        Dim stocktakeID As Integer
        Dim cmd As New MySqlCommand
        Dim ds As New DataSet
        stocktakeID = Me.StockTakeIdLbl.Text
        cmd.CommandText = "SELECT
	                                    sd.stocktake_id,
	                                    sd.location_name,
	                                    sd.product_id,
	                                    CASE WHEN sd.product_id = 0 THEN 
		                                    '0'
	                                    ELSE
		                                    p.seller_sku
	                                    END as 'seller_sku',
	                                    CASE WHEN sd.product_id = 0 THEN 
		                                    'vacio'
	                                    ELSE
		                                    p.product_name
	                                    END as 'product_name',
	                                    CASE WHEN sd.product_id = 0 THEN 
		                                    'x'
	                                    ELSE
		                                    p.codebar
	                                    END as 'codebar',
	                                    sd.quantity,
	                                    sd.user_id,
	                                    sd.comments
                                    FROM
	                                    stocktake_detail as sd
                                    LEFT JOIN product as p on (p.product_id = sd.product_id)
                                    WHERE location_name = @location_name AND stocktake_id = " & stocktakeID & ";"
        cmd.Parameters.AddWithValue("@location_name", location_name)

        ds = _GetDataSet(cmd, "ds1")

        Dim tot_rows As Integer = ds.Tables(0).Rows.Count
        If tot_rows > 0 Then
            Button4.Visible = True
            DataGridView1.Rows.Clear()

            For Each row3 As DataRow In ds.Tables(0).Rows
                Dim locationName As String = row3("location_name")
                Dim productId As Integer = row3("product_id")
                Dim sellerSku As String = row3("seller_sku")
                Dim productName As String = row3("product_name")
                Dim codeBar As String = row3("codebar")
                Dim userId As Integer = row3("user_id")
                Dim comments As String = row3("comments")
                Dim quantity As String = row3("quantity")
                Dim newRow() As String = {locationName, productId, sellerSku, productName, quantity, codeBar, comments, userId, stocktakeID}
                DataGridView1.Rows.Add(newRow)
            Next
        Else
            DataGridView1.Rows.Clear()
        End If

    End Sub

    ''' <summary>
    ''' On Enter in LocationTXT, and only for stock-take type 3, this resolves or accepts the typed
    ''' location, loads its saved rows when online, and then switches input to the barcode box.
    ''' </summary>
    Private Sub LocationTXT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles LocationTXT.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            Dim warehouse_id As Integer = Me.WarehouseIDLbl.Text
            Dim nrows As Integer = Me.NoCountTxt.Text
            Dim _stocktakeID As Integer = Me.StockTakeIdLbl.Text
            Dim stocktake_type_id As Integer = Me.StockTakeTypeIDLbl.Text

            If stocktake_type_id = 3 Then


                If ChkOffline.Checked = False Then

                    ' For warehouse 11 the entered text is first turned into a location name
                    ' through _getLocationNameByExternalID. Any other warehouse uses the text
                    ' exactly as typed.
                    If warehouse_id = 11 Then
                        Dim location_id As String = Me.LocationTXT.Text
                        Dim location_name As String
                        location_name = _getLocationNameByExternalID(location_id)
                        ' "0" is the not-found result. Exiting here keeps LocationTXT editable so
                        ' the user can try again.
                        If location_name = "0" Then
                            MsgBox("Esta ubicacion no existe en la Base de Datos", MsgBoxStyle.Critical, "Aviso")
                            Exit Sub
                        Else
                            LocationTXT.Text = ""
                            LocationTXT.Text = location_name

                            ' LocationTXT now holds the resolved name, which is the key
                            ' _CloseSaveLocation will use when saving.
                            _LoadPreviusLocationData(location_name)
                        End If


                    Else
                        _LoadPreviusLocationData(Me.LocationTXT.Text)
                    End If
                End If
                ' Reached in offline mode too. There the grid is not loaded from anywhere, so
                ' counting starts from whatever the grid already holds.
                LocationTXT.ReadOnly = True
                SearchCodeBarTxt.ReadOnly = False
                SearchCodeBarTxt.Select()

            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the location name for a scanned or typed location reference, or "0" when the query
    ''' gives DBNull.
    ''' </summary>
    Private Function _getLocationNameByExternalID(location_id) As String
        Dim cmd As New MySqlCommand
        Dim result As Object
        Dim warehouse_id As Object
        warehouse_id = Me.WarehouseIDLbl.Text
        ' A numeric input is taken as external_id within the current warehouse, and the name is
        ' built as aisle-x-z-y. For example, external_id 1050 with x=5, y=2, z=1 returns A-5-1-2.
        If IsNumeric(location_id) Then
            cmd.CommandText = "SELECT CONCAT( a.pasillo, '-', a.x, '-', a.z, '-', a.y ) AS 'location_name' 
                            FROM warehouse_location as a WHERE external_id = @location_id AND warehouse_id = @warehouse_id;"
            cmd.Parameters.AddWithValue("@warehouse_id", warehouse_id)
        Else
            ' A non-numeric input must equal aisle-x-y-z exactly, and it is returned in that same
            ' form. No warehouse filter applies here, so the first matching row in any warehouse
            ' wins.
            cmd.CommandText = "SELECT CONCAT( a.pasillo, '-', a.x, '-', a.y, '-', a.z ) AS 'location_name' 
                            FROM warehouse_location as a WHERE CONCAT( a.pasillo, '-', a.x, '-', a.y, '-', a.z )  = @location_id;"
        End If
        cmd.Parameters.AddWithValue("@location_id", location_id)


        result = _execScalar(cmd)
        ' The string "0" doubles as the not-found marker checked by LocationTXT_KeyPress.
        If IsDBNull(result) Then
            Return "0"
        Else
            Return result
        End If
    End Function
    ''' <summary>
    ''' On Enter, this turns the barcode box's text into a new grid row. It handles two special
    ''' codes: "000" saves the location and "x" marks it empty.
    ''' </summary>
    Private Sub SearchCodeBarTxt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles SearchCodeBarTxt.KeyPress

        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            Dim cmd_insert_detail As New MySqlCommand
            Dim cmd As New MySqlCommand
            Dim stocktake_id As Integer = Me.StockTakeIdLbl.Text
            Dim location_name As String = Me.LocationTXT.Text
            Dim code_bar As String = Me.SearchCodeBarTxt.Text
            Dim warehouse_id As Integer = Me.WarehouseIDLbl.Text
            ' Trimming happens before the checks, so " 000 " still triggers the save.
            code_bar = Trim(code_bar)

            ' Any code other than "x" that is shorter than 3 characters is rejected, which also
            ' covers an empty box.
            If code_bar <> "x" And Len(code_bar) < 3 Then
                MsgBox("Abusado!!! debes poner un sku valido", MsgBoxStyle.Critical, "Error")
                Exit Sub
            End If

            ' "000" is the save command. The box is not cleared on this path, but
            ' _CloseSaveLocation clears it for types 1 and 3.
            If code_bar = "000" Then
                _CloseSaveLocation()
            Else
                If ChkOffline.Checked Then
                    ' The "x" marker adds a row with product_id 0 and quantity 0, so the location
                    ' is stored as counted but empty.
                    If code_bar = "x" Then
                        Dim product_id As Integer = "0"
                        Dim seller_sku As String = "0"
                        Dim product_name As String = "vacio"
                        Dim codebar As String = "x"
                        Dim labels As String = ""
                        Dim newRowx() As String = {location_name, product_id, seller_sku, product_name, "0", codebar, labels, Integer.Parse(MDIParent1.UserID_lbl.Text).ToString, stocktake_id}
                        DataGridView1.Rows.Add(newRowx)
                        DataGridView1.ClearSelection()
                        DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.RowCount - 1
                        DataGridView1.Rows(DataGridView1.RowCount - 1).Selected = True

                        _GetCounter()
                    Else
                        ' Each dssample row is matched by barcode (column 3), product id (column
                        ' 0) or seller sku (column 1). Exit For keeps only the first match. When
                        ' nothing matches, no row is added and no message is shown.
                        For Each row1 As DataRow In dssample.Tables(0).Rows

                            If row1(3).ToString = code_bar Or row1(0).ToString = code_bar Or row1(1).ToString = code_bar Then
                                Dim product_id As Integer = row1(0).ToString
                                Dim seller_sku As String = row1(1).ToString
                                Dim product_name As String = row1(2).ToString
                                Dim codebar As String = row1(3).ToString
                                Dim quantity_label As Integer
                                Dim labels As String
                                ' Column 4 is the number of boxes the product comes in; an empty
                                ' value is taken as 0.
                                If IsDBNull(row1(4)) Then
                                    quantity_label = 0
                                Else
                                    quantity_label = row1(4).ToString
                                End If

                                ' Products packed in more than one box open the box selector as a
                                ' modal dialog. The comment is then built from
                                ' BoxQuantitySelectedLbl after it closes, for example "Caja 2 de
                                ' 3".
                                If quantity_label > 1 Then
                                    WarehouseStockTakeMultiBoxSelector.BoxQuantityMaxLbl.Text = quantity_label
                                    WarehouseStockTakeMultiBoxSelector.ShowDialog()
                                    labels = "Caja " & BoxQuantitySelectedLbl.Text & " de " & quantity_label
                                Else
                                    labels = ""
                                End If
                                ' Each scan adds a separate row with quantity 1, so scanning the
                                ' same product three times gives three rows rather than one row
                                ' with quantity 3.
                                Dim newRow() As String = {location_name, product_id, seller_sku, product_name, 1, codebar, labels, Integer.Parse(MDIParent1.UserID_lbl.Text).ToString, stocktake_id}
                                DataGridView1.Rows.Add(newRow)

                                DataGridView1.ClearSelection()
                                ' Scrolls to the newly added last row and selects only that row,
                                ' so the user sees what was just scanned.
                                DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.RowCount - 1
                                DataGridView1.Rows(DataGridView1.RowCount - 1).Selected = True

                                _GetCounter()

                                Exit For
                            Else

                            End If
                        Next
                    End If
                Else

                    ' Online handling of the "x" empty marker, identical to the offline one except
                    ' that the comment column is written as a literal empty string.
                    If code_bar = "x" Then
                        Dim product_id As Integer = "0"
                        Dim seller_sku As String = "0"
                        Dim product_name As String = "vacio"
                        Dim codebar As String = "x"

                        Dim newRowx() As String = {location_name, product_id, seller_sku, product_name, "0", codebar, "", Integer.Parse(MDIParent1.UserID_lbl.Text).ToString, stocktake_id}
                        DataGridView1.Rows.Add(newRowx)
                        DataGridView1.ClearSelection()
                        DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.RowCount - 1
                        DataGridView1.Rows(DataGridView1.RowCount - 1).Selected = True

                        _GetCounter()
                    Else
                        ' Matches the code against barcode, product id (cast to text) or seller
                        ' sku, so any of the three can be scanned. Only the first returned row is
                        ' used.
                        cmd.CommandText = "SELECT
	                                            p.product_id,
	                                            p.seller_sku,
	                                            p.product_name,
	                                            p.codebar,
                                                p.quantity_label
                                            FROM
	                                            product AS p
                                            WHERE (p.codebar = @code_bar) OR (CAST(p.product_id AS CHAR) = @code_bar) OR (p.seller_sku = @code_bar)"
                        cmd.Parameters.AddWithValue("@code_bar", code_bar)

                        Dim ds1 As DataSet = _GetDataSet(cmd, "ds1")
                        Dim rows = ds1.Tables(0).Rows.Count
                        If rows > 0 Then
                            ' A product whose seller_sku, product_name or codebar is NULL cannot
                            ' be assigned to these String variables, so the product table needs
                            ' those columns filled.
                            Dim product_id As Integer = ds1.Tables(0).Rows(0)("product_id")
                            Dim seller_sku As String = ds1.Tables(0).Rows(0)("seller_sku")
                            Dim product_name As String = ds1.Tables(0).Rows(0)("product_name")
                            Dim codebar As String = ds1.Tables(0).Rows(0)("codebar")
                            Dim quantity_label As Integer
                            Dim labels As String


                            If IsDBNull(ds1.Tables(0).Rows(0).Item("quantity_label")) Then
                                quantity_label = 0
                            Else
                                quantity_label = ds1.Tables(0).Rows(0).Item("quantity_label")
                            End If

                            If quantity_label > 1 Then
                                WarehouseStockTakeMultiBoxSelector.BoxQuantityMaxLbl.Text = quantity_label
                                WarehouseStockTakeMultiBoxSelector.ShowDialog()
                                labels = "Caja " & BoxQuantitySelectedLbl.Text & " de " & quantity_label
                            Else
                                labels = ""
                            End If

                            Dim newRow() As String = {location_name, product_id, seller_sku, product_name, 1, codebar, labels, Integer.Parse(MDIParent1.UserID_lbl.Text).ToString, stocktake_id}
                            DataGridView1.Rows.Add(newRow)
                            ds1.Tables.Clear()

                            DataGridView1.ClearSelection()
                            DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.RowCount - 1
                            DataGridView1.Rows(DataGridView1.RowCount - 1).Selected = True

                            _GetCounter()

                        Else
                            ' Online, an unknown code gets a message; offline it is silently
                            ' ignored.
                            MsgBox("No se encontro codigo de barra")
                        End If
                    End If

                End If

                ' Clears the box and refocuses it for the next scan. Rejected codes exit earlier
                ' and so stay in the box.
                SearchCodeBarTxt.Text = ""
                SearchCodeBarTxt.Focus()
            End If

        End If
    End Sub
    ''' <summary>
    ''' Public copy of the Enter path of SearchCodeBarTxt_KeyPress. It reads the box without
    ''' trimming, so " 000" is not treated as the save command here, and a message box without a
    ''' title is used for short codes.
    ''' </summary>
    Public Sub _KeyPressEnter()
        Dim cmd_insert_detail As New MySqlCommand
        Dim cmd As New MySqlCommand
        Dim stocktake_id As Integer = Me.StockTakeIdLbl.Text
        Dim location_name As String = Me.LocationTXT.Text
        Dim code_bar As String = Me.SearchCodeBarTxt.Text
        Dim warehouse_id As Integer = Me.WarehouseIDLbl.Text

        If code_bar <> "x" And Len(code_bar) < 3 Then
            MsgBox("Abusado!!! debes poner un sku valido")
            Exit Sub
        End If

        If code_bar = "000" Then
            _CloseSaveLocation()
        Else
            If ChkOffline.Checked Then
                If code_bar = "x" Then
                    Dim product_id As Integer = "0"
                    Dim seller_sku As String = "0"
                    Dim product_name As String = "vacio"
                    Dim codebar As String = "x"
                    Dim labels As String = ""
                    Dim newRowx() As String = {location_name, product_id, seller_sku, product_name, "0", codebar, labels, Integer.Parse(MDIParent1.UserID_lbl.Text).ToString, stocktake_id}
                    DataGridView1.Rows.Add(newRowx)
                    DataGridView1.ClearSelection()
                    DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.RowCount - 1
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Selected = True

                    _GetCounter()
                Else
                    For Each row1 As DataRow In dssample.Tables(0).Rows

                        If (row1(3).ToString = code_bar) Or (row1(0).ToString = code_bar) Or (row1(1).ToString = code_bar) Then
                            Dim product_id As Integer = row1(0).ToString
                            Dim seller_sku As String = row1(1).ToString
                            Dim product_name As String = row1(2).ToString
                            Dim codebar As String = row1(3).ToString
                            Dim quantity_label As Integer
                            Dim labels As String
                            If IsDBNull(row1(4)) Then
                                quantity_label = 0
                            Else
                                quantity_label = row1(4).ToString
                            End If

                            If quantity_label > 1 Then
                                WarehouseStockTakeMultiBoxSelector.BoxQuantityMaxLbl.Text = quantity_label
                                WarehouseStockTakeMultiBoxSelector.ShowDialog()
                                labels = "Caja " & BoxQuantitySelectedLbl.Text & " de " & quantity_label
                            Else
                                labels = ""
                            End If
                            Dim newRow() As String = {location_name, product_id, seller_sku, product_name, 1, codebar, labels, Integer.Parse(MDIParent1.UserID_lbl.Text).ToString, stocktake_id}
                            DataGridView1.Rows.Add(newRow)

                            DataGridView1.ClearSelection()
                            DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.RowCount - 1
                            DataGridView1.Rows(DataGridView1.RowCount - 1).Selected = True

                            _GetCounter()

                            Exit For
                        Else

                        End If
                    Next
                End If
            Else

                If code_bar = "x" Then
                    Dim product_id As Integer = "0"
                    Dim seller_sku As String = "0"
                    Dim product_name As String = "vacio"
                    Dim codebar As String = "x"

                    Dim newRowx() As String = {location_name, product_id, seller_sku, product_name, "0", codebar, "", Integer.Parse(MDIParent1.UserID_lbl.Text).ToString, stocktake_id}
                    DataGridView1.Rows.Add(newRowx)
                    DataGridView1.ClearSelection()
                    DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.RowCount - 1
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Selected = True

                    _GetCounter()
                Else
                    cmd.CommandText = "SELECT
	                                            p.product_id,
	                                            p.seller_sku,
	                                            p.product_name,
	                                            p.codebar,
                                                p.quantity_label
                                            FROM
	                                            product AS p
                                            WHERE (p.codebar = @code_bar) OR (CAST(p.product_id AS CHAR) = @code_bar) OR (p.seller_sku = @code_bar)"
                    cmd.Parameters.AddWithValue("@code_bar", code_bar)

                    Dim ds1 As DataSet = _GetDataSet(cmd, "ds1")
                    Dim rows = ds1.Tables(0).Rows.Count
                    If rows > 0 Then
                        Dim product_id As Integer = ds1.Tables(0).Rows(0)("product_id")
                        Dim seller_sku As String = ds1.Tables(0).Rows(0)("seller_sku")
                        Dim product_name As String = ds1.Tables(0).Rows(0)("product_name")
                        Dim codebar As String = ds1.Tables(0).Rows(0)("codebar")
                        Dim quantity_label As Integer
                        Dim labels As String


                        If IsDBNull(ds1.Tables(0).Rows(0).Item("quantity_label")) Then
                            quantity_label = 0
                        Else
                            quantity_label = ds1.Tables(0).Rows(0).Item("quantity_label")
                        End If

                        If quantity_label > 1 Then
                            WarehouseStockTakeMultiBoxSelector.BoxQuantityMaxLbl.Text = quantity_label
                            WarehouseStockTakeMultiBoxSelector.ShowDialog()
                            labels = "Caja " & BoxQuantitySelectedLbl.Text & " de " & quantity_label
                        Else
                            labels = ""
                        End If

                        Dim newRow() As String = {location_name, product_id, seller_sku, product_name, 1, codebar, labels, Integer.Parse(MDIParent1.UserID_lbl.Text).ToString, stocktake_id}
                        DataGridView1.Rows.Add(newRow)
                        ds1.Tables.Clear()

                        DataGridView1.ClearSelection()
                        DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.RowCount - 1
                        DataGridView1.Rows(DataGridView1.RowCount - 1).Selected = True

                        _GetCounter()

                    Else
                        MsgBox("No se encontro codigo de barra")
                    End If
                End If

            End If

            SearchCodeBarTxt.Text = ""
            SearchCodeBarTxt.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Recalculates both counters from the whole grid. With rows (id 7, qty 1), (id 7, qty 1) and
    ''' (id 0, qty 0), the total is 2 and the SKU count is 2, because the empty marker's id 0 also
    ''' counts as a distinct product. An empty grid gives 0 and 0.
    ''' </summary>
    Private Sub _GetCounter()
        'QuantityCounterTxt
        Dim cant_total As Integer
        For r As Integer = 0 To DataGridView1.Rows.Count - 1
            ' The cell value is converted to Integer through late binding, so a quantity edited
            ' into non-numeric text makes this throw.
            cant_total += DataGridView1.Rows(r).Cells("quantity").Value
        Next
        QuantityCounterTxt.Text = cant_total
        'count products idependent
        SkusCounterTxt.Text = (From row As DataGridViewRow In DataGridView1.Rows Select CStr(row.Cells("product_id").Value)).Distinct().Count()


    End Sub
    ''' <summary>
    ''' Saves the current location and moves on. It writes a CSV of the grid first, then (online)
    ''' deletes the stored rows for this stock-take and location, inserts one row per grid line,
    ''' writes the same inserts to a .sql file, and resets the form for the next location.
    ''' </summary>
    Private Sub _CloseSaveLocation()
        Dim __cmd_delete As New MySqlCommand
        Dim __cmd As New MySqlCommand
        Dim _location_name As String = Me.LocationTXT.Text
        Dim _code_bar As String = Me.SearchCodeBarTxt.Text
        Dim _warehouse_id As String = Me.WarehouseIDLbl.Text
        Dim _stocktake_id As String = Me.StockTakeIdLbl.Text
        Dim _stocktake_type_id As String = Me.StockTakeTypeIDLbl.Text

        ' The CSV export runs before any database work and in both modes, so a local copy exists
        ' even if the database calls fail.
        _exportGrid(_location_name, _stocktake_id)
        Dim sql_lines As String = ""

        ' The delete followed by a full insert replaces the location's stored contents. Loading
        ' saved rows, scanning more and saving again therefore leaves no duplicates.
        __cmd_delete.CommandText = "DELETE FROM stocktake_detail WHERE stocktake_id = @stocktake_id AND location_name = @location_name;"
        __cmd_delete.Parameters.AddWithValue("@stocktake_id", _stocktake_id)
        __cmd_delete.Parameters.AddWithValue("@location_name", _location_name)
        ' Offline, the database is left untouched and the .sql file written below is the only
        ' record of the inserts.
        If ChkOffline.Checked = False Then _InsertUpdateData(__cmd_delete)

        ' One INSERT per grid row is appended into a single batch. An empty grid leaves sql_lines
        ' empty, and online the location then has no rows in stocktake_detail after the delete.
        For Each row As DataGridViewRow In DataGridView1.Rows
            Dim location_name As String = row.Cells("location_name").Value.ToString
            Dim product_id As String = row.Cells("product_id").Value.ToString
            Dim quantity As String = row.Cells("quantity").Value.ToString
            ' Every row is saved with the currently logged-in user, not with the user_id that was
            ' loaded into the grid cell.
            Dim user_id As String = MDIParent1.UserID_lbl.Text
            Dim comments As String = row.Cells("comments").Value.ToString

            ' Each value is escaped with MySqlHelper.EscapeString before it is placed inside
            ' quotes, and date_created comes from the server's NOW() at save time.
            sql_lines = sql_lines & "INSERT INTO stocktake_detail(stocktake_id,location_name,product_id,quantity,user_id,date_created,comments) 
                                            VALUES('" & MySqlHelper.EscapeString(_stocktake_id) & "','" & MySqlHelper.EscapeString(location_name) & "','" & MySqlHelper.EscapeString(product_id) & "','" & MySqlHelper.EscapeString(quantity) & "','" & MySqlHelper.EscapeString(user_id) & "',NOW(),'" & MySqlHelper.EscapeString(comments) & "');"

        Next

        ' Writes the batch to st_<location>_<stocktake>.sql before it is executed, so the file
        ' matches what was sent.
        _exportSQLTxt(_location_name, sql_lines)

        If ChkOffline.Checked Then
        Else
            __cmd.CommandText = sql_lines
            _InsertUpdateData(__cmd)
        End If

        ' Type 1 clears the grid and advances LocationNameCB, whose handler loads the next
        ' location's saved rows. Type 3 clears everything and returns focus to LocationTXT for the
        ' next location to be scanned.
        If _stocktake_type_id = 1 Then
            DataGridView1.Rows.Clear()
            _NextLocation()
            SearchCodeBarTxt.Text = ""
            SearchCodeBarTxt.Select()
        ElseIf _stocktake_type_id = 3 Then
            LocationTXT.Text = ""
            SearchCodeBarTxt.Text = ""
            SearchCodeBarTxt.ReadOnly = True
            LocationTXT.ReadOnly = False
            LocationTXT.Select()
            DataGridView1.Rows.Clear()
        End If
        ' Counters are reset for the next location. For type 1 this overrides nothing, because the
        ' load handler also sets them to 0.
        QuantityCounterTxt.Text = "0"
        SkusCounterTxt.Text = "0"

    End Sub
    ''' <summary>
    ''' True when stocktake_detail already has at least one row for this stock-take and location, as
    ''' counted by COUNT(*).
    ''' </summary>
    Private Function _hasData(stocktake_id, location_name) As Boolean
        Dim cmd As New MySqlCommand

        cmd.CommandText = "SELECT count(*) as cont FROM stocktake_detail WHERE location_name = @location_name AND stocktake_id = @stocktake_id;"
        cmd.Parameters.AddWithValue("@location_name", location_name)
        cmd.Parameters.AddWithValue("@stocktake_id", stocktake_id)

        Dim res As Integer = _execScalar(cmd)
        If res > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    Private Sub _loadLocationData(stocktake_id, location_name)
        Dim cmd As New MySqlCommand
        Dim ds As New DataSet
        cmd.CommandText = "SELECT * as cont FROM stocktake_detail WHERE location_name = @location_name AND stocktake_id = @stocktake_id;"
        cmd.Parameters.AddWithValue("@location_name", location_name)
        cmd.Parameters.AddWithValue("@stocktake_id", stocktake_id)
        ds = _GetDataSet(cmd, "ds1")
        Dim tot_rows As Integer = ds.Tables(0).Rows.Count

    End Sub
    ''' <summary>
    ''' Writes the grid to C:\MerchantExport\inventarios\st_&lt;location&gt;_&lt;stocktake&gt;.csv,
    ''' overwriting any earlier export for that location.
    ''' </summary>
    Private Sub _exportGrid(location_name, stocktake_id)

        Dim csvText As String = String.Empty
        Dim cellText As String
        'take the header text for grid1
        For Each col As DataGridViewColumn In DataGridView1.Columns
            csvText += (col.HeaderText & ",")
        Next
        ' The header gets one more column than the grid, filled on each line with the local time
        ' of export.
        csvText += "date_created,"
        csvText += (Constants.vbCr & Constants.vbLf)
        For Each row As DataGridViewRow In DataGridView1.Rows
            ' add cell text for each cell in the row
            For Each cell As DataGridViewCell In row.Cells
                ' A cell whose value is Nothing throws on ToString, and the Catch writes "0" in
                ' its place.
                Try
                    cellText = cell.Value.ToString()
                Catch ex As Exception
                    cellText = "0"
                End Try

                ' Commas inside values become semicolons, so a comment like "a,b" is written as
                ' "a;b" and the column count stays fixed. Every line ends with a trailing comma.
                csvText += (cellText.Replace(",", ";") & ",")
            Next
            csvText += DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & ","
            csvText += (Constants.vbCr & Constants.vbLf)
        Next
        Dim destinationPath As String = "C:\MerchantExport\inventarios\"
        If Not Directory.Exists(destinationPath) Then
            Directory.CreateDirectory(destinationPath)
        End If

        File.WriteAllText(destinationPath & "st_" & location_name & "_" & stocktake_id & ".csv", csvText)
    End Sub

    ''' <summary>
    ''' Writes the INSERT batch to st_&lt;location&gt;_&lt;stocktake&gt;.sql next to the CSV.
    ''' File.CreateText replaces any existing file with that name.
    ''' </summary>
    Private Sub _exportSQLTxt(location_name, nlines)
        Dim stocktake_id As Integer = Me.StockTakeIdLbl.Text
        Dim defaultDir As String = "C:\MerchantExport\inventarios"
        If Not Directory.Exists(defaultDir) Then
            Directory.CreateDirectory(defaultDir)
        End If
        ' The stock-take id comes from the label here, not from a parameter, so it must still hold
        ' the id being saved.
        Dim writer As StreamWriter = File.CreateText(defaultDir & "\st_" & location_name & "_" & stocktake_id & ".sql")
        writer.WriteLine(nlines)
        writer.Close()

    End Sub

    ''' <summary>
    ''' Opens the product search form as a child of the same MDI parent.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        WarehouseCycleInventoryProductSearch.MdiParent = Me.MdiParent
        WarehouseCycleInventoryProductSearch.Show()
    End Sub
    ''' <summary>
    ''' Manual edits to grid cells, such as quantities, are reflected in the counters as soon as
    ''' editing ends.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        _GetCounter()
    End Sub
    ''' <summary>
    ''' Saves the location with the same steps as scanning "000".
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        _CloseSaveLocation()
    End Sub

    ''' <summary>
    ''' When the box is ticked, this checks that the offline CSV files exist and loads ProductDB.csv
    ''' into dssample. Unticking does nothing beyond the other handlers switching back to MySQL.
    ''' </summary>
    Private Sub ChkOffline_CheckedChanged(sender As Object, e As EventArgs) Handles ChkOffline.CheckedChanged
        Dim status As Boolean
        If ChkOffline.Checked = True Then
            status = True
        Else
            status = False
        End If
        Dim _warehouse_id As Integer = Me.WarehouseIDLbl.Text
        ' Setting Checked = False below raises this handler again, with status False, which falls
        ' through to the empty Else.
        If status = True Then
            Const productsDBFile As String = "C:\MerchantExport\dbtmp\ProductDB.csv"
            Dim ProductsDBFileExists As Boolean = IO.File.Exists(productsDBFile)

            Const locatonDBFile As String = "C:\MerchantExport\dbtmp\LocationDB.csv"
            Dim LocationDBFileExists As Boolean = IO.File.Exists(locatonDBFile)


            ' Only ProductDB and LocationDB are checked, not AisleDB. On a missing file the method
            ' unticks the box and returns without loading dssample.
            If ProductsDBFileExists = False Then
                MsgBox("No se puede habilitar modo Offline, ProductDB no encontrado", MsgBoxStyle.Exclamation)
                ' Unticking the box keeps the form in online mode when a required file is missing.
                ChkOffline.Checked = False
                Exit Sub
            End If

            If LocationDBFileExists = False Then
                MsgBox("No se puede habilitar modo Offline, LocationsDB no encontrado", MsgBoxStyle.Exclamation)
                ChkOffline.Checked = False
                Exit Sub
            End If

            ' Same Jet text connection as the other offline reads. With HDR=No, the products come
            ' back with positional columns: 0 id, 1 sku, 2 name, 3 barcode, 4 box count.
            Dim sConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=C:\MerchantExport\dbtmp\" & ";" & "Extended Properties=""text;HDR=No;" & "FMT=Delimited"";"
            Using dad As OleDbDataAdapter = New OleDbDataAdapter("select * from [ProductDB.csv]", sConnectionString)
                ' Fill writes into the field dssample, so the table stays available to later scans
                ' after this handler returns.
                dad.Fill(dssample)
            End Using
        Else

        End If

    End Sub

End Class
