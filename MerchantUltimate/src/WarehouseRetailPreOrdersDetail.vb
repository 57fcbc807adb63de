''' <summary>
''' One retail pre-order (PreOrderIDTxt, set by the pre-order lists before Show): its lines, and
''' its status and comments, saved back to retail_pre_order_header.
''' </summary>
Public Class WarehouseRetailPreOrdersDetail

    ''' <summary>
    ''' The statuses are bound before the pre-order loads, because the SelectedValue set in
    ''' _LoadPreOrder only finds a value that is already in the list.
    ''' </summary>
    Private Sub WarehouseRetailPreOrdersDetail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT pre_order_status_id, pre_order_status_name FROM retail_pre_order_status ORDER BY pre_order_status_id;"
        With StatusIdCB
            .DataSource = _GetDataSet(cmd, "ds_status").Tables(0)
            .DisplayMember = "pre_order_status_name"
            .ValueMember = "pre_order_status_id"
        End With
        _LoadPreOrder()
    End Sub

    ' The lists fill the default instance again for each pre-order; an open window reloads.
    Private Sub PreOrderIDTxt_TextChanged(sender As Object, e As EventArgs) Handles PreOrderIDTxt.TextChanged
        ' Before the first show, Load does the loading; once the form is open, each new id reloads
        ' it.
        If Me.Visible Then _LoadPreOrder()
    End Sub

    Sub _LoadPreOrder()
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT c.customer_name, roh.pre_order_status_id, roh.comments
                            FROM retail_pre_order_header AS roh
                            LEFT JOIN customer AS c ON c.customer_id = roh.customer_id
                            WHERE roh.pre_order_id = @pre_order_id;"
        cmd.Parameters.AddWithValue("@pre_order_id", PreOrderIDTxt.Text)
        Dim header As DataTable = _GetDataTable(cmd)
        ' With no header row, nothing is replaced, so the fields and lines keep what they last
        ' showed.
        If header Is Nothing OrElse header.Rows.Count = 0 Then Exit Sub
        CustomerNameTxt.Text = header.Rows(0).Item("customer_name").ToString
        CommentsTxt.Text = header.Rows(0).Item("comments").ToString
        ' Matched against ValueMember, this selects the status row whose id the header stores.
        StatusIdCB.SelectedValue = header.Rows(0).Item("pre_order_status_id")

        Dim lines As New MySqlConnector.MySqlCommand
        ' The LEFT JOIN keeps lines whose product is missing, showing only the id and quantity.
        ' rod.id keeps the lines in the order they were entered.
        lines.CommandText = "SELECT rod.product_id, p.seller_sku, p.product_name, p.codebar, rod.quantity_requested
                            FROM retail_pre_order_detail AS rod
                            LEFT JOIN product AS p ON p.product_id = rod.product_id
                            WHERE rod.pre_order_id = @pre_order_id
                            ORDER BY rod.id;"
        lines.Parameters.AddWithValue("@pre_order_id", PreOrderIDTxt.Text)
        Dim ds As DataSet = _GetDataSet(lines, "ds_preorder_detail")
        DataGridView1.DataSource = ds.Tables(0)
        DataGridView1.Columns("product_id").HeaderText = "SKU"
        DataGridView1.Columns("seller_sku").HeaderText = "SellerSku"
        DataGridView1.Columns("product_name").HeaderText = "Producto"
        DataGridView1.Columns("codebar").HeaderText = "CodigoBarras"
        DataGridView1.Columns("quantity_requested").HeaderText = "Solicitadas"
        GroupBox2.Text = "Items: " & ds.Tables(0).Rows.Count
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim cmd As New MySqlConnector.MySqlCommand
        ' Only the header's status and comments are written; the lines shown are not saved.
        cmd.CommandText = "UPDATE retail_pre_order_header SET pre_order_status_id = @status, comments = @comments WHERE pre_order_id = @pre_order_id;"
        cmd.Parameters.AddWithValue("@status", StatusIdCB.SelectedValue)
        cmd.Parameters.AddWithValue("@comments", CommentsTxt.Text)
        cmd.Parameters.AddWithValue("@pre_order_id", PreOrderIDTxt.Text)
        _InsertUpdateData(cmd)
        MsgBox("Se guardo la pre-orden " & PreOrderIDTxt.Text, MsgBoxStyle.Information, "Aviso")
        ' Closing after the save means a reopened pre-order loads again from the database.
        Me.Close()
    End Sub
End Class
