' Lets the user look up a product by text and send its details back to the WarehouseStockTakeBySku
' form. Pressing Return in the search box or clicking the button runs a MySQL query and shows the
' matches in four read-only grid columns. A second routine can instead filter rows already held by
' WarehouseCycleInventory.dssample. Double-clicking a result reads SourceFormLbl and
' GridRowIndexLbl to choose where the product goes, then closes this form.
Imports MySqlConnector

Public Class WarehouseStockTakeProductSearch_2

    Private Sub WarehouseStockTakeProductSearch_2_Load(
        sender As Object,
        e As EventArgs
    ) Handles MyBase.Load

        ' Opens as an MDI child of the main parent form, and focus goes to the search box so
        ' typing can start at once.
        Me.MdiParent = My.Forms.MDIParent1
        SearchTxt.Select()

    End Sub

    Private Sub Button1_Click(
        sender As Object,
        e As EventArgs
    ) Handles Button1.Click

        _Search()


    End Sub

    Private Sub _Search()

        ' Columns and binding are cleared first, so a new search never adds columns on top of the
        ' previous result's columns.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        Dim x_sqlcmd As New MySqlCommand
        Dim var_search As String = SearchTxt.Text

        ' Kits and products whose codebar is '0' are left out. The term may appear anywhere in
        ' seller_sku and product_name joined with no separator, so it can span both fields. For
        ' example, "AB12" and "Cable" become "AB12Cable", which "2Ca" matches. An empty box
        ' matches every remaining product. The value goes in as a parameter rather than being
        ' pasted into the SQL text.
        x_sqlcmd.CommandText = "SELECT
								p.product_id,
								p.seller_sku,
								p.product_name,
								p.codebar 
							FROM
								product AS p 
							WHERE
								p.codebar <> '0' 
								AND is_kit = 0
								AND CONCAT(seller_sku,product_name) like CONCAT('%', @search, '%')"
        x_sqlcmd.Parameters.AddWithValue("@search", var_search)

        ' Only table 0 of the returned set is used, and its row count decides between showing the
        ' grid and showing the no-results message.
        Dim ds As DataSet = ModelMain._GetDataSet(x_sqlcmd, "ds_1")
        Dim num_rows As Integer = ds.Tables(0).Rows.Count

        If num_rows > 0 Then
            Me.GroupBox2.Text = "Resultado: " & num_rows & " registros"

            ' With auto-generation off, only these four columns appear. Each is bound by
            ' DataPropertyName to the query column of the same name. Their Name values are the
            ' keys the double-click handler reads.
            DataGridView1.AutoGenerateColumns = False
            DataGridView1.ColumnCount = 4

            DataGridView1.Columns(0).Name = "product_id"
            DataGridView1.Columns(0).HeaderText = "SKU"
            DataGridView1.Columns(0).DataPropertyName = "product_id"
            DataGridView1.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(0).ReadOnly = True
            DataGridView1.Columns(0).Visible = True

            DataGridView1.Columns(1).Name = "seller_sku"
            DataGridView1.Columns(1).HeaderText = "SellerSku"
            DataGridView1.Columns(1).DataPropertyName = "seller_sku"
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

            DataGridView1.Columns(2).Name = "product_name"
            DataGridView1.Columns(2).HeaderText = "Item"
            DataGridView1.Columns(2).DataPropertyName = "product_name"
            DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(2).ReadOnly = True

            DataGridView1.Columns(3).Name = "codebar"
            DataGridView1.Columns(3).HeaderText = "UPC"
            DataGridView1.Columns(3).DataPropertyName = "codebar"
            DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(3).ReadOnly = True

            ' Binding happens after the columns are defined, so the rows fill those predefined
            ' columns.
            DataGridView1.DataSource = ds.Tables(0)

        Else
            Me.GroupBox2.Text = "Resultados: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Scans rows already loaded in WarehouseCycleInventory.dssample instead of querying, and adds
    ''' unbound rows as string arrays in column order. That is why these columns have no
    ''' DataPropertyName.
    ''' </summary>
    Private Sub _SearchOffline()

        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        Dim tmpcontent As String = SearchTxt.Text

        DataGridView1.ColumnCount = 4

        DataGridView1.Columns(0).Name = "product_id"
        DataGridView1.Columns(0).HeaderText = "SKU"
        DataGridView1.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(0).ReadOnly = True
        DataGridView1.Columns(0).Visible = True

        DataGridView1.Columns(1).Name = "seller_sku"
        DataGridView1.Columns(1).HeaderText = "SellerSku"
        DataGridView1.Columns(1).ReadOnly = True
        DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

        DataGridView1.Columns(2).Name = "product_name"
        DataGridView1.Columns(2).HeaderText = "Item"
        DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(2).ReadOnly = True

        DataGridView1.Columns(3).Name = "codebar"
        DataGridView1.Columns(3).HeaderText = "UPC"
        DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(3).ReadOnly = True

        Dim tmpid As String
        Dim tmpseller As String
        Dim tmpitem As String
        Dim tmpupc As String
        Dim temprow As String()

        For Each row As DataRow In My.Forms.WarehouseCycleInventory.dssample.Tables(0).Rows

            tmpid = row(0).ToString
            tmpseller = row(1).ToString
            tmpitem = row(2).ToString
            tmpupc = row(3).ToString

            ' Id, seller SKU and UPC must equal the text exactly. The item name only has to
            ' contain it, ignoring case. InStr returns a 1-based position or 0, and returns 1 for
            ' empty text, so an empty search adds every row.
            If tmpupc = tmpcontent Or tmpid = tmpcontent Or tmpseller = tmpcontent Or InStr(1, tmpitem, tmpcontent, CompareMethod.Text) > 0 Then

                temprow = New String() {tmpid, tmpseller, tmpitem, tmpupc}

                DataGridView1.Rows.Add(temprow)

            End If

        Next

    End Sub

    Private Sub DataGridView1_CellDoubleClick(
        sender As Object,
        e As DataGridViewCellEventArgs
    ) Handles DataGridView1.CellDoubleClick

        Dim SourceFormStr As String
        Dim SkuStr As String
        Dim sellerSkuStr As String
        Dim itemStr As String
        Dim upcStr As String
        Dim rowIndexStr As String

        ' A header click gives RowIndex -1, which is ignored.
        If e.RowIndex < 0 Then Exit Sub

        SourceFormStr = Me.SourceFormLbl.Text
        rowIndexStr = Me.GridRowIndexLbl.Text

        ' Values come from CurrentRow, the row the double-click selected, looked up by the column
        ' Names both search routines set.
        SkuStr = DataGridView1.CurrentRow.Cells("product_id").Value
        sellerSkuStr = DataGridView1.CurrentRow.Cells("seller_sku").Value
        itemStr = DataGridView1.CurrentRow.Cells("product_name").Value
        upcStr = DataGridView1.CurrentRow.Cells("codebar").Value


        ' For the grid source, writes into the WarehouseStockTakeBySku row given by
        ' GridRowIndexLbl: id to cell 1, seller SKU to 2, item to 3 and UPC to 7. The searcher
        ' source gets only the seller SKU in its search box. Any other source text just closes
        ' this form.
        If SourceFormStr = "WarehouseStockTakeBySku_Grid" Then


            My.Forms.WarehouseStockTakeBySku.DataGridView1.Rows(rowIndexStr).Cells(1).Value = SkuStr
            My.Forms.WarehouseStockTakeBySku.DataGridView1.Rows(rowIndexStr).Cells(2).Value = sellerSkuStr
            My.Forms.WarehouseStockTakeBySku.DataGridView1.Rows(rowIndexStr).Cells(3).Value = itemStr
            My.Forms.WarehouseStockTakeBySku.DataGridView1.Rows(rowIndexStr).Cells(7).Value = upcStr

        ElseIf SourceFormStr = "WarehouseStockTakeBySku_Searcher" Then

            My.Forms.WarehouseStockTakeBySku.SearchItemTxt.Text = sellerSkuStr
        End If

        Me.Close()
    End Sub

    Private Sub SearchTxt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles SearchTxt.KeyPress
        ' Enter runs the same query as the button.
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            _Search()
        End If


    End Sub
End Class
